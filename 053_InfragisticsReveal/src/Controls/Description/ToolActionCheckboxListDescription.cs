/*
 * Holds the settable state of a checkbox list tool action: a data source reference, two member
 * paths, the primary key field names and the selected key values. Each setter stores its value and
 * passes the property name to MarkDirty.
 */
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionCheckboxListDescription : ToolActionDescription
    {

        public ToolActionCheckboxListDescription()
        {
        }

        public override string Type
        {
            get { return "ToolActionCheckboxList"; }
        }

        /// <summary>
        /// Held as a string, although the metadata entry for this key describes a DataRef.
        /// </summary>
        private string _dataSourceRef = null;

        [global::System.Runtime.CompilerServices.ClientName("dataSourceRef")]
        public string DataSourceRef
        {
            get { return _dataSourceRef; }
            set
            {
                _dataSourceRef = value;
                this.MarkDirty("DataSourceRef");
            }
        }

        private string _selectedMemberPath = null;

        [global::System.Runtime.CompilerServices.ClientName("selectedMemberPath")]
        public string SelectedMemberPath
        {
            get { return _selectedMemberPath; }
            set
            {
                _selectedMemberPath = value;
                this.MarkDirty("SelectedMemberPath");
            }
        }

        private string _dataMemberPath = null;

        [global::System.Runtime.CompilerServices.ClientName("dataMemberPath")]
        public string DataMemberPath
        {
            get { return _dataMemberPath; }
            set
            {
                _dataMemberPath = value;
                this.MarkDirty("DataMemberPath");
            }
        }

        private string[] _primaryKey = null;

        [global::System.Runtime.CompilerServices.ClientName("primaryKey")]
        public string[] PrimaryKey
        {
            get { return _primaryKey; }
            // The setter stores the array reference as given, so later changes to its elements
            // never pass through here and are not reported to MarkDirty; assign a new array to
            // have the change marked.
            set
            {
                _primaryKey = value;
                this.MarkDirty("PrimaryKey");
            }
        }

        private LayoutPrimaryKeyValueDescription[] _selectedKeys = null;

        [global::System.Runtime.CompilerServices.ClientName("selectedKeys")]
        public LayoutPrimaryKeyValueDescription[] SelectedKeys
        {
            get { return _selectedKeys; }
            // Works the same as PrimaryKey: replacing the array marks SelectedKeys dirty, but
            // editing its entries in place does not.
            set
            {
                _selectedKeys = value;
                this.MarkDirty("SelectedKeys");
            }
        }
    }
}
