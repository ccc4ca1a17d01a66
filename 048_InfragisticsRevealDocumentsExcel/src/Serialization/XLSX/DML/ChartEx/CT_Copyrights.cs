#region Using directives

using System.Collections.Generic;
using Infragistics.Documents.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XLSX.ChartExPartManagers;

#endregion // Using directives

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx
{
    /// <summary>
    /// Defines the CT_Copyrights element.
    /// </summary>
    internal class CT_Copyrights : ISupportSetProperty
    {
        #region constructors

        /// <summary>
        /// The string list is created here so that entries can be added.
        /// </summary>
        public CT_Copyrights()
        {
            this.copyrightField = new List<string>();
        }

        #endregion // constructors

        #region properties

        private List<string> copyrightField;

        /// <summary>
        /// Gets or sets the Copyright child element(s).
        /// </summary>
        public List<string> Copyright
        {
            get
            {
                return this.copyrightField;
            }
            set
            {
                this.copyrightField = value;
            }
        }

        #endregion // properties

        #region SetProperty

        /// <summary>
        /// Used during serialization to set properties on this instance
        /// </summary>
        /// <param name="propId"><see cref="ElementPropertyIds"/> value identifying the property to be set.</param>
        /// <param name="value">New value of the property.</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
                case ElementPropertyIds.Copyright_List_of_CT_Copyrights_string:
                    // Each entry is added as a string, and a value that is not a string is added
                    // as null.
                    Copyright.Add(value as string);
                    break;
                default:
                    break;
            }
        }

        #endregion // SetProperty

        #region ToString

        /// <summary>
        /// Returns the runtime type name for debugging output.
        /// </summary>
        public override string ToString()
        {
            var type = this.GetType();
            return type != null ? type.Name : base.ToString();
        }

        #endregion // ToString
    }
}
