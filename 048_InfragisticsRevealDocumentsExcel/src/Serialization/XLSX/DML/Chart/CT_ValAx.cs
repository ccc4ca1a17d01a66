using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Charts;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Value Axis).
	/// </summary>
	/// <remarks>
	/// <para class="body">This element specifies the existence of a value axis.</para>
	/// <para class="body">[Example: Consider a chart that specifies a value axis: 
	/// <pre>
	/// &lt;valAx&gt;
	///   &lt;axId val="2094734553"/&gt;
	///   &lt;scaling&gt;
	///     &lt;orientation val="minMax"/&gt;
	///   &lt;/scaling&gt;
	///   &lt;axPos val="l"/&gt;
	///   &lt;majorGridlines/&gt;
	///   &lt;numFmt formatCode="General" sourceLinked="1"/&gt;
	///   &lt;majorTickMark val="none"/&gt;
	///   &lt;minorTickMark val="none"/&gt;
	///   &lt;tickLblPos val="nextTo"/&gt;
	///   &lt;crossAx val="2094732616"/&gt;
	///   &lt;crosses val="autoZero"/&gt;
	///   &lt;crossBetween val="between"/&gt;
	/// &lt;/valAx&gt;
	/// </pre>
	/// 
	/// This example demonstrates a value axis and just specifies the required children elements.
	/// </para>
	///</remarks>
	internal class CT_ValAx : ISupportSetProperty, IAxis
	{
		#region Member Variables

		private object itemField;
		private CT_CrossBetween crossBetweenField;
		private CT_AxisUnit majorUnitField;
		private CT_AxisUnit minorUnitField;
		private CT_DispUnits dispUnitsField;
		private List<CT_Extension> extLstField;
        private EG_AxShared _group;
		#endregion Member Variables

		#region Constructor
		/// <summary>
		/// 
		/// </summary>
		public CT_ValAx()
		{
		}
		#endregion Constructor

		#region Properties
		/// <summary>
		/// (Value Axis Placement)
		/// </summary>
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

		/// <summary>
		/// (Value/Category Axis Crossing Between Point)
		/// </summary>
		public CT_CrossBetween CrossBetween
		{
			get
			{
				return this.crossBetweenField;
			}
			set
			{
				this.crossBetweenField = value;
			}
		}
		
		/// <summary>
		/// (Value Axis Increment Unit)
		/// </summary>
		public CT_AxisUnit MajorUnit
		{
			get
			{
				return this.majorUnitField;
			}
			set
			{
				this.majorUnitField = value;
			}
		}
		
		/// <summary>
		/// (Value Axis Minimum Increment)
		/// </summary>
		public CT_AxisUnit MinorUnit
		{
			get
			{
				return this.minorUnitField;
			}
			set
			{
				this.minorUnitField = value;
			}
		}
		
		/// <summary>
		/// (Value Axis Display Units)
		/// </summary>
		public CT_DispUnits DispUnits
		{
			get
			{
				return this.dispUnitsField;
			}
			set
			{
				this.dispUnitsField = value;
			}
		}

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


        public EG_AxShared Group
        {
            get
            {
                // The shared axis properties are created on first use, so this getter never
                // returns null. Callers such as SetProperty and Save can use Group without a null
                // check.
                if (_group == null)
                {
                    _group = new EG_AxShared();
                }

                return _group;
            }
        }
		#endregion Properties

		#region Methods

		#region SetProperty
		/// <summary>
		/// Sets a child element property on the element.
		/// </summary>
		/// <param name="propId">The id of the property to set.</param>
		/// <param name="value">The value to set.</param>
		public void SetProperty(ElementPropertyIds propId, object value)
		{

			// Ids specific to a value axis are handled here. Every other id falls through to the
			// shared axis group.
			switch (propId)
			{
					
				case ElementPropertyIds.Unknown360: this.CrossBetween = value as CT_CrossBetween; break;
				case ElementPropertyIds.Unknown967: this.MajorUnit = value as CT_AxisUnit; break;
				case ElementPropertyIds.Unknown1015: this.MinorUnit = value as CT_AxisUnit; break;
				case ElementPropertyIds.Unknown491: this.DispUnits = value as CT_DispUnits; break;
				// The extension list arrives as a CT_ExtensionList and is stored through the
				// conversion to List<CT_Extension>. A value of any other type leaves ExtLst null.
				case ElementPropertyIds.Unknown601: this.ExtLst = (List<CT_Extension>)(value as CT_ExtensionList); break;
				default:
                    // Only ids the shared group reports as its own are forwarded. Unrecognised ids
                    // are dropped silently, so an unknown child element never stops a read.
                    if (this.Group.HasProperty(propId))
                    {
                        this.Group.SetProperty(propId, value);
                        break;
                    }
					break;
			}
        }
		#endregion //SetProperty
		#region ToString
		/// <summary>
		/// Returns the name of the type.
		/// </summary>
		/// <returns></returns>
		public override string ToString()
		{
			Type type = this.GetType();
			return (type != null) ? type.Name : base.ToString();
		}
		#endregion //ToString
		#endregion Methods

		#region IAxis Members

		AxisType IAxis.AxisType
		{
			// This property always reports a value axis, whatever children were read.
			get { return AxisType.Value; }
		}

		uint IAxis.Id
		{
			// This goes through Group, which creates an empty shared group if none was read. The
			// id then comes from whatever AxId that group holds.
			get { return this.Group.AxId.Val; }
		}

		uint IAxis.CrossAxId
		{
			// The crossing axis id is cast to uint here, so a value outside the uint range does
			// not survive this cast unchanged.
			get { return (uint)this.Group.CrossAx; }
		}

		EG_AxShared IAxis.SharedProps
		{
			get { return this.Group; }
		}

		bool IAxis.AxisCrossesBetween
		{
			get
			{
				// This is true only when a crossBetween child was read and its value is "between".
				// A missing element counts as false, not as the schema default.
				return this.CrossBetween != null && this.CrossBetween.Val == ST_CrossBetween.between;
			}
		}

		Tuple<ST_TimeUnit?, bool> IAxis.BaseUnit
		{
			// A value axis has no time base unit, so this is always null.
			get { return null; }
		}

		CT_DispUnits IAxis.DispUnits
		{
			get { return this.DispUnits; }
		}

		ST_LblAlgn? IAxis.TickLabelAlignment
		{
			// The tick label settings below apply only to other axis types. For a value axis they
			// are always null.
			get { return null; }
		}

		bool? IAxis.TickLabelMultiLevel
		{
			get { return null; }
		}

		int? IAxis.TickLabelSkip
		{
			get { return null; }
		}

		int? IAxis.TickMarkSkipValue
		{
			get { return null; }
		}

		int? IAxis.TickLabelOffset
		{
			get { return null; }
		}

		Documents.Excel.Charts.CategoryType? IAxis.CategoryType
		{
			get { return null; }
		}

		void IAxis.Save(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer)
		{
			// <valAx>
			string ns = "http://purl.oclc.org/ooxml/drawingml/chart/valAx";
			// The shared axis children are written first, then the value-axis-only children, in
			// the fixed order crossBetween, majorUnit, minorUnit, dispUnits. Reordering these
			// calls changes the element order in the saved XML.
			writer.WriteStartElement(ns);

            if (this.Group != null)
                this.Group.Save(partManager, saveManager, writer, null);

			// <crossBetween>
			if (this.CrossBetween != null)
            {
                this.CrossBetween.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/crossBetween");
            }

            // <majorUnit>
			if (this.MajorUnit != null)
            {
                this.MajorUnit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/majorUnit");
            }

            // <minorUnit>
			if (this.MinorUnit != null)
            {
                this.MinorUnit.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/minorUnit");
            }

            // <dispUnits>
			if (this.DispUnits != null)
            {
                this.DispUnits.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/chart/dispUnits");
            }

			// </valAx>
			writer.WriteEndElement();
		}

		bool IAxis.TryGetMajorMinorUnit( out double? major, out double? minor)
		{
			minor = null;
			major = null;

			// Each unit is reported only when its element was read. A missing element stays null
			// rather than becoming zero.
			if (this.MajorUnit != null)
				major = this.MajorUnit.Val;

			if (this.MinorUnit != null)
				minor = this.MinorUnit.Val;

			// This returns true even when both units are null. Callers must check the out values,
			// not only the return value.
			return true;
		}

		bool IAxis.TryGetMajorMinorTimeUnit(out ST_TimeUnit? major, out ST_TimeUnit? minor)
		{
			major = minor = null;
			// A value axis never carries time units, so both out values are null and the result is
			// false.
			return false;
		}

		#endregion
	}
}
