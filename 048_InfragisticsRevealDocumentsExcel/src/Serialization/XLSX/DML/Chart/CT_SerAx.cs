/*
 * Models a chart series axis and exposes it through the IAxis interface. SetProperty stores the
 * tick label skip, the tick mark skip and the extension list directly. It passes every other id to
 * a lazily created EG_AxShared group when the group accepts it. The IAxis members report
 * SeriesAxis as the type, read the axis and crossing ids from the group, turn the skip values into
 * nullable ints, and return null or false for the remaining features. IAxis.Save writes a serAx
 * element holding the group's children followed by the two skip elements.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Serialization.DrawingML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
    /// <summary>
    /// Represents the CT_SerAx complex type
    /// </summary>
	internal class CT_SerAx : ISupportSetProperty, IAxis
    {
        #region Member Variables

        private object itemField;

        private CT_Skip tickLblSkipField;

        private CT_Skip tickMarkSkipField;

        private List<CT_Extension> extLstField;

		/// <summary>
		/// Created on first read of Group and null until then.
		/// </summary>
		private EG_AxShared _group;

        #endregion Member Variables

        #region Base Implementation



		#region Constructor
        public CT_SerAx()
        {
        }
		#endregion Constructor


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

		#endregion //Item	
    
		#region TickLblSkip

		public CT_Skip TickLblSkip
		{
			get
			{
				return this.tickLblSkipField;
			}
			set
			{
				this.tickLblSkipField = value;
			}
		}

		#endregion //TickLblSkip	
    
		#region TickMarkSkip

		public CT_Skip TickMarkSkip
		{
			get
			{
				return this.tickMarkSkipField;
			}
			set
			{
				this.tickMarkSkipField = value;
			}
		}

		#endregion //TickMarkSkip	
    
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

		public EG_AxShared Group
		{
			get
			{ 
				// First access creates an empty shared group, so the getter never returns null.
				if (_group == null) 
					_group = new EG_AxShared();
			
				return _group; 
			}
		}
		#endregion // Group


		#endregion Base Implementation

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

		#endregion

        // Sets the child element identified by the property id
		public void SetProperty( ElementPropertyIds propId, object value )
		{
			// Three ids are stored here, and the rest go to the group.
			switch ( propId )
			{
				
				case ElementPropertyIds.TickLblSkip:
				{
					TickLblSkip = value as CT_Skip; break;
				}

				case ElementPropertyIds.TickMarkSkip:
				{
					TickMarkSkip = value as CT_Skip; break;
				}

				case ElementPropertyIds.ExtensionList1_Ext:
				{
					ExtLst = value as CT_ExtensionList; break;
				}

				default:
				{
					// Reading Group creates it even when the id is rejected. Ids the group does
					// not report as its own are dropped.
					if ( Group.HasProperty( propId ) ) 
						Group.SetProperty( propId, value );

					return;
				}

			}


		}
		

        #region IAxis Members

        Charts.AxisType IAxis.AxisType { get { return Charts.AxisType.SeriesAxis; } }

        /// <summary>
        /// Reads Val from the group's AxId, so AxId must be set before this is read.
        /// </summary>
        uint IAxis.Id { get { return this.Group.AxId.Val; } }

        /// <summary>
        /// The group's CrossAx value, cast to uint.
        /// </summary>
        uint IAxis.CrossAxId { get { return (uint)this.Group.CrossAx; } }

        EG_AxShared IAxis.SharedProps { get { return this.Group; } }

        bool IAxis.AxisCrossesBetween { get { return false;  } }

        Tuple<ST_TimeUnit?, bool> IAxis.BaseUnit { get { return null; } }

        CT_DispUnits IAxis.DispUnits { get { return null; } }

        ST_LblAlgn? IAxis.TickLabelAlignment { get { return null; } }

        bool? IAxis.TickLabelMultiLevel { get { return null; } }

        /// <summary>
        /// A null skip gives null. Otherwise the skip's Val is cast to int, so a Val of 2 gives 2.
        /// </summary>
        int? IAxis.TickLabelSkip { get { return this.TickLblSkip == null ? (int?)null : (int)this.TickLblSkip.Val; } }

        int? IAxis.TickMarkSkipValue { get { return this.TickMarkSkip == null ? (int?)null : (int)this.TickMarkSkip.Val; } }

        int? IAxis.TickLabelOffset { get { return null; } }

        Charts.CategoryType? IAxis.CategoryType { get { return null; } }

        void IAxis.Save(OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, OfficeOpenXml.Core.XmlWriteManager writer)
        {
            // The element name is passed in namespace-qualified form, with a null prefix argument.
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/chart/serAx", (string)null);
            // Group's getter creates it if missing, so the shared children are written on every
            // save, always before the skip elements.
            if (this.Group != null)
                this.Group.Save(partManager, saveManager, writer, null);

            // Each skip element is written only when set, label skip first and then mark skip.
            if (TickLblSkip != null)
                this.TickLblSkip.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tickLblSkip");
            if (TickMarkSkip != null)
                this.TickMarkSkip.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/tickMarkSkip");
            // Closes the serAx element opened above.
            writer.WriteEndElement();
        }

        bool IAxis.TryGetMajorMinorUnit(out double? major, out double? minor)
        {
            // A series axis carries no major or minor units here. Both outputs are null, and false
            // tells the caller nothing was found.
            minor = major = null;
            return false;
        }

        bool IAxis.TryGetMajorMinorTimeUnit(out ST_TimeUnit? major, out ST_TimeUnit? minor)
        {
            minor = major = null;
            return false;
        }

        #endregion
    }
}
