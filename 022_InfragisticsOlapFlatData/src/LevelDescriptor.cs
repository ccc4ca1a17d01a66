/*
 * Describes one level of a hierarchy and supplies the function that turns a source item into that
 * level's member text. That function is either a caller-set MemberProvider or a default that reads
 * the owning hierarchy's property from the item.
 */
using Infragistics.Olap.Core.FlatDataProvider;
using Infragistics.Olap.FlatData.Internal;
using System;

namespace Infragistics.Olap.FlatData
{
    public class LevelDescriptor : OlapElementDescriptorBase
    {
        internal LevelDescriptor(string name, string caption = null)
            : base(name, caption)
        {
            // HierarchyDescriptor.GetSortKey treats only the date level types specially; Normal
            // levels sort by DataType parsing.
            this.Type = LevelDescriptorType.Normal;
        }

        internal LevelDescriptorsCollection Collection { get; set; }

        internal LevelDescriptorType Type { get; set; }

        private Func<object, string> memberProvider;
        ///<summary>
        /// Callback for retrieving member's value from the data source property.
        /// You can write arbitrary logic using this member, like building the expression
        /// from multiple properties and other calculations.
        ///</summary>
        public Func<object, string> MemberProvider
        {
            // Setting null restores the default provider.
            get { return this.memberProvider ?? DefaultMemberProvider; }
            set { this.memberProvider = value; }
        }

        private Func<object, string> defaultMemberProvider;
        /// <summary>
        /// The default delegate is created once and reused, so repeated reads return the same
        /// instance.
        /// </summary>
        private Func<object, string> DefaultMemberProvider
        {
            get 
            {
                if (this.defaultMemberProvider == null)
                {
                    this.defaultMemberProvider = new Func<object, string>(DefaultMemberProviderImpl);
                }

                return this.defaultMemberProvider;
            }
        }
        /// <summary>
        /// Reads the hierarchy's property from the item through the data source's ItemType. Returns
        /// an empty string when the level, hierarchy or data source is detached, or when the value
        /// read is null.
        /// </summary>
        private string DefaultMemberProviderImpl(object value)
        {
            HierarchyDescriptor hierarchy = this.Collection != null ? this.Collection.Hierarchy : null;
            System.ComponentModel.PropertyDescriptor descriptor = hierarchy != null ? hierarchy.PropertyDescriptor : null;
            FlatDataSource dataSource = hierarchy != null ? hierarchy.DataSource : null;

            if (descriptor == null || dataSource == null)
                return string.Empty;

            object subValue = null;
            object str = Utils.GetPropertyValue(dataSource.ItemType, value, descriptor.Name, out subValue);
            if (str != null)
                return str.ToString();

            return string.Empty;
        }

        internal FlatDataSource DataSource
        {
            get
            {
                var hierarchy = this.Collection != null ? this.Collection.Hierarchy : null;
                if (hierarchy == null)
                    return null;

                return hierarchy.DataSource;
            }
        }
    }
}
