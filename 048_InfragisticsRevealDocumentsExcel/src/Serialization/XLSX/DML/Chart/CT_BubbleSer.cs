using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Charts;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// (Bubble Chart Series).
	/// </summary>
	/// <remarks>
	/// <para class="body">This complex type specifies a structure for specifying a series of data values that make up a
	/// given bubble chart.</para>
	/// <para class="body">[Example: Consider a bubble chart that contains multiple series. The first series would be specified
	/// as : 
	/// <pre>
	/// &lt;ser&gt;
	///   &lt;idx val="0"/&gt;
	///   &lt;order val="0"/&gt;
	///   &lt;cat&gt;
	///     &lt;strRef&gt;
	///       &lt;f&gt;Sheet1!$A$2:$A$4&lt;/f&gt;
	///       &lt;strCache&gt;
	///         &lt;ptCount val="3"/&gt;
	///         &lt;pt idx="0"&gt;
	///           &lt;v&gt;1&lt;/v&gt;
	///         &lt;/pt&gt;
	///         &lt;pt idx="1"&gt;
	///           &lt;v&gt;2&lt;/v&gt;
	///         &lt;/pt&gt;
	///         &lt;pt idx="2"&gt;
	///           &lt;v&gt;3&lt;/v&gt;
	///         &lt;/pt&gt;
	///       &lt;/strCache&gt;
	///    &lt;/strRef&gt;
	///  &lt;/cat&gt;
	///  &lt;bubbleSize&gt;
	///    &lt;numRef&gt;
	///      &lt;f&gt;Sheet1!$G$4:$I$4&lt;/f&gt;
	///        &lt;numCache&gt;
	///          &lt;ptCount val="3"/&gt;
	///          &lt;pt idx="0"&gt;
	///            &lt;v&gt;2&lt;/v&gt;
	///          &lt;/pt&gt;
	///          &lt;pt idx="1"&gt;
	///            &lt;v&gt;3&lt;/v&gt;
	///          &lt;/pt&gt;
	///          &lt;pt idx="2"&gt;
	///            &lt;v&gt;4&lt;/v&gt;
	///          &lt;/pt&gt;
	///        &lt;/numCache&gt;
	///     &lt;/numRef&gt;
	///   &lt;/bubbleSize&gt;
	///   &lt;bubble3D val="0"/&gt;
	/// &lt;/ser&gt;
	/// </pre>
	/// This example specifies the first series in the chart having a range of values equal to x,y values (1,2) and a bubble size
	/// of 2.0.
	/// </para>
	/// </remarks>
	internal class CT_BubbleSer : ISupportSetProperty, ISeries
	{
		#region Member Variables

		private CT_Boolean invertIfNegativeField;
		private List<CT_DPt> dPtField;
		private CT_DLbls dLblsField;
		private List<CT_Trendline> trendlineField;
		private List<CT_ErrBars> errBarsField;
		private CT_AxDataSource xValField;
		private CT_NumDataSource yValField;
		private CT_NumDataSource bubbleSizeField;
		private CT_Boolean bubble3DField;
		private List<CT_Extension> extLstField;
        private EG_SerShared _group;

		#endregion Member Variables

		#region Constructor
		/// <summary>
		/// 
		/// </summary>
		public CT_BubbleSer()
		{
		}
		#endregion Constructor

		#region Properties
		/// <summary>
		/// (Invert if Negative)
		/// </summary>
		public CT_Boolean InvertIfNegative
		{
			get
			{
				return this.invertIfNegativeField;
			}
			set
			{
				this.invertIfNegativeField = value;
			}
		}
		
		/// <summary>
		/// (Data Point).
		/// </summary>
		/// <remarks>
		/// <para class="body">This element specifies a series of non-default individual data records.</para>
		/// </remarks>
		public List<CT_DPt> DPt
		{
			get
			{
				return this.dPtField;
			}
			set
			{
				this.dPtField = value;
			}
		}
		
		/// <summary>
		/// (Data Labels)
		/// </summary>
		public CT_DLbls DLbls
		{
			get
			{
				return this.dLblsField;
			}
			set
			{
				this.dLblsField = value;
			}
		}

		/// <summary>
		/// (Trendline)
		/// </summary>
		public List<CT_Trendline> Trendline
		{
			get
			{
				return this.trendlineField;
			}
			set
			{
				this.trendlineField = value;
			}
		}

		/// <summary>
		/// (Error Bars)
		/// </summary>
		public List<CT_ErrBars> ErrBars
		{
			get
			{
				return this.errBarsField;
			}
			set
			{
				this.errBarsField = value;
			}
		}
		
		/// <summary>
		/// (X Value)
		/// </summary>
		public CT_AxDataSource XVal
		{
			get
			{
				return this.xValField;
			}
			set
			{
				this.xValField = value;
			}
		}
		
		/// <summary>
		/// (Y Value)
		/// </summary>
		public CT_NumDataSource YVal
		{
			get
			{
				return this.yValField;
			}
			set
			{
				this.yValField = value;
			}
		}
		
		/// <summary>
		/// (Bubble Size)
		/// </summary>
		public CT_NumDataSource BubbleSize
		{
			get
			{
				return this.bubbleSizeField;
			}
			set
			{
				this.bubbleSizeField = value;
			}
		}
		
		/// <summary>
		/// (3D Bubble Shape)
		/// </summary>
		public CT_Boolean Bubble3D
		{
			get
			{
				return this.bubble3DField;
			}
			set
			{
				this.bubble3DField = value;
			}
		}
		
		/// <summary>
		/// (Extensions)
		/// </summary>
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

        public EG_SerShared Group
        {
            get
            {
                if (_group == null)
                {
                    _group = new EG_SerShared();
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

			// Series-specific ids are handled first. Anything else goes to the shared series group
			// when that group claims the id.
			switch (propId)
			{
					
				case ElementPropertyIds.Unknown848: this.InvertIfNegative = value as CT_Boolean; break;
				// Data points, trendlines and error bars can each occur more than once, so they
				// are appended in document order rather than replaced.
				case ElementPropertyIds.Unknown408: if (this.DPt == null) this.DPt = new List<CT_DPt>(); this.DPt.Add(value as CT_DPt); break;
				case ElementPropertyIds.Unknown406: this.DLbls = value as CT_DLbls; break;
				case ElementPropertyIds.Unknown1767: if (this.Trendline == null) this.Trendline = new List<CT_Trendline>(); this.Trendline.Add(value as CT_Trendline); break;
				case ElementPropertyIds.Unknown590: if (this.ErrBars == null) this.ErrBars = new List<CT_ErrBars>(); this.ErrBars.Add(value as CT_ErrBars); break;
				case ElementPropertyIds.Unknown1890: this.XVal = value as CT_AxDataSource; break;
				case ElementPropertyIds.Unknown1898: this.YVal = value as CT_NumDataSource; break;
				case ElementPropertyIds.Unknown186: this.BubbleSize = value as CT_NumDataSource; break;
				case ElementPropertyIds.Unknown183: this.Bubble3D = value as CT_Boolean; break;
				// The extension list is stored through the conversion from CT_ExtensionList. A
				// value of another type leaves ExtLst null.
				case ElementPropertyIds.Unknown601: this.ExtLst = (List<CT_Extension>)(value as CT_ExtensionList); break;
				default:
                    // Ids that neither this series nor the shared group recognise are ignored, so
                    // an unknown child does not stop a read.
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

		#region ISeries Members

		/// <summary>
		/// ParentChart is not set by SetProperty. It must be assigned before the chart-dependent
		/// members below are used.
		/// </summary>
		IChart ISeries.Chart { get { return this.ParentChart; } }

		internal IChart ParentChart { get; set; }

		SeriesType ISeries.SeriesType
		{
			get { return SeriesType.Bubble; }
		}

		EG_SerShared ISeries.SharedProps
		{
			get { return this.Group; }
		}

		SeriesValues ISeries.GetBubbleSizes(Sheet sheet, WorkbookLoadManagerExcel2007 loadManager)
		{
			// When there is no bubbleSize element, or it has no numeric reference, a null
			// reference is passed on for the parser to handle.
			CT_NumRef numRef = this.BubbleSize != null ? this.BubbleSize.NumRef : null;
			return DMLChartUtils.ParseNumRef(numRef, sheet, loadManager, false) as SeriesValues;
		}

		/// <summary>
		/// Only the first error bar element is exposed through this property. Any further ones
		/// remain in ErrBars.
		/// </summary>
		CT_ErrBars ISeries.CT_ErrBars { get { return this.ErrBars != null && 0 < this.ErrBars.Count ? this.ErrBars[0] : null; } }
		/// <summary>
		/// A missing invertIfNegative element reads as false.
		/// </summary>
		bool ISeries.InvertIfNegativeValue { get { return this.InvertIfNegative != null && this.InvertIfNegative.ValResolved; } }
		CT_NumDataSource ISeries.CT_NumDataSource { get { return this.YVal; } }
		CT_AxDataSource ISeries.CT_AxDataSource { get { return this.XVal; } }
		/// <summary>
		/// Bubble series have no markers, picture options, explosion or smoothing, so these members
		/// always return null.
		/// </summary>
		CT_Marker_Chart ISeries.CT_Marker { get { return null; } }
		CT_PictureOptions ISeries.CT_PictureOptions { get { return null; } }
		CT_UnsignedInt ISeries.GetExplosion() { return null; }
		CT_Boolean ISeries.GetSmooth() { return null; }
		/// <summary>
		/// The index comes from the shared group, which is created empty if no idx child was read.
		/// The uint value is cast to int.
		/// </summary>
		int ISeries.Index { get { return (int)this.Group.Idx.Val; } }
		List<CT_Trendline> ISeries.GetTrendlines() { return this.Trendline; }
		CT_DLbls ISeries.GetDLbls(out CT_Extension_DataLabelsRange dataLabelsRangeExtension)
		{
			// The data labels range extension is looked up in the extension list at each call, not
			// cached.
			dataLabelsRangeExtension = CT_Extension_DataLabelsRange.GetDataLabelsRangeExtension((CT_ExtensionList)this.ExtLst);
			return this.DLbls;
		}
		List<CT_DPt> ISeries.GetDataPoints() { return this.DPt; }

		bool ISeries.IsExplicitlyNoFill { get { return DMLChartUtils.IsExplicitlyNoFill(this.Group); } }

		/// <summary>
		/// A missing bubble3D element reads as false.
		/// </summary>
		bool ISeries.IsBubble3D { get { return this.Bubble3D != null && this.Bubble3D.ValResolved; } }

		Documents.Excel.Charts.ChartType ISeries.GetSeriesChartType(Documents.Excel.Charts.ChartType parentChartType, Documents.Excel.Charts.SeriesType seriesType)
		{
			// In a combo chart each series can have its own type, so the parent chart resolves it
			// from this series.
			if (parentChartType == Documents.Excel.Charts.ChartType.Combo)
				return this.ParentChart.GetChartType(null, this);

			// Chart types whose series carry their own type are mapped from the series type. All
			// other series inherit the parent chart type.
			if (WorksheetChart.HasSpecialSeriesType(parentChartType))
				return WorksheetChart.ToChartType(seriesType);

			return parentChartType;
		}

		#endregion
	}
}
