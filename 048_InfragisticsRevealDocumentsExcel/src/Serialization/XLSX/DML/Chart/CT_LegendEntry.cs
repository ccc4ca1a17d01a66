/*
 * Holds one legend entry: its index, a delete flag, an extension list and a shared group of entry
 * data. SetProperty is reached only through the ISupportSetProperty interface. It stores the three
 * ids it knows directly and forwards any other id to the group when the group reports that it
 * handles that id. The group is created on first access to Group.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    /// <summary>
    /// Represents the CT_LegendEntry complex type
    /// </summary>
    internal class CT_LegendEntry : ISupportSetProperty
    {
		#region Member Variables

		private CT_UnsignedInt idxField;

		/// <summary>
		/// No case in SetProperty sets Item; it changes only through its property.
		/// </summary>
		private object itemField;
        private List<CT_Extension> extLstField;

		/// <summary>
		/// Created by the Group getter, so it stays null until the getter is first read.
		/// </summary>
		private EG_LegendEntryData _group;

		#endregion Member Variables

		#region Constructor
        public CT_LegendEntry()
        {
        }
		#endregion Constructor


		#region Idx

		public CT_UnsignedInt Idx
		{
			get
			{
				return this.idxField;
			}
			set
			{
				this.idxField = value;
			}
		}

		#endregion Idx	

		#region Item

		public object Item
		{
			get
			{
				return this.itemField;
			}
			set
			{
				this.itemField = value;
			}
		}

		#endregion Item	
    
		#region ExtLst

		public List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}

		#endregion //ExtLst	
    
		#region Group

		public EG_LegendEntryData Group
		{
			get
			{
				// First access creates an empty group, so the getter never returns null.
				if (_group == null)
					_group = new EG_LegendEntryData();

				return _group;
			}
		}
		#endregion // Group



		#region Overrides

		/// <summary>
		/// Returns the Type name
		/// </summary>
		public override string ToString()
		{

			Type type = this.GetType();
			if (type == null)
				return base.ToString();

			return type.Name;
		}

		#endregion // Overrides

		#region Delete

		/// <summary>
		/// Auto-property filled from the Delete id in SetProperty.
		/// </summary>
		public CT_Boolean Delete
		{
			get;
			set;
		}

		#endregion Delete

        /// <summary>
        /// Sets the child element identified by the property id
        /// </summary>
        /// <param name="propId">identifies the child element to set</param>
        /// <param name="value">the value of the property</param>
        void ISupportSetProperty.SetProperty(ElementPropertyIds propId, object value)
        {
            // As an explicit interface implementation, this method is callable only through an
            // ISupportSetProperty reference.
            switch (propId)
            {
                case ElementPropertyIds.Delete:
                {
                    Delete = value as CT_Boolean;
                    break;
                }

                case ElementPropertyIds.ExtensionList1_Ext:
                {
                    ExtLst = value as CT_ExtensionList;
                    break;
                }

                case ElementPropertyIds.Idx:
                {
                    Idx = value as CT_UnsignedInt;
                    break;
                }

                default:
                {
                    // Reading Group here creates it even when HasProperty then returns false, so
                    // an unknown id leaves an empty group behind. Ids the group rejects are
                    // dropped.
                    if (Group.HasProperty(propId))
                        Group.SetProperty(propId, value);
                    break;
                }
            }
        }
    }
}
