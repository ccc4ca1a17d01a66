using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Drawing.Design;
using System.Windows.Forms;
using Infragistics.Controls.Charts;
using Infragistics.Portable.Runtime;
using Infragistics.Shared;

namespace Infragistics.Win.DataVisualization
{
	#region UltraDataLegend

	[LocalizedDescription("UltraDataLegend_Description")]
    [ToolboxBitmap(typeof(UltraDataLegend), "ToolboxBitmaps.CLR4.UltraLegend.png")]
    [Designer("Infragistics.Win.DataVisualization.DataChart.Design.UltraDataLegendDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb", typeof(IDesigner))]
    [DefaultProperty("Target")]
    [System.ComponentModel.ToolboxItem(true)]

    [LicenseProvider(typeof(UltraLicenseProvider))]
	[UltraLicense("UltraDataLegend")]
    public class UltraDataLegend : DVBaseControl, IWidgetExternalObject, IUltraLicensedComponent
    {
		#region [Locals Controls]

		/// <summary>
		/// Stays false until the implementation first reports a desired size. After that,
		/// GetPreferredSize returns the reported size and ignores the proposed size.
		/// </summary>
		private bool _hasDesiredSize = false;

		#region _implementation
		/// <summary>
		/// Every public property, method and event on this control forwards to this instance. It is
		/// assigned once in the constructor and never replaced.
		/// </summary>
		internal readonly Infragistics.Controls.Charts.XamDataLegend _implementation;
		#endregion // _implementation

		#region license
		// license field, passed to us when we were created
		private UltraLicense license = null;
		#endregion // license	

		#region _headerTextColor
		/// <summary>
		/// The Brush fields keep the wrapper object that callers assigned. The implementation
		/// receives only a converted copy, so the getters return this field and never read back
		/// from the implementation.
		/// </summary>
		private Brush _headerTextColor;
		#endregion // _headerTextColor

		#region _labelTextColor
		private Brush _labelTextColor;
		#endregion // _labelTextColor

		#region _summaryLabelTextColor
		private Brush _summaryLabelTextColor;
		#endregion // _summaryLabelTextColor

		#region _summaryTitleTextColor
		private Brush _summaryTitleTextColor;
		#endregion // _summaryTitleTextColor

		#region _summaryUnitsTextColor
		private Brush _summaryUnitsTextColor;
		#endregion // _summaryUnitsTextColor

		#region _summaryValueTextColor
		private Brush _summaryValueTextColor;
		#endregion // _summaryValueTextColor

		#region _titleTextColor
		private Brush _titleTextColor;
		#endregion // _titleTextColor

		#region _unitsTextColor
		private Brush _unitsTextColor;
		#endregion // _unitsTextColor

		#region _valueTextColor
		private Brush _valueTextColor;
		#endregion // _valueTextColor

		#region _calculateColumnSummary
		/// <summary>
		/// The delegate fields below hold the external subscribers. The implementation's matching
		/// event is hooked only while one of these fields is non-null.
		/// </summary>
		private DataLegendSummaryHandler _calculateColumnSummary;
		#endregion // _calculateColumnSummary

		#region _propertyChanged
		/// <summary>
		/// PropertyChanged handlers are only stored here. Nothing in this class forwards them to
		/// the implementation.
		/// </summary>
		private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
		#endregion // _propertyChanged

		#region _styleHeaderRow
		private Infragistics.Win.DataVisualization.DataLegendStyleRowHandler _styleHeaderRow;
		#endregion // _styleHeaderRow

		#region _styleSeriesColumn
		private Infragistics.Win.DataVisualization.DataLegendStyleColumnHandler _styleSeriesColumn;
		#endregion // _styleSeriesColumn

		#region _styleSeriesRow
		private Infragistics.Win.DataVisualization.DataLegendStyleRowHandler _styleSeriesRow;
		#endregion // _styleSeriesRow

		#region _styleSummaryColumn
		private Infragistics.Win.DataVisualization.DataLegendStyleColumnHandler _styleSummaryColumn;
		#endregion // _styleSummaryColumn

		#region _styleSummaryRow
		private Infragistics.Win.DataVisualization.DataLegendStyleRowHandler _styleSummaryRow;
		#endregion // _styleSummaryRow

		#endregion

		#region Properties
		#region AutoSize
		/// <summary>
		/// The DefaultValue of true matches InitLayout, which always turns AutoSize on.
		/// </summary>
		[DefaultValue( true )]
        public override bool AutoSize
		{
			get
			{
				return base.AutoSize;
			}
			set
			{
				base.AutoSize = value;
			}
		}

		/// <summary>
		/// This forces AutoSize to true each time layout is initialised. A false value set before
		/// InitLayout runs is overwritten.
		/// </summary>
		protected override void InitLayout()
		{
			base.InitLayout();
			// With AutoSize on, the layout engine sizes the control from GetPreferredSize, and so
			// from the size the legend reports.
			this.AutoSize = true;
		}
		#endregion // AutoSize

		#region GetPreferredSize (Override)
		/// <summary>
		/// Retrieves the size required by a Windows Forms control; specifies that, when you create a derived class, you can override the default implementation.
		/// </summary>
		/// <param name="proposedSize">A size object that represents the initial size required by the control.</param>
		/// <returns>
		/// A constructed size object that represents the desired size that is set when the control is created. 
		/// The size has a height and width of zero if the control does not specify any dimensions.
		/// </returns>
		/// <remarks>
		/// <p class="body">
		/// If you provide a derived class, you must overrride the GetPreferredSize method. The preferred size must always be greater than or equal to the
		/// minimum size of the control. If the preferred size is less than the minimum size, Windows Forms will use the minimum size instead.
		/// </p>
		/// </remarks>
        public override System.Drawing.Size GetPreferredSize(System.Drawing.Size proposedSize)
		{
			// Delegates so the desired-size rule lives in one place.
			return this.ResolvePreferredSize(proposedSize);
		}

        /// <summary>
        /// Returns the size last reported by the implementation once one exists. Until then it
        /// falls back to the base calculation that uses proposedSize.
        /// </summary>
        private System.Drawing.Size ResolvePreferredSize(System.Drawing.Size proposedSize)
		{
			// The proposed size is ignored once a desired size is known, so a container cannot
			// shrink the control through this call.
			if (_hasDesiredSize)
				return this._desiredSize;
			return base.GetPreferredSize(proposedSize);
		}
		#endregion // GetPreferredSize (Override)

		#region Target
		/// <summary>
		/// Target is passed through WidgetUtilities in both directions, so the getter returns the
		/// external form of whatever the implementation currently holds.
		/// </summary>
		[JsonAPITreatAsRef]
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_Target")]
        public object Target
		{
			// The getter converts on every read. It returns what the implementation holds now, not
			// the object that was last assigned.
			get { return WidgetUtilities.ToExternalObject(this.Implementation.Target); }
			// The value is converted to its internal form before being stored on the
			// implementation.
			set { this.Implementation.Target = WidgetUtilities.FromExternalObject(value); }
		}




		/// <summary>
        /// Checks whether Target should be serialized.
		/// </summary>
		/// <returns>True if Target is not null.</returns>
		protected bool ShouldSerializeTarget()
		{
			// A null Target is treated as the default and is not written by the designer.
			return this.Target != null;
		}

		/// <summary>
        /// Resets the Target to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTarget()
		{
            // Setting null goes through the same conversion as any other value.
            this.Target = null;
		}
		#endregion // Target
		#endregion // Properties

		#region Constructor


		/// <summary>
		/// Written only by the desired-size callback set up in OnCreateImplementation. It is read
		/// only when _hasDesiredSize is true.
		/// </summary>
		private System.Drawing.Size _desiredSize = System.Drawing.Size.Empty;

		/// <summary>
		/// Creates a new instance, initializes a new instance of the class.
		/// </summary>
        public UltraDataLegend()
			: this( new Infragistics.Controls.Charts.XamDataLegend() )
        {

        }

        /// <summary>
        /// The public constructor creates the implementation itself. This overload lets internal
        /// code supply an existing one.
        /// </summary>
        internal UltraDataLegend( Infragistics.Controls.Charts.XamDataLegend impl)
            : base()
        {
            #region license
            // Only FileNotFoundException is caught here. Any other exception from license
            // validation escapes the constructor, and the control is not created.
            try
            {
                // When the result is not an UltraLicense, the as cast leaves license null, the
                // same result as the caught exception.
                this.license = System.ComponentModel.LicenseManager.Validate(typeof(UltraDataLegend), this) as UltraLicense;
            }
            catch (System.IO.FileNotFoundException e1)
            {
                // if no license file is found then it is trial; swallow this exception.
            }
            #endregion license

            // This must be assigned before OnCreateImplementation, because that method reaches the
            // implementation through the Implementation property.
            _implementation = impl;
            // This back-reference lets the implementation map itself to this control, the reverse
            // of IWidgetExternalObject.InternalObject.
            _implementation.ExternalObject = this;

            // This runs last, after the license check and after the implementation is linked. It
            // wires the desired-size callback and the drawing container.
            this.OnCreateImplementation();
        }
		#endregion

		#region Methods


		#region ActualBadgesVisible
		/// <summary>
		/// Read-only. It reports the value the implementation resolved, which can differ from what
		/// BadgeShape requests.
		/// </summary>
		[LocalizedDescription("LD_UltraDataLegend_P_ActualBadgesVisible")]
        public bool ActualBadgesVisible
		{
			get
			{
				return this.Implementation.ActualBadgesVisible;
			}
		}



		#endregion // ActualBadgesVisible

		#region BadgeMarginBottom
		[LocalizedCategory("LC_Appearance")]




		public double BadgeMarginBottom
		{
			// When no margin object exists yet, the getter reports 0 and does not create one.
			// Reading never allocates.
			get { return this.Implementation.BadgeMargin?.Bottom ?? 0; }
			// The setter goes through LazyBadgeMargin, which supplies a margin object to write
			// into. Setting any side, even to 0, gives the implementation a margin object.
			set { this.Implementation.LazyBadgeMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether BadgeMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if BadgeMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeBadgeMarginBottom()
		{
			// A side is written to designer code only when it differs from 0, the value the getter
			// reports for a missing margin.
			return this.BadgeMarginBottom != 0;
		}




		/// <summary>
        /// Resets the BadgeMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetBadgeMarginBottom()
		{
            // Resetting writes 0 through the lazy margin. It does not remove the margin object, so
            // after a reset the getter reads the stored 0 rather than the missing-margin fallback.
            this.BadgeMarginBottom = 0;
        }
        #endregion // BadgeMarginBottom

        #region BadgeMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double BadgeMarginLeft
		{
			get { return this.Implementation.BadgeMargin?.Left ?? 0; }
			set { this.Implementation.LazyBadgeMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether BadgeMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if BadgeMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeBadgeMarginLeft()
		{
			return this.BadgeMarginLeft != 0;
		}




		/// <summary>
        /// Resets the BadgeMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetBadgeMarginLeft()
		{
            this.BadgeMarginLeft = 0;
        }
        #endregion // BadgeMarginLeft

        #region BadgeMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double BadgeMarginRight
		{
			get { return this.Implementation.BadgeMargin?.Right ?? 0; }
			set { this.Implementation.LazyBadgeMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether BadgeMarginRight should be serialized.
		/// </summary>
		/// <returns>True if BadgeMarginRight is not its default value.</returns>
		protected bool ShouldSerializeBadgeMarginRight()
		{
			return this.BadgeMarginRight != 0;
		}




		/// <summary>
        /// Resets the BadgeMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetBadgeMarginRight()
		{
            this.BadgeMarginRight = 0;
        }
        #endregion // BadgeMarginRight

        #region BadgeMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double BadgeMarginTop
		{
			get { return this.Implementation.BadgeMargin?.Top ?? 0; }
			set { this.Implementation.LazyBadgeMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether BadgeMarginTop should be serialized.
		/// </summary>
		/// <returns>True if BadgeMarginTop is not its default value.</returns>
		protected bool ShouldSerializeBadgeMarginTop()
		{
			return this.BadgeMarginTop != 0;
		}




		/// <summary>
        /// Resets the BadgeMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetBadgeMarginTop()
		{
            this.BadgeMarginTop = 0;
        }
        #endregion // BadgeMarginTop

        #region BadgeShape
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_BadgeShape")]




        public LegendItemBadgeShape BadgeShape
		{
			get { return this.Implementation.BadgeShape; }
			set
			{
				this.Implementation.BadgeShape = value;
			}
		}



		/// <summary>
        /// Checks whether BadgeShape should be serialized.
		/// </summary>
		/// <returns>True if BadgeShape is not its default value.</returns>
		protected bool ShouldSerializeBadgeShape()
		{
			// Auto is the default for BadgeShape. Any other shape is serialized.
			return this.BadgeShape != LegendItemBadgeShape.Auto;
		}




		/// <summary>
        /// Resets the BadgeShape to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetBadgeShape()
		{
            this.BadgeShape = LegendItemBadgeShape.Auto;
		}
        #endregion // BadgeShape

        #region ExcludedColumns
        [LocalizedDescription("LD_UltraDataLegend_P_ExcludedColumns")]




        public string[] ExcludedColumns
		{
			// The array is passed through as the same reference in both directions. Changing its
			// elements later bypasses the setter.
			get { return this.Implementation.ExcludedColumns; }
			set
			{
				this.Implementation.ExcludedColumns = value;
			}
		}



		/// <summary>
        /// Checks whether ExcludedColumns should be serialized.
		/// </summary>
		/// <returns>True if ExcludedColumns is not null.</returns>
		protected bool ShouldSerializeExcludedColumns()
		{
			// For the string and array properties in this class, null is the default. An empty
			// array or an empty string still counts as set and is serialized.
			return this.ExcludedColumns != null;
		}




		/// <summary>
        /// Resets the ExcludedColumns to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetExcludedColumns()
		{
            this.ExcludedColumns = null;
		}
        #endregion // ExcludedColumns

        #region ExcludedSeries
        [LocalizedDescription("LD_UltraDataLegend_P_ExcludedSeries")]




        public string[] ExcludedSeries
		{
			get { return this.Implementation.ExcludedSeries; }
			set
			{
				this.Implementation.ExcludedSeries = value;
			}
		}



		/// <summary>
        /// Checks whether ExcludedSeries should be serialized.
		/// </summary>
		/// <returns>True if ExcludedSeries is not null.</returns>
		protected bool ShouldSerializeExcludedSeries()
		{
			return this.ExcludedSeries != null;
		}




		/// <summary>
        /// Resets the ExcludedSeries to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetExcludedSeries()
		{
            this.ExcludedSeries = null;
		}
        #endregion // ExcludedSeries

        #region HeaderFormatCulture
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderFormatCulture")]




        public string HeaderFormatCulture
		{
			get { return this.Implementation.HeaderFormatCulture; }
			set
			{
				this.Implementation.HeaderFormatCulture = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderFormatCulture should be serialized.
		/// </summary>
		/// <returns>True if HeaderFormatCulture is not null.</returns>
		protected bool ShouldSerializeHeaderFormatCulture()
		{
			return this.HeaderFormatCulture != null;
		}




		/// <summary>
        /// Resets the HeaderFormatCulture to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderFormatCulture()
		{
            this.HeaderFormatCulture = null;
		}
        #endregion // HeaderFormatCulture

        #region HeaderFormatDate
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderFormatDate")]




        public DataLegendHeaderDateMode HeaderFormatDate
		{
			get { return this.Implementation.HeaderFormatDate; }
			set
			{
				this.Implementation.HeaderFormatDate = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderFormatDate should be serialized.
		/// </summary>
		/// <returns>True if HeaderFormatDate is not its default value.</returns>
		protected bool ShouldSerializeHeaderFormatDate()
		{
			// ShortDate is the default header date mode.
			return this.HeaderFormatDate != DataLegendHeaderDateMode.ShortDate;
		}




		/// <summary>
        /// Resets the HeaderFormatDate to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderFormatDate()
		{
            this.HeaderFormatDate = DataLegendHeaderDateMode.ShortDate;
		}
        #endregion // HeaderFormatDate

        #region HeaderFormatSpecifiers
        /// <summary>
        /// JsonAPITreatAsCollection marks the elements of this array as FormatSpecifier items for
        /// the JSON API. The property type stays object[].
        /// </summary>
        [JsonAPITreatAsCollection("FormatSpecifier")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderFormatSpecifiers")]




        public object[] HeaderFormatSpecifiers
		{
			get { return this.Implementation.HeaderFormatSpecifiers; }
			set
			{
				this.Implementation.HeaderFormatSpecifiers = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderFormatSpecifiers should be serialized.
		/// </summary>
		/// <returns>True if HeaderFormatSpecifiers is not null.</returns>
		protected bool ShouldSerializeHeaderFormatSpecifiers()
		{
			return this.HeaderFormatSpecifiers != null;
		}




		/// <summary>
        /// Resets the HeaderFormatSpecifiers to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderFormatSpecifiers()
		{
            this.HeaderFormatSpecifiers = null;
		}
        #endregion // HeaderFormatSpecifiers

        #region HeaderFormatString
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderFormatString")]




        public string HeaderFormatString
		{
			get { return this.Implementation.HeaderFormatString; }
			set
			{
				this.Implementation.HeaderFormatString = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderFormatString should be serialized.
		/// </summary>
		/// <returns>True if HeaderFormatString is not null.</returns>
		protected bool ShouldSerializeHeaderFormatString()
		{
			return this.HeaderFormatString != null;
		}




		/// <summary>
        /// Resets the HeaderFormatString to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderFormatString()
		{
            this.HeaderFormatString = null;
		}
        #endregion // HeaderFormatString

        #region HeaderFormatTime
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderFormatTime")]




        public DataLegendHeaderTimeMode HeaderFormatTime
		{
			get { return this.Implementation.HeaderFormatTime; }
			set
			{
				this.Implementation.HeaderFormatTime = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderFormatTime should be serialized.
		/// </summary>
		/// <returns>True if HeaderFormatTime is not its default value.</returns>
		protected bool ShouldSerializeHeaderFormatTime()
		{
			// ShortTime is the default header time mode.
			return this.HeaderFormatTime != DataLegendHeaderTimeMode.ShortTime;
		}




		/// <summary>
        /// Resets the HeaderFormatTime to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderFormatTime()
		{
            this.HeaderFormatTime = DataLegendHeaderTimeMode.ShortTime;
		}
        #endregion // HeaderFormatTime

        #region HeaderRowMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double HeaderRowMarginBottom
		{
			// Header row margin sides follow the same rule as the badge margin. A missing margin
			// reads as 0, and a write creates it through LazyHeaderRowMargin.
			get { return this.Implementation.HeaderRowMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyHeaderRowMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether HeaderRowMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if HeaderRowMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeHeaderRowMarginBottom()
		{
			return this.HeaderRowMarginBottom != 0;
		}




		/// <summary>
        /// Resets the HeaderRowMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderRowMarginBottom()
		{
            this.HeaderRowMarginBottom = 0;
        }
        #endregion // HeaderRowMarginBottom

        #region HeaderRowMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double HeaderRowMarginLeft
		{
			get { return this.Implementation.HeaderRowMargin?.Left ?? 0; }
			set { this.Implementation.LazyHeaderRowMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether HeaderRowMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if HeaderRowMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeHeaderRowMarginLeft()
		{
			return this.HeaderRowMarginLeft != 0;
		}




		/// <summary>
        /// Resets the HeaderRowMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderRowMarginLeft()
		{
            this.HeaderRowMarginLeft = 0;
        }
        #endregion // HeaderRowMarginLeft

        #region HeaderRowMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double HeaderRowMarginRight
		{
			get { return this.Implementation.HeaderRowMargin?.Right ?? 0; }
			set { this.Implementation.LazyHeaderRowMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether HeaderRowMarginRight should be serialized.
		/// </summary>
		/// <returns>True if HeaderRowMarginRight is not its default value.</returns>
		protected bool ShouldSerializeHeaderRowMarginRight()
		{
			return this.HeaderRowMarginRight != 0;
		}




		/// <summary>
        /// Resets the HeaderRowMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderRowMarginRight()
		{
            this.HeaderRowMarginRight = 0;
        }
        #endregion // HeaderRowMarginRight

        #region HeaderRowMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double HeaderRowMarginTop
		{
			get { return this.Implementation.HeaderRowMargin?.Top ?? 0; }
			set { this.Implementation.LazyHeaderRowMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether HeaderRowMarginTop should be serialized.
		/// </summary>
		/// <returns>True if HeaderRowMarginTop is not its default value.</returns>
		protected bool ShouldSerializeHeaderRowMarginTop()
		{
			return this.HeaderRowMarginTop != 0;
		}




		/// <summary>
        /// Resets the HeaderRowMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderRowMarginTop()
		{
            this.HeaderRowMarginTop = 0;
        }
        #endregion // HeaderRowMarginTop

        #region HeaderRowVisible
        [LocalizedDescription("LD_UltraDataLegend_P_HeaderRowVisible")]




        public bool HeaderRowVisible
		{
			get { return this.Implementation.HeaderRowVisible; }
			set
			{
				this.Implementation.HeaderRowVisible = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderRowVisible should be serialized.
		/// </summary>
		/// <returns>True if HeaderRowVisible is not its default value.</returns>
		protected bool ShouldSerializeHeaderRowVisible()
		{
			// HeaderRowVisible defaults to true, so only false is serialized.
			return !this.HeaderRowVisible;
		}




		/// <summary>
        /// Resets the HeaderRowVisible to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderRowVisible()
		{
            this.HeaderRowVisible = true;
		}
        #endregion // HeaderRowVisible

        #region HeaderText
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderText")]




        public string HeaderText
		{
			get { return this.Implementation.HeaderText; }
			set
			{
				this.Implementation.HeaderText = value;
			}
		}



		/// <summary>
        /// Checks whether HeaderText should be serialized.
		/// </summary>
		/// <returns>True if HeaderText is not null.</returns>
		protected bool ShouldSerializeHeaderText()
		{
			return this.HeaderText != null;
		}




		/// <summary>
        /// Resets the HeaderText to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderText()
		{
            this.HeaderText = null;
		}
        #endregion // HeaderText

        #region HeaderTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_HeaderTextColor")]




        public Brush HeaderTextColor
		{
			// This returns the stored wrapper, not the converted brush held by the implementation.
			get { return this._headerTextColor; }
			set
			{
				// This is a reference comparison. Assigning the same Brush instance again does not
				// reconvert it. Assigning an equal but separate instance does.
				if (this._headerTextColor != value)
				{
					this._headerTextColor = value;
					// The implementation stores its own brush type, so each new assignment is
					// converted with Brush.ToBrush. Null is passed through ToBrush as well.
					this.Implementation.HeaderTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether HeaderTextColor should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextColor is not null.</returns>
		protected bool ShouldSerializeHeaderTextColor()
		{
			// A null brush means the default colour is used and nothing is serialized.
			return this.HeaderTextColor != null;
		}




		/// <summary>
        /// Resets the HeaderTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextColor()
		{
            this.HeaderTextColor = null;
		}
        #endregion // HeaderTextColor

        #region HeaderTextFontFamily
        /// <summary>
        /// The font name editor and converter let the designer show installed font families. The
        /// value is still stored as a plain string.
        /// </summary>
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderTextFontFamily")]




        public string HeaderTextFontFamily
		{
			// "Verdana" is reported when the header text style holds no family. It must match the
			// literal in ShouldSerialize and Reset, or the designer will serialize the default.
			get { return this.Implementation.HeaderTextStyle.GetFontFamily("Verdana"); }
			// The style is replaced, not edited in place. The size and style arguments match the
			// defaults the getters report, so the other two facets stay consistent when no style
			// exists yet.
			set { this.Implementation.HeaderTextStyle = this.Implementation.HeaderTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether HeaderTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextFontFamily()
		{
			// A name comparison against the same "Verdana" literal used by the getter and by
			// Reset.
			return this.HeaderTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the HeaderTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextFontFamily()
		{
            this.HeaderTextFontFamily = "Verdana";
		}
        #endregion // HeaderTextFontFamily

        #region HeaderTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderTextFontSize")]




        public double HeaderTextFontSize
		{
			// 13 is the fallback size when no style is present. The setters and ShouldSerialize
			// use the same 13.
			get { return this.Implementation.HeaderTextStyle.GetFontSize( 13 ); }
			// As with the family setter, "Verdana" and Regular are passed alongside the new size.
			set { this.Implementation.HeaderTextStyle = this.Implementation.HeaderTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether HeaderTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextFontSize()
		{
			// Exact double comparison. Any size other than exactly 13, such as 13.5, is
			// serialized.
			return this.HeaderTextFontSize != 13;
		}




		/// <summary>
        /// Resets the HeaderTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextFontSize()
		{
            this.HeaderTextFontSize = 13d;
		}
        #endregion // HeaderTextFontSize

        #region HeaderTextMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double HeaderTextMarginBottom
		{
			// Header text margin sides share one margin object, with the same read-0,
			// create-on-write rule as the other margins.
			get { return this.Implementation.HeaderTextMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyHeaderTextMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether HeaderTextMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextMarginBottom()
		{
			return this.HeaderTextMarginBottom != 0;
		}




		/// <summary>
        /// Resets the HeaderTextMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextMarginBottom()
		{
            this.HeaderTextMarginBottom = 0;
        }
        #endregion // HeaderTextMarginBottom

        #region HeaderTextMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double HeaderTextMarginLeft
		{
			get { return this.Implementation.HeaderTextMargin?.Left ?? 0; }
			set { this.Implementation.LazyHeaderTextMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether HeaderTextMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextMarginLeft()
		{
			return this.HeaderTextMarginLeft != 0;
		}




		/// <summary>
        /// Resets the HeaderTextMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextMarginLeft()
		{
            this.HeaderTextMarginLeft = 0;
        }
        #endregion // HeaderTextMarginLeft

        #region HeaderTextMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double HeaderTextMarginRight
		{
			get { return this.Implementation.HeaderTextMargin?.Right ?? 0; }
			set { this.Implementation.LazyHeaderTextMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether HeaderTextMarginRight should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextMarginRight is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextMarginRight()
		{
			return this.HeaderTextMarginRight != 0;
		}




		/// <summary>
        /// Resets the HeaderTextMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextMarginRight()
		{
            this.HeaderTextMarginRight = 0;
        }
        #endregion // HeaderTextMarginRight

        #region HeaderTextMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double HeaderTextMarginTop
		{
			get { return this.Implementation.HeaderTextMargin?.Top ?? 0; }
			set { this.Implementation.LazyHeaderTextMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether HeaderTextMarginTop should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextMarginTop is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextMarginTop()
		{
			return this.HeaderTextMarginTop != 0;
		}




		/// <summary>
        /// Resets the HeaderTextMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextMarginTop()
		{
            this.HeaderTextMarginTop = 0;
        }
        #endregion // HeaderTextMarginTop

        #region HeaderTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_HeaderTextTextStyle")]




        public System.Drawing.FontStyle HeaderTextTextStyle
		{
			// Regular is the fallback when no style exists. FontStyle is a flags enum, so a
			// combination such as Bold | Italic counts as non-default.
			get { return this.Implementation.HeaderTextStyle.GetFontStyle( FontStyle.Regular); }
			// The new style is applied together with the "Verdana" and 13 defaults, mirroring the
			// family and size setters.
			set { this.Implementation.HeaderTextStyle = this.Implementation.HeaderTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether HeaderTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if HeaderTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeHeaderTextTextStyle()
		{
			return this.HeaderTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the HeaderTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetHeaderTextTextStyle()
		{
            this.HeaderTextTextStyle = FontStyle.Regular;
		}
        #endregion // HeaderTextTextStyle

        #region Implementation
        /// <summary>
        /// Internal access point for the implementation. Every property in this class reads through
        /// here, never through the field directly.
        /// </summary>
        internal Infragistics.Controls.Charts.XamDataLegend Implementation
		{
			get
			{
				return this._implementation;
			}
		}
		#endregion // Implementation

		#region IncludedColumns
		[LocalizedDescription("LD_UltraDataLegend_P_IncludedColumns")]




        public string[] IncludedColumns
		{
			// Same pass-through reference rule as ExcludedColumns.
			get { return this.Implementation.IncludedColumns; }
			set
			{
				this.Implementation.IncludedColumns = value;
			}
		}



		/// <summary>
        /// Checks whether IncludedColumns should be serialized.
		/// </summary>
		/// <returns>True if IncludedColumns is not null.</returns>
		protected bool ShouldSerializeIncludedColumns()
		{
			return this.IncludedColumns != null;
		}




		/// <summary>
        /// Resets the IncludedColumns to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIncludedColumns()
		{
            this.IncludedColumns = null;
		}
        #endregion // IncludedColumns

        #region IncludedSeries
        [LocalizedDescription("LD_UltraDataLegend_P_IncludedSeries")]




        public string[] IncludedSeries
		{
			get { return this.Implementation.IncludedSeries; }
			set
			{
				this.Implementation.IncludedSeries = value;
			}
		}



		/// <summary>
        /// Checks whether IncludedSeries should be serialized.
		/// </summary>
		/// <returns>True if IncludedSeries is not null.</returns>
		protected bool ShouldSerializeIncludedSeries()
		{
			return this.IncludedSeries != null;
		}




		/// <summary>
        /// Resets the IncludedSeries to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetIncludedSeries()
		{
            this.IncludedSeries = null;
		}
        #endregion // IncludedSeries

        #region Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject
        /// <summary>
        /// Explicit interface member. It exposes the implementation as the internal object paired
        /// with ExternalObject set in the constructor.
        /// </summary>
        object IWidgetExternalObject.InternalObject
		{
			get
			{
				return this.Implementation;
			}
		}
		#endregion // Infragistics.Portable.Runtime.IWidgetExternalObject.InternalObject

		#region LabelDisplayMode
		[LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_LabelDisplayMode")]




        public DataLegendLabelMode LabelDisplayMode
		{
			get { return this.Implementation.LabelDisplayMode; }
			set
			{
				this.Implementation.LabelDisplayMode = value;
			}
		}



		/// <summary>
        /// Checks whether LabelDisplayMode should be serialized.
		/// </summary>
		/// <returns>True if LabelDisplayMode is not its default value.</returns>
		protected bool ShouldSerializeLabelDisplayMode()
		{
			// Auto is the default label display mode.
			return this.LabelDisplayMode != DataLegendLabelMode.Auto;
		}




		/// <summary>
        /// Resets the LabelDisplayMode to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelDisplayMode()
		{
            this.LabelDisplayMode = DataLegendLabelMode.Auto;
		}
        #endregion // LabelDisplayMode

        #region LabelTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_LabelTextColor")]




        public Brush LabelTextColor
		{
			get { return this._labelTextColor; }
			set
			{
				if (this._labelTextColor != value)
				{
					this._labelTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.LabelTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether LabelTextColor should be serialized.
		/// </summary>
		/// <returns>True if LabelTextColor is not null.</returns>
		protected bool ShouldSerializeLabelTextColor()
		{
			return this.LabelTextColor != null;
		}




		/// <summary>
        /// Resets the LabelTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextColor()
		{
            this.LabelTextColor = null;
		}
        #endregion // LabelTextColor

        #region LabelTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_LabelTextFontFamily")]




        public string LabelTextFontFamily
		{
			// Label text style uses the same "Verdana", 13 and Regular defaults as every other
			// text style here.
			get { return this.Implementation.LabelTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.LabelTextStyle = this.Implementation.LabelTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether LabelTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if LabelTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeLabelTextFontFamily()
		{
			return this.LabelTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the LabelTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextFontFamily()
		{
            this.LabelTextFontFamily = "Verdana";
		}
        #endregion // LabelTextFontFamily

        #region LabelTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_LabelTextFontSize")]




        public double LabelTextFontSize
		{
			get { return this.Implementation.LabelTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.LabelTextStyle = this.Implementation.LabelTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether LabelTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if LabelTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeLabelTextFontSize()
		{
			return this.LabelTextFontSize != 13;
		}




		/// <summary>
        /// Resets the LabelTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextFontSize()
		{
            this.LabelTextFontSize = 13d;
		}
        #endregion // LabelTextFontSize

        #region LabelTextMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double LabelTextMarginBottom
		{
			// Label text margin sides share one lazily created margin object.
			get { return this.Implementation.LabelTextMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyLabelTextMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether LabelTextMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if LabelTextMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeLabelTextMarginBottom()
		{
			return this.LabelTextMarginBottom != 0;
		}




		/// <summary>
        /// Resets the LabelTextMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextMarginBottom()
		{
            this.LabelTextMarginBottom = 0;
        }
        #endregion // LabelTextMarginBottom

        #region LabelTextMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double LabelTextMarginLeft
		{
			get { return this.Implementation.LabelTextMargin?.Left ?? 0; }
			set { this.Implementation.LazyLabelTextMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether LabelTextMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if LabelTextMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeLabelTextMarginLeft()
		{
			return this.LabelTextMarginLeft != 0;
		}




		/// <summary>
        /// Resets the LabelTextMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextMarginLeft()
		{
            this.LabelTextMarginLeft = 0;
        }
        #endregion // LabelTextMarginLeft

        #region LabelTextMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double LabelTextMarginRight
		{
			get { return this.Implementation.LabelTextMargin?.Right ?? 0; }
			set { this.Implementation.LazyLabelTextMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether LabelTextMarginRight should be serialized.
		/// </summary>
		/// <returns>True if LabelTextMarginRight is not its default value.</returns>
		protected bool ShouldSerializeLabelTextMarginRight()
		{
			return this.LabelTextMarginRight != 0;
		}




		/// <summary>
        /// Resets the LabelTextMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextMarginRight()
		{
            this.LabelTextMarginRight = 0;
        }
        #endregion // LabelTextMarginRight

        #region LabelTextMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double LabelTextMarginTop
		{
			get { return this.Implementation.LabelTextMargin?.Top ?? 0; }
			set { this.Implementation.LazyLabelTextMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether LabelTextMarginTop should be serialized.
		/// </summary>
		/// <returns>True if LabelTextMarginTop is not its default value.</returns>
		protected bool ShouldSerializeLabelTextMarginTop()
		{
			return this.LabelTextMarginTop != 0;
		}




		/// <summary>
        /// Resets the LabelTextMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextMarginTop()
		{
            this.LabelTextMarginTop = 0;
        }
        #endregion // LabelTextMarginTop

        #region LabelTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_LabelTextTextStyle")]




        public System.Drawing.FontStyle LabelTextTextStyle
		{
			get { return this.Implementation.LabelTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.LabelTextStyle = this.Implementation.LabelTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether LabelTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if LabelTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeLabelTextTextStyle()
		{
			return this.LabelTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the LabelTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetLabelTextTextStyle()
		{
            this.LabelTextTextStyle = FontStyle.Regular;
		}
        #endregion // LabelTextTextStyle

        #region ShouldUpdateWhenSeriesDataChanges
        [LocalizedDescription("LD_UltraDataLegend_P_ShouldUpdateWhenSeriesDataChanges")]




        public bool ShouldUpdateWhenSeriesDataChanges
		{
			get { return this.Implementation.ShouldUpdateWhenSeriesDataChanges; }
			set
			{
				this.Implementation.ShouldUpdateWhenSeriesDataChanges = value;
			}
		}



		/// <summary>
        /// Checks whether ShouldUpdateWhenSeriesDataChanges should be serialized.
		/// </summary>
		/// <returns>True if ShouldUpdateWhenSeriesDataChanges is not its default value.</returns>
		protected bool ShouldSerializeShouldUpdateWhenSeriesDataChanges()
		{
			// The default is true, so only false is serialized.
			return !this.ShouldUpdateWhenSeriesDataChanges;
		}




		/// <summary>
        /// Resets the ShouldUpdateWhenSeriesDataChanges to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetShouldUpdateWhenSeriesDataChanges()
		{
            this.ShouldUpdateWhenSeriesDataChanges = true;
		}
        #endregion // ShouldUpdateWhenSeriesDataChanges

        #region SummaryLabelText
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryLabelText")]




        public string SummaryLabelText
		{
			get { return this.Implementation.SummaryLabelText; }
			set
			{
				this.Implementation.SummaryLabelText = value;
			}
		}



		/// <summary>
        /// Checks whether SummaryLabelText should be serialized.
		/// </summary>
		/// <returns>True if SummaryLabelText is not null.</returns>
		protected bool ShouldSerializeSummaryLabelText()
		{
			return this.SummaryLabelText != null;
		}




		/// <summary>
        /// Resets the SummaryLabelText to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryLabelText()
		{
            this.SummaryLabelText = null;
		}
        #endregion // SummaryLabelText

        #region SummaryLabelTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_SummaryLabelTextColor")]




        public Brush SummaryLabelTextColor
		{
			get { return this._summaryLabelTextColor; }
			set
			{
				if (this._summaryLabelTextColor != value)
				{
					this._summaryLabelTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.SummaryLabelTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether SummaryLabelTextColor should be serialized.
		/// </summary>
		/// <returns>True if SummaryLabelTextColor is not null.</returns>
		protected bool ShouldSerializeSummaryLabelTextColor()
		{
			return this.SummaryLabelTextColor != null;
		}




		/// <summary>
        /// Resets the SummaryLabelTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryLabelTextColor()
		{
            this.SummaryLabelTextColor = null;
		}
        #endregion // SummaryLabelTextColor

        #region SummaryLabelTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryLabelTextFontFamily")]




        public string SummaryLabelTextFontFamily
		{
			// Summary label text style uses the same defaults as the other text styles.
			get { return this.Implementation.SummaryLabelTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.SummaryLabelTextStyle = this.Implementation.SummaryLabelTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryLabelTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if SummaryLabelTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeSummaryLabelTextFontFamily()
		{
			return this.SummaryLabelTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the SummaryLabelTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryLabelTextFontFamily()
		{
            this.SummaryLabelTextFontFamily = "Verdana";
		}
        #endregion // SummaryLabelTextFontFamily

        #region SummaryLabelTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryLabelTextFontSize")]




        public double SummaryLabelTextFontSize
		{
			get { return this.Implementation.SummaryLabelTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.SummaryLabelTextStyle = this.Implementation.SummaryLabelTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryLabelTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if SummaryLabelTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeSummaryLabelTextFontSize()
		{
			return this.SummaryLabelTextFontSize != 13;
		}




		/// <summary>
        /// Resets the SummaryLabelTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryLabelTextFontSize()
		{
            this.SummaryLabelTextFontSize = 13d;
		}
        #endregion // SummaryLabelTextFontSize

        #region SummaryLabelTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryLabelTextTextStyle")]




        public System.Drawing.FontStyle SummaryLabelTextTextStyle
		{
			get { return this.Implementation.SummaryLabelTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.SummaryLabelTextStyle = this.Implementation.SummaryLabelTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether SummaryLabelTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if SummaryLabelTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeSummaryLabelTextTextStyle()
		{
			return this.SummaryLabelTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the SummaryLabelTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryLabelTextTextStyle()
		{
            this.SummaryLabelTextTextStyle = FontStyle.Regular;
		}
        #endregion // SummaryLabelTextTextStyle

        #region SummaryRowMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double SummaryRowMarginBottom
		{
			// Summary row margin sides share one lazily created margin object.
			get { return this.Implementation.SummaryRowMargin?.Bottom ?? 0; }
			set { this.Implementation.LazySummaryRowMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether SummaryRowMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if SummaryRowMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeSummaryRowMarginBottom()
		{
			return this.SummaryRowMarginBottom != 0;
		}




		/// <summary>
        /// Resets the SummaryRowMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryRowMarginBottom()
		{
            this.SummaryRowMarginBottom = 0;
        }
        #endregion // SummaryRowMarginBottom

        #region SummaryRowMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double SummaryRowMarginLeft
		{
			get { return this.Implementation.SummaryRowMargin?.Left ?? 0; }
			set { this.Implementation.LazySummaryRowMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether SummaryRowMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if SummaryRowMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeSummaryRowMarginLeft()
		{
			return this.SummaryRowMarginLeft != 0;
		}




		/// <summary>
        /// Resets the SummaryRowMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryRowMarginLeft()
		{
            this.SummaryRowMarginLeft = 0;
        }
        #endregion // SummaryRowMarginLeft

        #region SummaryRowMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double SummaryRowMarginRight
		{
			get { return this.Implementation.SummaryRowMargin?.Right ?? 0; }
			set { this.Implementation.LazySummaryRowMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether SummaryRowMarginRight should be serialized.
		/// </summary>
		/// <returns>True if SummaryRowMarginRight is not its default value.</returns>
		protected bool ShouldSerializeSummaryRowMarginRight()
		{
			return this.SummaryRowMarginRight != 0;
		}




		/// <summary>
        /// Resets the SummaryRowMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryRowMarginRight()
		{
            this.SummaryRowMarginRight = 0;
        }
        #endregion // SummaryRowMarginRight

        #region SummaryRowMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double SummaryRowMarginTop
		{
			get { return this.Implementation.SummaryRowMargin?.Top ?? 0; }
			set { this.Implementation.LazySummaryRowMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether SummaryRowMarginTop should be serialized.
		/// </summary>
		/// <returns>True if SummaryRowMarginTop is not its default value.</returns>
		protected bool ShouldSerializeSummaryRowMarginTop()
		{
			return this.SummaryRowMarginTop != 0;
		}




		/// <summary>
        /// Resets the SummaryRowMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryRowMarginTop()
		{
            this.SummaryRowMarginTop = 0;
        }
        #endregion // SummaryRowMarginTop

        #region SummaryTitleText
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryTitleText")]




        public string SummaryTitleText
		{
			get { return this.Implementation.SummaryTitleText; }
			set
			{
				this.Implementation.SummaryTitleText = value;
			}
		}



		/// <summary>
        /// Checks whether SummaryTitleText should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleText is not null.</returns>
		protected bool ShouldSerializeSummaryTitleText()
		{
			return this.SummaryTitleText != null;
		}




		/// <summary>
        /// Resets the SummaryTitleText to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleText()
		{
            this.SummaryTitleText = null;
		}
        #endregion // SummaryTitleText

        #region SummaryTitleTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_SummaryTitleTextColor")]




        public Brush SummaryTitleTextColor
		{
			get { return this._summaryTitleTextColor; }
			set
			{
				if (this._summaryTitleTextColor != value)
				{
					this._summaryTitleTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.SummaryTitleTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether SummaryTitleTextColor should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextColor is not null.</returns>
		protected bool ShouldSerializeSummaryTitleTextColor()
		{
			return this.SummaryTitleTextColor != null;
		}




		/// <summary>
        /// Resets the SummaryTitleTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextColor()
		{
            this.SummaryTitleTextColor = null;
		}
        #endregion // SummaryTitleTextColor

        #region SummaryTitleTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryTitleTextFontFamily")]




        public string SummaryTitleTextFontFamily
		{
			// Summary title text style uses the same defaults as the other text styles.
			get { return this.Implementation.SummaryTitleTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.SummaryTitleTextStyle = this.Implementation.SummaryTitleTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextFontFamily()
		{
			return this.SummaryTitleTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the SummaryTitleTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextFontFamily()
		{
            this.SummaryTitleTextFontFamily = "Verdana";
		}
        #endregion // SummaryTitleTextFontFamily

        #region SummaryTitleTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryTitleTextFontSize")]




        public double SummaryTitleTextFontSize
		{
			get { return this.Implementation.SummaryTitleTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.SummaryTitleTextStyle = this.Implementation.SummaryTitleTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextFontSize()
		{
			return this.SummaryTitleTextFontSize != 13;
		}




		/// <summary>
        /// Resets the SummaryTitleTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextFontSize()
		{
            this.SummaryTitleTextFontSize = 13d;
		}
        #endregion // SummaryTitleTextFontSize

        #region SummaryTitleTextMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double SummaryTitleTextMarginBottom
		{
			// Summary title text margin sides share one lazily created margin object.
			get { return this.Implementation.SummaryTitleTextMargin?.Bottom ?? 0; }
			set { this.Implementation.LazySummaryTitleTextMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextMarginBottom()
		{
			return this.SummaryTitleTextMarginBottom != 0;
		}




		/// <summary>
        /// Resets the SummaryTitleTextMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextMarginBottom()
		{
            this.SummaryTitleTextMarginBottom = 0;
        }
        #endregion // SummaryTitleTextMarginBottom

        #region SummaryTitleTextMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double SummaryTitleTextMarginLeft
		{
			get { return this.Implementation.SummaryTitleTextMargin?.Left ?? 0; }
			set { this.Implementation.LazySummaryTitleTextMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextMarginLeft()
		{
			return this.SummaryTitleTextMarginLeft != 0;
		}




		/// <summary>
        /// Resets the SummaryTitleTextMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextMarginLeft()
		{
            this.SummaryTitleTextMarginLeft = 0;
        }
        #endregion // SummaryTitleTextMarginLeft

        #region SummaryTitleTextMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double SummaryTitleTextMarginRight
		{
			get { return this.Implementation.SummaryTitleTextMargin?.Right ?? 0; }
			set { this.Implementation.LazySummaryTitleTextMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextMarginRight should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextMarginRight is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextMarginRight()
		{
			return this.SummaryTitleTextMarginRight != 0;
		}




		/// <summary>
        /// Resets the SummaryTitleTextMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextMarginRight()
		{
            this.SummaryTitleTextMarginRight = 0;
        }
        #endregion // SummaryTitleTextMarginRight

        #region SummaryTitleTextMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double SummaryTitleTextMarginTop
		{
			get { return this.Implementation.SummaryTitleTextMargin?.Top ?? 0; }
			set { this.Implementation.LazySummaryTitleTextMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextMarginTop should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextMarginTop is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextMarginTop()
		{
			return this.SummaryTitleTextMarginTop != 0;
		}




		/// <summary>
        /// Resets the SummaryTitleTextMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextMarginTop()
		{
            this.SummaryTitleTextMarginTop = 0;
        }
        #endregion // SummaryTitleTextMarginTop

        #region SummaryTitleTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryTitleTextTextStyle")]




        public System.Drawing.FontStyle SummaryTitleTextTextStyle
		{
			get { return this.Implementation.SummaryTitleTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.SummaryTitleTextStyle = this.Implementation.SummaryTitleTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether SummaryTitleTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if SummaryTitleTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeSummaryTitleTextTextStyle()
		{
			return this.SummaryTitleTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the SummaryTitleTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryTitleTextTextStyle()
		{
            this.SummaryTitleTextTextStyle = FontStyle.Regular;
		}
        #endregion // SummaryTitleTextTextStyle

        #region SummaryType
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryType")]




        public DataLegendSummaryType SummaryType
		{
			get { return this.Implementation.SummaryType; }
			set
			{
				this.Implementation.SummaryType = value;
			}
		}



		/// <summary>
        /// Checks whether SummaryType should be serialized.
		/// </summary>
		/// <returns>True if SummaryType is not its default value.</returns>
		protected bool ShouldSerializeSummaryType()
		{
			// None is the default summary type.
			return this.SummaryType != DataLegendSummaryType.None;
		}




		/// <summary>
        /// Resets the SummaryType to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryType()
		{
            this.SummaryType = DataLegendSummaryType.None;
		}
        #endregion // SummaryType

        #region SummaryUnitsText
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryUnitsText")]




        public string SummaryUnitsText
		{
			get { return this.Implementation.SummaryUnitsText; }
			set
			{
				this.Implementation.SummaryUnitsText = value;
			}
		}



		/// <summary>
        /// Checks whether SummaryUnitsText should be serialized.
		/// </summary>
		/// <returns>True if SummaryUnitsText is not null.</returns>
		protected bool ShouldSerializeSummaryUnitsText()
		{
			return this.SummaryUnitsText != null;
		}




		/// <summary>
        /// Resets the SummaryUnitsText to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryUnitsText()
		{
            this.SummaryUnitsText = null;
		}
        #endregion // SummaryUnitsText

        #region SummaryUnitsTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_SummaryUnitsTextColor")]




        public Brush SummaryUnitsTextColor
		{
			get { return this._summaryUnitsTextColor; }
			set
			{
				if (this._summaryUnitsTextColor != value)
				{
					this._summaryUnitsTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.SummaryUnitsTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether SummaryUnitsTextColor should be serialized.
		/// </summary>
		/// <returns>True if SummaryUnitsTextColor is not null.</returns>
		protected bool ShouldSerializeSummaryUnitsTextColor()
		{
			return this.SummaryUnitsTextColor != null;
		}




		/// <summary>
        /// Resets the SummaryUnitsTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryUnitsTextColor()
		{
            this.SummaryUnitsTextColor = null;
		}
        #endregion // SummaryUnitsTextColor

        #region SummaryUnitsTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryUnitsTextFontFamily")]




        public string SummaryUnitsTextFontFamily
		{
			// Summary units text style uses the same defaults as the other text styles.
			get { return this.Implementation.SummaryUnitsTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.SummaryUnitsTextStyle = this.Implementation.SummaryUnitsTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryUnitsTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if SummaryUnitsTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeSummaryUnitsTextFontFamily()
		{
			return this.SummaryUnitsTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the SummaryUnitsTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryUnitsTextFontFamily()
		{
            this.SummaryUnitsTextFontFamily = "Verdana";
		}
        #endregion // SummaryUnitsTextFontFamily

        #region SummaryUnitsTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryUnitsTextFontSize")]




        public double SummaryUnitsTextFontSize
		{
			get { return this.Implementation.SummaryUnitsTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.SummaryUnitsTextStyle = this.Implementation.SummaryUnitsTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryUnitsTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if SummaryUnitsTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeSummaryUnitsTextFontSize()
		{
			return this.SummaryUnitsTextFontSize != 13;
		}




		/// <summary>
        /// Resets the SummaryUnitsTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryUnitsTextFontSize()
		{
            this.SummaryUnitsTextFontSize = 13d;
		}
        #endregion // SummaryUnitsTextFontSize

        #region SummaryUnitsTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryUnitsTextTextStyle")]




        public System.Drawing.FontStyle SummaryUnitsTextTextStyle
		{
			get { return this.Implementation.SummaryUnitsTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.SummaryUnitsTextStyle = this.Implementation.SummaryUnitsTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether SummaryUnitsTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if SummaryUnitsTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeSummaryUnitsTextTextStyle()
		{
			return this.SummaryUnitsTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the SummaryUnitsTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryUnitsTextTextStyle()
		{
            this.SummaryUnitsTextTextStyle = FontStyle.Regular;
		}
        #endregion // SummaryUnitsTextTextStyle

        #region SummaryValueTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_SummaryValueTextColor")]




        public Brush SummaryValueTextColor
		{
			get { return this._summaryValueTextColor; }
			set
			{
				if (this._summaryValueTextColor != value)
				{
					this._summaryValueTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.SummaryValueTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether SummaryValueTextColor should be serialized.
		/// </summary>
		/// <returns>True if SummaryValueTextColor is not null.</returns>
		protected bool ShouldSerializeSummaryValueTextColor()
		{
			return this.SummaryValueTextColor != null;
		}




		/// <summary>
        /// Resets the SummaryValueTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryValueTextColor()
		{
            this.SummaryValueTextColor = null;
		}
        #endregion // SummaryValueTextColor

        #region SummaryValueTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryValueTextFontFamily")]




        public string SummaryValueTextFontFamily
		{
			// Summary value text style uses the same defaults as the other text styles.
			get { return this.Implementation.SummaryValueTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.SummaryValueTextStyle = this.Implementation.SummaryValueTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryValueTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if SummaryValueTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeSummaryValueTextFontFamily()
		{
			return this.SummaryValueTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the SummaryValueTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryValueTextFontFamily()
		{
            this.SummaryValueTextFontFamily = "Verdana";
		}
        #endregion // SummaryValueTextFontFamily

        #region SummaryValueTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryValueTextFontSize")]




        public double SummaryValueTextFontSize
		{
			get { return this.Implementation.SummaryValueTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.SummaryValueTextStyle = this.Implementation.SummaryValueTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether SummaryValueTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if SummaryValueTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeSummaryValueTextFontSize()
		{
			return this.SummaryValueTextFontSize != 13;
		}




		/// <summary>
        /// Resets the SummaryValueTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryValueTextFontSize()
		{
            this.SummaryValueTextFontSize = 13d;
		}
        #endregion // SummaryValueTextFontSize

        #region SummaryValueTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_SummaryValueTextTextStyle")]




        public System.Drawing.FontStyle SummaryValueTextTextStyle
		{
			get { return this.Implementation.SummaryValueTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.SummaryValueTextStyle = this.Implementation.SummaryValueTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether SummaryValueTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if SummaryValueTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeSummaryValueTextTextStyle()
		{
			return this.SummaryValueTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the SummaryValueTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetSummaryValueTextTextStyle()
		{
            this.SummaryValueTextTextStyle = FontStyle.Regular;
		}
        #endregion // SummaryValueTextTextStyle

        #region TargetCursorPositionX
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_TargetCursorPositionX")]




        public double TargetCursorPositionX
		{
			// NaN is the default cursor position. Any real number, including 0, counts as set.
			get { return this.Implementation.TargetCursorPositionX; }
			set
			{
				this.Implementation.TargetCursorPositionX = value;
			}
		}



		/// <summary>
        /// Checks whether TargetCursorPositionX should be serialized.
		/// </summary>
		/// <returns>True if TargetCursorPositionX is not its default value.</returns>
		protected bool ShouldSerializeTargetCursorPositionX()
		{
			// double.Equals is used because NaN != NaN is always true with ==. The check must use
			// Equals, or a NaN value would always be serialized.
			return !this.TargetCursorPositionX.Equals(double.NaN);
		}




		/// <summary>
        /// Resets the TargetCursorPositionX to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTargetCursorPositionX()
		{
            // Resetting assigns NaN, which ShouldSerializeTargetCursorPositionX then treats as the
            // default.
            this.TargetCursorPositionX = double.NaN;
		}
        #endregion // TargetCursorPositionX

        #region TargetCursorPositionY
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_TargetCursorPositionY")]




        public double TargetCursorPositionY
		{
			get { return this.Implementation.TargetCursorPositionY; }
			set
			{
				this.Implementation.TargetCursorPositionY = value;
			}
		}



		/// <summary>
        /// Checks whether TargetCursorPositionY should be serialized.
		/// </summary>
		/// <returns>True if TargetCursorPositionY is not its default value.</returns>
		protected bool ShouldSerializeTargetCursorPositionY()
		{
			// Equals is used for the same NaN reason as TargetCursorPositionX.
			return !this.TargetCursorPositionY.Equals(double.NaN);
		}




		/// <summary>
        /// Resets the TargetCursorPositionY to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTargetCursorPositionY()
		{
            this.TargetCursorPositionY = double.NaN;
		}
        #endregion // TargetCursorPositionY

        #region TitleTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_TitleTextColor")]




        public Brush TitleTextColor
		{
			get { return this._titleTextColor; }
			set
			{
				if (this._titleTextColor != value)
				{
					this._titleTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.TitleTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether TitleTextColor should be serialized.
		/// </summary>
		/// <returns>True if TitleTextColor is not null.</returns>
		protected bool ShouldSerializeTitleTextColor()
		{
			return this.TitleTextColor != null;
		}




		/// <summary>
        /// Resets the TitleTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextColor()
		{
            this.TitleTextColor = null;
		}
        #endregion // TitleTextColor

        #region TitleTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_TitleTextFontFamily")]




        public string TitleTextFontFamily
		{
			// Title text style uses the same defaults as the other text styles.
			get { return this.Implementation.TitleTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.TitleTextStyle = this.Implementation.TitleTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether TitleTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if TitleTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeTitleTextFontFamily()
		{
			return this.TitleTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the TitleTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextFontFamily()
		{
            this.TitleTextFontFamily = "Verdana";
		}
        #endregion // TitleTextFontFamily

        #region TitleTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_TitleTextFontSize")]




        public double TitleTextFontSize
		{
			get { return this.Implementation.TitleTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.TitleTextStyle = this.Implementation.TitleTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether TitleTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if TitleTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeTitleTextFontSize()
		{
			return this.TitleTextFontSize != 13;
		}




		/// <summary>
        /// Resets the TitleTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextFontSize()
		{
            this.TitleTextFontSize = 13d;
		}
        #endregion // TitleTextFontSize

        #region TitleTextMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double TitleTextMarginBottom
		{
			// Title text margin sides share one lazily created margin object.
			get { return this.Implementation.TitleTextMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyTitleTextMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether TitleTextMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if TitleTextMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeTitleTextMarginBottom()
		{
			return this.TitleTextMarginBottom != 0;
		}




		/// <summary>
        /// Resets the TitleTextMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextMarginBottom()
		{
            this.TitleTextMarginBottom = 0;
        }
        #endregion // TitleTextMarginBottom

        #region TitleTextMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double TitleTextMarginLeft
		{
			get { return this.Implementation.TitleTextMargin?.Left ?? 0; }
			set { this.Implementation.LazyTitleTextMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether TitleTextMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if TitleTextMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeTitleTextMarginLeft()
		{
			return this.TitleTextMarginLeft != 0;
		}




		/// <summary>
        /// Resets the TitleTextMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextMarginLeft()
		{
            this.TitleTextMarginLeft = 0;
        }
        #endregion // TitleTextMarginLeft

        #region TitleTextMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double TitleTextMarginRight
		{
			get { return this.Implementation.TitleTextMargin?.Right ?? 0; }
			set { this.Implementation.LazyTitleTextMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether TitleTextMarginRight should be serialized.
		/// </summary>
		/// <returns>True if TitleTextMarginRight is not its default value.</returns>
		protected bool ShouldSerializeTitleTextMarginRight()
		{
			return this.TitleTextMarginRight != 0;
		}




		/// <summary>
        /// Resets the TitleTextMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextMarginRight()
		{
            this.TitleTextMarginRight = 0;
        }
        #endregion // TitleTextMarginRight

        #region TitleTextMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double TitleTextMarginTop
		{
			get { return this.Implementation.TitleTextMargin?.Top ?? 0; }
			set { this.Implementation.LazyTitleTextMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether TitleTextMarginTop should be serialized.
		/// </summary>
		/// <returns>True if TitleTextMarginTop is not its default value.</returns>
		protected bool ShouldSerializeTitleTextMarginTop()
		{
			return this.TitleTextMarginTop != 0;
		}




		/// <summary>
        /// Resets the TitleTextMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextMarginTop()
		{
            this.TitleTextMarginTop = 0;
        }
        #endregion // TitleTextMarginTop

        #region TitleTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_TitleTextTextStyle")]




        public System.Drawing.FontStyle TitleTextTextStyle
		{
			get { return this.Implementation.TitleTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.TitleTextStyle = this.Implementation.TitleTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether TitleTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if TitleTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeTitleTextTextStyle()
		{
			return this.TitleTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the TitleTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetTitleTextTextStyle()
		{
            this.TitleTextTextStyle = FontStyle.Regular;
		}
        #endregion // TitleTextTextStyle

        #region UnitsDisplayMode
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_UnitsDisplayMode")]




        public DataLegendUnitsMode UnitsDisplayMode
		{
			get { return this.Implementation.UnitsDisplayMode; }
			set
			{
				this.Implementation.UnitsDisplayMode = value;
			}
		}



		/// <summary>
        /// Checks whether UnitsDisplayMode should be serialized.
		/// </summary>
		/// <returns>True if UnitsDisplayMode is not its default value.</returns>
		protected bool ShouldSerializeUnitsDisplayMode()
		{
			// Auto is the default units display mode.
			return this.UnitsDisplayMode != DataLegendUnitsMode.Auto;
		}




		/// <summary>
        /// Resets the UnitsDisplayMode to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsDisplayMode()
		{
            this.UnitsDisplayMode = DataLegendUnitsMode.Auto;
		}
        #endregion // UnitsDisplayMode

        #region UnitsText
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_UnitsText")]




        public string UnitsText
		{
			get { return this.Implementation.UnitsText; }
			set
			{
				this.Implementation.UnitsText = value;
			}
		}



		/// <summary>
        /// Checks whether UnitsText should be serialized.
		/// </summary>
		/// <returns>True if UnitsText is not null.</returns>
		protected bool ShouldSerializeUnitsText()
		{
			return this.UnitsText != null;
		}




		/// <summary>
        /// Resets the UnitsText to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsText()
		{
            this.UnitsText = null;
		}
        #endregion // UnitsText

        #region UnitsTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_UnitsTextColor")]




        public Brush UnitsTextColor
		{
			get { return this._unitsTextColor; }
			set
			{
				if (this._unitsTextColor != value)
				{
					this._unitsTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.UnitsTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether UnitsTextColor should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextColor is not null.</returns>
		protected bool ShouldSerializeUnitsTextColor()
		{
			return this.UnitsTextColor != null;
		}




		/// <summary>
        /// Resets the UnitsTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextColor()
		{
            this.UnitsTextColor = null;
		}
        #endregion // UnitsTextColor

        #region UnitsTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_UnitsTextFontFamily")]




        public string UnitsTextFontFamily
		{
			// Units text style uses the same defaults as the other text styles.
			get { return this.Implementation.UnitsTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.UnitsTextStyle = this.Implementation.UnitsTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether UnitsTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextFontFamily()
		{
			return this.UnitsTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the UnitsTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextFontFamily()
		{
            this.UnitsTextFontFamily = "Verdana";
		}
        #endregion // UnitsTextFontFamily

        #region UnitsTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_UnitsTextFontSize")]




        public double UnitsTextFontSize
		{
			get { return this.Implementation.UnitsTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.UnitsTextStyle = this.Implementation.UnitsTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether UnitsTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextFontSize()
		{
			return this.UnitsTextFontSize != 13;
		}




		/// <summary>
        /// Resets the UnitsTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextFontSize()
		{
            this.UnitsTextFontSize = 13d;
		}
        #endregion // UnitsTextFontSize

        #region UnitsTextMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double UnitsTextMarginBottom
		{
			// Units text margin sides share one lazily created margin object.
			get { return this.Implementation.UnitsTextMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyUnitsTextMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether UnitsTextMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextMarginBottom()
		{
			return this.UnitsTextMarginBottom != 0;
		}




		/// <summary>
        /// Resets the UnitsTextMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextMarginBottom()
		{
            this.UnitsTextMarginBottom = 0;
        }
        #endregion // UnitsTextMarginBottom

        #region UnitsTextMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double UnitsTextMarginLeft
		{
			get { return this.Implementation.UnitsTextMargin?.Left ?? 0; }
			set { this.Implementation.LazyUnitsTextMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether UnitsTextMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextMarginLeft()
		{
			return this.UnitsTextMarginLeft != 0;
		}




		/// <summary>
        /// Resets the UnitsTextMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextMarginLeft()
		{
            this.UnitsTextMarginLeft = 0;
        }
        #endregion // UnitsTextMarginLeft

        #region UnitsTextMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double UnitsTextMarginRight
		{
			get { return this.Implementation.UnitsTextMargin?.Right ?? 0; }
			set { this.Implementation.LazyUnitsTextMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether UnitsTextMarginRight should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextMarginRight is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextMarginRight()
		{
			return this.UnitsTextMarginRight != 0;
		}




		/// <summary>
        /// Resets the UnitsTextMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextMarginRight()
		{
            this.UnitsTextMarginRight = 0;
        }
        #endregion // UnitsTextMarginRight

        #region UnitsTextMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double UnitsTextMarginTop
		{
			get { return this.Implementation.UnitsTextMargin?.Top ?? 0; }
			set { this.Implementation.LazyUnitsTextMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether UnitsTextMarginTop should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextMarginTop is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextMarginTop()
		{
			return this.UnitsTextMarginTop != 0;
		}




		/// <summary>
        /// Resets the UnitsTextMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextMarginTop()
		{
            this.UnitsTextMarginTop = 0;
        }
        #endregion // UnitsTextMarginTop

        #region UnitsTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_UnitsTextTextStyle")]




        public System.Drawing.FontStyle UnitsTextTextStyle
		{
			get { return this.Implementation.UnitsTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.UnitsTextStyle = this.Implementation.UnitsTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether UnitsTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if UnitsTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeUnitsTextTextStyle()
		{
			return this.UnitsTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the UnitsTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetUnitsTextTextStyle()
		{
            this.UnitsTextTextStyle = FontStyle.Regular;
		}
        #endregion // UnitsTextTextStyle

        #region ValueFormatAbbreviation
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatAbbreviation")]




        public DataAbbreviationMode ValueFormatAbbreviation
		{
			get { return this.Implementation.ValueFormatAbbreviation; }
			set
			{
				this.Implementation.ValueFormatAbbreviation = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatAbbreviation should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatAbbreviation is not its default value.</returns>
		protected bool ShouldSerializeValueFormatAbbreviation()
		{
			// Default is the default abbreviation mode.
			return this.ValueFormatAbbreviation != DataAbbreviationMode.Default;
		}




		/// <summary>
        /// Resets the ValueFormatAbbreviation to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatAbbreviation()
		{
            this.ValueFormatAbbreviation = DataAbbreviationMode.Default;
		}
        #endregion // ValueFormatAbbreviation

        #region ValueFormatCulture
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatCulture")]




        public string ValueFormatCulture
		{
			get { return this.Implementation.ValueFormatCulture; }
			set
			{
				this.Implementation.ValueFormatCulture = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatCulture should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatCulture is not null.</returns>
		protected bool ShouldSerializeValueFormatCulture()
		{
			return this.ValueFormatCulture != null;
		}




		/// <summary>
        /// Resets the ValueFormatCulture to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatCulture()
		{
            this.ValueFormatCulture = null;
		}
        #endregion // ValueFormatCulture

        #region ValueFormatMaxFractions
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatMaxFractions")]




        public int ValueFormatMaxFractions
		{
			// -1 is the default for both fraction limits. 0 is a real setting and is serialized.
			get { return this.Implementation.ValueFormatMaxFractions; }
			set
			{
				this.Implementation.ValueFormatMaxFractions = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatMaxFractions should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatMaxFractions is not its default value.</returns>
		protected bool ShouldSerializeValueFormatMaxFractions()
		{
			// Must stay in step with the -1 in ResetValueFormatMaxFractions.
			return this.ValueFormatMaxFractions != -1;
		}




		/// <summary>
        /// Resets the ValueFormatMaxFractions to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatMaxFractions()
		{
            this.ValueFormatMaxFractions = -1;
		}
        #endregion // ValueFormatMaxFractions

        #region ValueFormatMinFractions
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatMinFractions")]




        public int ValueFormatMinFractions
		{
			get { return this.Implementation.ValueFormatMinFractions; }
			set
			{
				this.Implementation.ValueFormatMinFractions = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatMinFractions should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatMinFractions is not its default value.</returns>
		protected bool ShouldSerializeValueFormatMinFractions()
		{
			// Must stay in step with the -1 in ResetValueFormatMinFractions.
			return this.ValueFormatMinFractions != -1;
		}




		/// <summary>
        /// Resets the ValueFormatMinFractions to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatMinFractions()
		{
            this.ValueFormatMinFractions = -1;
		}
        #endregion // ValueFormatMinFractions

        #region ValueFormatMode
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatMode")]




        public DataLegendValueMode ValueFormatMode
		{
			get { return this.Implementation.ValueFormatMode; }
			set
			{
				this.Implementation.ValueFormatMode = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatMode should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatMode is not its default value.</returns>
		protected bool ShouldSerializeValueFormatMode()
		{
			// Auto is the default value format mode.
			return this.ValueFormatMode != DataLegendValueMode.Auto;
		}




		/// <summary>
        /// Resets the ValueFormatMode to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatMode()
		{
            this.ValueFormatMode = DataLegendValueMode.Auto;
		}
        #endregion // ValueFormatMode

        #region ValueFormatSpecifiers
        [JsonAPITreatAsCollection("FormatSpecifier")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatSpecifiers")]




        public object[] ValueFormatSpecifiers
		{
			get { return this.Implementation.ValueFormatSpecifiers; }
			set
			{
				this.Implementation.ValueFormatSpecifiers = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatSpecifiers should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatSpecifiers is not null.</returns>
		protected bool ShouldSerializeValueFormatSpecifiers()
		{
			return this.ValueFormatSpecifiers != null;
		}




		/// <summary>
        /// Resets the ValueFormatSpecifiers to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatSpecifiers()
		{
            this.ValueFormatSpecifiers = null;
		}
        #endregion // ValueFormatSpecifiers

        #region ValueFormatString
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatString")]




        public string ValueFormatString
		{
			get { return this.Implementation.ValueFormatString; }
			set
			{
				this.Implementation.ValueFormatString = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatString should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatString is not null.</returns>
		protected bool ShouldSerializeValueFormatString()
		{
			return this.ValueFormatString != null;
		}




		/// <summary>
        /// Resets the ValueFormatString to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatString()
		{
            this.ValueFormatString = null;
		}
        #endregion // ValueFormatString

        #region ValueFormatUseGrouping
        [LocalizedCategory("LC_Behavior")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueFormatUseGrouping")]




        public bool ValueFormatUseGrouping
		{
			get { return this.Implementation.ValueFormatUseGrouping; }
			set
			{
				this.Implementation.ValueFormatUseGrouping = value;
			}
		}



		/// <summary>
        /// Checks whether ValueFormatUseGrouping should be serialized.
		/// </summary>
		/// <returns>True if ValueFormatUseGrouping is not its default value.</returns>
		protected bool ShouldSerializeValueFormatUseGrouping()
		{
			// Grouping defaults to true, so only false is serialized.
			return !this.ValueFormatUseGrouping;
		}




		/// <summary>
        /// Resets the ValueFormatUseGrouping to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueFormatUseGrouping()
		{
            this.ValueFormatUseGrouping = true;
		}
        #endregion // ValueFormatUseGrouping

        #region ValueRowMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double ValueRowMarginBottom
		{
			// Value row margin sides share one lazily created margin object.
			get { return this.Implementation.ValueRowMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyValueRowMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether ValueRowMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if ValueRowMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeValueRowMarginBottom()
		{
			return this.ValueRowMarginBottom != 0;
		}




		/// <summary>
        /// Resets the ValueRowMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueRowMarginBottom()
		{
            this.ValueRowMarginBottom = 0;
        }
        #endregion // ValueRowMarginBottom

        #region ValueRowMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double ValueRowMarginLeft
		{
			get { return this.Implementation.ValueRowMargin?.Left ?? 0; }
			set { this.Implementation.LazyValueRowMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether ValueRowMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if ValueRowMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeValueRowMarginLeft()
		{
			return this.ValueRowMarginLeft != 0;
		}




		/// <summary>
        /// Resets the ValueRowMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueRowMarginLeft()
		{
            this.ValueRowMarginLeft = 0;
        }
        #endregion // ValueRowMarginLeft

        #region ValueRowMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double ValueRowMarginRight
		{
			get { return this.Implementation.ValueRowMargin?.Right ?? 0; }
			set { this.Implementation.LazyValueRowMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether ValueRowMarginRight should be serialized.
		/// </summary>
		/// <returns>True if ValueRowMarginRight is not its default value.</returns>
		protected bool ShouldSerializeValueRowMarginRight()
		{
			return this.ValueRowMarginRight != 0;
		}




		/// <summary>
        /// Resets the ValueRowMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueRowMarginRight()
		{
            this.ValueRowMarginRight = 0;
        }
        #endregion // ValueRowMarginRight

        #region ValueRowMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double ValueRowMarginTop
		{
			get { return this.Implementation.ValueRowMargin?.Top ?? 0; }
			set { this.Implementation.LazyValueRowMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether ValueRowMarginTop should be serialized.
		/// </summary>
		/// <returns>True if ValueRowMarginTop is not its default value.</returns>
		protected bool ShouldSerializeValueRowMarginTop()
		{
			return this.ValueRowMarginTop != 0;
		}




		/// <summary>
        /// Resets the ValueRowMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueRowMarginTop()
		{
            this.ValueRowMarginTop = 0;
        }
        #endregion // ValueRowMarginTop

        #region ValueRowVisible
        [LocalizedDescription("LD_UltraDataLegend_P_ValueRowVisible")]




        public bool ValueRowVisible
		{
			get { return this.Implementation.ValueRowVisible; }
			set
			{
				this.Implementation.ValueRowVisible = value;
			}
		}



		/// <summary>
        /// Checks whether ValueRowVisible should be serialized.
		/// </summary>
		/// <returns>True if ValueRowVisible is not its default value.</returns>
		protected bool ShouldSerializeValueRowVisible()
		{
			// ValueRowVisible defaults to true, so only false is serialized.
			return !this.ValueRowVisible;
		}




		/// <summary>
        /// Resets the ValueRowVisible to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueRowVisible()
		{
            this.ValueRowVisible = true;
		}
        #endregion // ValueRowVisible

        #region ValueTextColor
        [LocalizedDescription("LD_UltraDataLegend_P_ValueTextColor")]




        public Brush ValueTextColor
		{
			get { return this._valueTextColor; }
			set
			{
				if (this._valueTextColor != value)
				{
					this._valueTextColor = value;
					// Same conversion and reference-equality rule as HeaderTextColor.
					this.Implementation.ValueTextColor = Brush.ToBrush(value);
				}
			}
		}



		/// <summary>
        /// Checks whether ValueTextColor should be serialized.
		/// </summary>
		/// <returns>True if ValueTextColor is not null.</returns>
		protected bool ShouldSerializeValueTextColor()
		{
			return this.ValueTextColor != null;
		}




		/// <summary>
        /// Resets the ValueTextColor to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextColor()
		{
            this.ValueTextColor = null;
		}
        #endregion // ValueTextColor

        #region ValueTextFontFamily
        [Editor("System.Drawing.Design.FontNameEditor, System.Drawing.Design, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", typeof(System.Drawing.Design.UITypeEditor))]
		[TypeConverter(typeof(System.Drawing.FontConverter.FontNameConverter))]
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueTextFontFamily")]




        public string ValueTextFontFamily
		{
			// Value text style uses the same defaults as the other text styles.
			get { return this.Implementation.ValueTextStyle.GetFontFamily("Verdana"); }
			set { this.Implementation.ValueTextStyle = this.Implementation.ValueTextStyle.SetFontFamily( value, 13, FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether ValueTextFontFamily should be serialized.
		/// </summary>
		/// <returns>True if ValueTextFontFamily is not its default value.</returns>
		protected bool ShouldSerializeValueTextFontFamily()
		{
			return this.ValueTextFontFamily != "Verdana";
		}




		/// <summary>
        /// Resets the ValueTextFontFamily to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextFontFamily()
		{
            this.ValueTextFontFamily = "Verdana";
		}
        #endregion // ValueTextFontFamily

        #region ValueTextFontSize
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueTextFontSize")]




        public double ValueTextFontSize
		{
			get { return this.Implementation.ValueTextStyle.GetFontSize( 13 ); }
			set { this.Implementation.ValueTextStyle = this.Implementation.ValueTextStyle.SetFontSize( value, "Verdana", FontStyle.Regular); }
		}



		/// <summary>
        /// Checks whether ValueTextFontSize should be serialized.
		/// </summary>
		/// <returns>True if ValueTextFontSize is not its default value.</returns>
		protected bool ShouldSerializeValueTextFontSize()
		{
			return this.ValueTextFontSize != 13;
		}




		/// <summary>
        /// Resets the ValueTextFontSize to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextFontSize()
		{
            this.ValueTextFontSize = 13d;
		}
        #endregion // ValueTextFontSize

        #region ValueTextMarginBottom
        [LocalizedCategory("LC_Appearance")]




        public double ValueTextMarginBottom
		{
			// Value text margin sides share one lazily created margin object.
			get { return this.Implementation.ValueTextMargin?.Bottom ?? 0; }
			set { this.Implementation.LazyValueTextMargin.Bottom = value; }
		}



		/// <summary>
        /// Checks whether ValueTextMarginBottom should be serialized.
		/// </summary>
		/// <returns>True if ValueTextMarginBottom is not its default value.</returns>
		protected bool ShouldSerializeValueTextMarginBottom()
		{
			return this.ValueTextMarginBottom != 0;
		}




		/// <summary>
        /// Resets the ValueTextMarginBottom to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextMarginBottom()
		{
            this.ValueTextMarginBottom = 0;
        }
        #endregion // ValueTextMarginBottom

        #region ValueTextMarginLeft
        [LocalizedCategory("LC_Appearance")]




        public double ValueTextMarginLeft
		{
			get { return this.Implementation.ValueTextMargin?.Left ?? 0; }
			set { this.Implementation.LazyValueTextMargin.Left = value; }
		}



		/// <summary>
        /// Checks whether ValueTextMarginLeft should be serialized.
		/// </summary>
		/// <returns>True if ValueTextMarginLeft is not its default value.</returns>
		protected bool ShouldSerializeValueTextMarginLeft()
		{
			return this.ValueTextMarginLeft != 0;
		}




		/// <summary>
        /// Resets the ValueTextMarginLeft to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextMarginLeft()
		{
            this.ValueTextMarginLeft = 0;
        }
        #endregion // ValueTextMarginLeft

        #region ValueTextMarginRight
        [LocalizedCategory("LC_Appearance")]




        public double ValueTextMarginRight
		{
			get { return this.Implementation.ValueTextMargin?.Right ?? 0; }
			set { this.Implementation.LazyValueTextMargin.Right = value; }
		}



		/// <summary>
        /// Checks whether ValueTextMarginRight should be serialized.
		/// </summary>
		/// <returns>True if ValueTextMarginRight is not its default value.</returns>
		protected bool ShouldSerializeValueTextMarginRight()
		{
			return this.ValueTextMarginRight != 0;
		}




		/// <summary>
        /// Resets the ValueTextMarginRight to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextMarginRight()
		{
            this.ValueTextMarginRight = 0;
        }
        #endregion // ValueTextMarginRight

        #region ValueTextMarginTop
        [LocalizedCategory("LC_Appearance")]




        public double ValueTextMarginTop
		{
			get { return this.Implementation.ValueTextMargin?.Top ?? 0; }
			set { this.Implementation.LazyValueTextMargin.Top = value; }
		}



		/// <summary>
        /// Checks whether ValueTextMarginTop should be serialized.
		/// </summary>
		/// <returns>True if ValueTextMarginTop is not its default value.</returns>
		protected bool ShouldSerializeValueTextMarginTop()
		{
			return this.ValueTextMarginTop != 0;
		}




		/// <summary>
        /// Resets the ValueTextMarginTop to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextMarginTop()
		{
            this.ValueTextMarginTop = 0;
        }
        #endregion // ValueTextMarginTop

        #region ValueTextTextStyle
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueTextTextStyle")]




        public System.Drawing.FontStyle ValueTextTextStyle
		{
			get { return this.Implementation.ValueTextStyle.GetFontStyle( FontStyle.Regular); }
			set { this.Implementation.ValueTextStyle = this.Implementation.ValueTextStyle.SetFontStyle( value, "Verdana", 13d); }
		}



		/// <summary>
        /// Checks whether ValueTextTextStyle should be serialized.
		/// </summary>
		/// <returns>True if ValueTextTextStyle is not its default value.</returns>
		protected bool ShouldSerializeValueTextTextStyle()
		{
			return this.ValueTextTextStyle != FontStyle.Regular;
		}




		/// <summary>
        /// Resets the ValueTextTextStyle to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextTextStyle()
		{
            this.ValueTextTextStyle = FontStyle.Regular;
		}
        #endregion // ValueTextTextStyle

        #region ValueTextUseSeriesColors
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueTextUseSeriesColors")]




        public bool ValueTextUseSeriesColors
		{
			get { return this.Implementation.ValueTextUseSeriesColors; }
			set
			{
				this.Implementation.ValueTextUseSeriesColors = value;
			}
		}



		/// <summary>
        /// Checks whether ValueTextUseSeriesColors should be serialized.
		/// </summary>
		/// <returns>True if ValueTextUseSeriesColors is not its default value.</returns>
		protected bool ShouldSerializeValueTextUseSeriesColors()
		{
			// The default is false, so the value itself is the serialize test.
			return this.ValueTextUseSeriesColors;
		}




		/// <summary>
        /// Resets the ValueTextUseSeriesColors to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextUseSeriesColors()
		{
            this.ValueTextUseSeriesColors = false;
		}
        #endregion // ValueTextUseSeriesColors

        #region ValueTextWhenMissingData
        [LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_UltraDataLegend_P_ValueTextWhenMissingData")]




        public string ValueTextWhenMissingData
		{
			get { return this.Implementation.ValueTextWhenMissingData; }
			set
			{
				this.Implementation.ValueTextWhenMissingData = value;
			}
		}



		/// <summary>
        /// Checks whether ValueTextWhenMissingData should be serialized.
		/// </summary>
		/// <returns>True if ValueTextWhenMissingData is not its default value.</returns>
		protected bool ShouldSerializeValueTextWhenMissingData()
		{
			// "N/A" is the default text for missing data. Null or an empty string differs from it
			// and is serialized.
			return this.ValueTextWhenMissingData != "N/A";
		}




		/// <summary>
        /// Resets the ValueTextWhenMissingData to its default value.
        /// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetValueTextWhenMissingData()
		{
            this.ValueTextWhenMissingData = "N/A";
		}
        #endregion // ValueTextWhenMissingData

        #endregion // Methods

        #region Public Methods

		#region ExportSerializedVisualData
        /// <summary>
        /// The public methods below forward straight to the implementation, with no conversion of
        /// arguments or results.
        /// </summary>
        public String ExportSerializedVisualData()
        {
			return this.Implementation.ExportSerializedVisualData();
        }
		#endregion // ExportSerializedVisualData

		#region ExportVisualData
        public Infragistics.Portable.Charts.VisualData.DataLegendVisualData ExportVisualData()
        {
			return this.Implementation.ExportVisualData();
        }
		#endregion // ExportVisualData

		#region Flush
        public void Flush()
        {
			this.Implementation.Flush();
        }
		#endregion // Flush

		#region GetAbbreviatedNumber
        /// <summary>
        /// The min and max digit arguments are passed unchecked.
        /// </summary>
        public double GetAbbreviatedNumber(double number, DataAbbreviationMode mode, int minDigits, int maxDigits)
        {
			return this.Implementation.GetAbbreviatedNumber(number, mode, minDigits, maxDigits);
        }
		#endregion // GetAbbreviatedNumber

		#region GetAbbreviatedString
        public string GetAbbreviatedString(double number, DataAbbreviationMode mode, int minDigits, int maxDigits)
        {
			return this.Implementation.GetAbbreviatedString(number, mode, minDigits, maxDigits);
        }
		#endregion // GetAbbreviatedString

		#region GetAbbreviatedSymbol
        public string GetAbbreviatedSymbol(double number, DataAbbreviationMode mode, int minDigits, int maxDigits)
        {
			return this.Implementation.GetAbbreviatedSymbol(number, mode, minDigits, maxDigits);
        }
		#endregion // GetAbbreviatedSymbol

		#region NotifySizeChanged
		/// <summary>
		/// Forwards a size notification to the implementation. Its desired-size callback may then
		/// update _desiredSize.
		/// </summary>
		public void NotifySizeChanged()
        {
			this.Implementation.NotifySizeChanged();
        }
		#endregion // NotifySizeChanged

		#endregion // Public Methods

		#region Private Methods

		#region OnCreateImplementation
		/// <summary>
		/// Called once, from the constructor. It links the implementation's size reports to
		/// WinForms layout and gives the implementation a GDI+ drawing surface.
		/// </summary>
		private void OnCreateImplementation()
		{
            // This replaces any earlier callback, because the assignment uses = rather than +=.
            this.Implementation.View.OnDesiredSizeChanged =
                delegate(double width, double height)
                {
                    // The casts truncate toward zero, so a reported 120.7 by 45.9 becomes 120 by
                    // 45.
                    this._desiredSize = new Size((int)width, (int)height);
                    // The flag is set before PerformLayout so that the layout pass reads the new
                    // size through GetPreferredSize.
                    this._hasDesiredSize = true;
                    // Requests a layout so that AutoSize can apply the new preferred size right
                    // away.
                    this.PerformLayout();
                };

             // The background is set before the proxy exists, which is then created on a control
             // that already has its white background.
             this.BackColor = System.Drawing.Color.White;

			// set up GDI+ graphics context
			this.Proxy = new GDIComponentProxy(this);

			// The proxy gets the current client size before the implementation receives it as its
			// container.
			this.Proxy.OnResize(this.Width, this.Height);

			// This runs last, once the proxy exists and has been sized.
			this.Implementation.ProvideContainer(this.Proxy);
		}
		#endregion // OnCreateImplementation

		#region Reset
        /// <summary>
		/// Resets all of the control's properties to their default values
		/// </summary>
        public virtual void Reset()
		{
			#region Call ResetXXX methods

            // Margin resets write 0 through the lazy margins, so after Reset each margin object
            // exists and holds zeros.
            this.ResetBadgeMarginBottom();

            this.ResetBadgeMarginLeft();

            this.ResetBadgeMarginRight();

            this.ResetBadgeMarginTop();

            this.ResetBadgeShape();

            this.ResetExcludedColumns();

            this.ResetExcludedSeries();

            this.ResetHeaderFormatCulture();

            this.ResetHeaderFormatDate();

            this.ResetHeaderFormatSpecifiers();

            this.ResetHeaderFormatString();

            this.ResetHeaderFormatTime();

            this.ResetHeaderRowMarginBottom();

            this.ResetHeaderRowMarginLeft();

            this.ResetHeaderRowMarginRight();

            this.ResetHeaderRowMarginTop();

            this.ResetHeaderRowVisible();

            this.ResetHeaderText();

            this.ResetHeaderTextColor();

            // Each font reset rebuilds the text style with the "Verdana", 13 and Regular defaults.
            this.ResetHeaderTextFontFamily();

            this.ResetHeaderTextFontSize();

            this.ResetHeaderTextMarginBottom();

            this.ResetHeaderTextMarginLeft();

            this.ResetHeaderTextMarginRight();

            this.ResetHeaderTextMarginTop();

            this.ResetHeaderTextTextStyle();

            this.ResetIncludedColumns();

            this.ResetIncludedSeries();

            this.ResetLabelDisplayMode();

            this.ResetLabelTextColor();

            this.ResetLabelTextFontFamily();

            this.ResetLabelTextFontSize();

            this.ResetLabelTextMarginBottom();

            this.ResetLabelTextMarginLeft();

            this.ResetLabelTextMarginRight();

            this.ResetLabelTextMarginTop();

            this.ResetLabelTextTextStyle();

            this.ResetShouldUpdateWhenSeriesDataChanges();

            this.ResetSummaryLabelText();

            this.ResetSummaryLabelTextColor();

            this.ResetSummaryLabelTextFontFamily();

            this.ResetSummaryLabelTextFontSize();

            this.ResetSummaryLabelTextTextStyle();

            this.ResetSummaryRowMarginBottom();

            this.ResetSummaryRowMarginLeft();

            this.ResetSummaryRowMarginRight();

            this.ResetSummaryRowMarginTop();

            this.ResetSummaryTitleText();

            this.ResetSummaryTitleTextColor();

            this.ResetSummaryTitleTextFontFamily();

            this.ResetSummaryTitleTextFontSize();

            this.ResetSummaryTitleTextMarginBottom();

            this.ResetSummaryTitleTextMarginLeft();

            this.ResetSummaryTitleTextMarginRight();

            this.ResetSummaryTitleTextMarginTop();

            this.ResetSummaryTitleTextTextStyle();

            this.ResetSummaryType();

            this.ResetSummaryUnitsText();

            this.ResetSummaryUnitsTextColor();

            this.ResetSummaryUnitsTextFontFamily();

            this.ResetSummaryUnitsTextFontSize();

            this.ResetSummaryUnitsTextTextStyle();

            this.ResetSummaryValueTextColor();

            this.ResetSummaryValueTextFontFamily();

            this.ResetSummaryValueTextFontSize();

            this.ResetSummaryValueTextTextStyle();

            this.ResetTargetCursorPositionX();

            this.ResetTargetCursorPositionY();

            this.ResetTitleTextColor();

            this.ResetTitleTextFontFamily();

            this.ResetTitleTextFontSize();

            this.ResetTitleTextMarginBottom();

            this.ResetTitleTextMarginLeft();

            this.ResetTitleTextMarginRight();

            this.ResetTitleTextMarginTop();

            this.ResetTitleTextTextStyle();

            this.ResetUnitsDisplayMode();

            this.ResetUnitsText();

            this.ResetUnitsTextColor();

            this.ResetUnitsTextFontFamily();

            this.ResetUnitsTextFontSize();

            this.ResetUnitsTextMarginBottom();

            this.ResetUnitsTextMarginLeft();

            this.ResetUnitsTextMarginRight();

            this.ResetUnitsTextMarginTop();

            this.ResetUnitsTextTextStyle();

            this.ResetValueFormatAbbreviation();

            this.ResetValueFormatCulture();

            this.ResetValueFormatMaxFractions();

            this.ResetValueFormatMinFractions();

            this.ResetValueFormatMode();

            this.ResetValueFormatSpecifiers();

            this.ResetValueFormatString();

            this.ResetValueFormatUseGrouping();

            this.ResetValueRowMarginBottom();

            this.ResetValueRowMarginLeft();

            this.ResetValueRowMarginRight();

            this.ResetValueRowMarginTop();

            this.ResetValueRowVisible();

            this.ResetValueTextColor();

            this.ResetValueTextFontFamily();

            this.ResetValueTextFontSize();

            this.ResetValueTextMarginBottom();

            this.ResetValueTextMarginLeft();

            this.ResetValueTextMarginRight();

            this.ResetValueTextMarginTop();

            this.ResetValueTextTextStyle();

            this.ResetValueTextUseSeriesColors();

            this.ResetValueTextWhenMissingData();
			
			// Target is reset last, after all formatting and styling is back at its defaults.
			this.ResetInternal();

			#endregion // Call ResetXXX methods
        }

		/// <summary>
		/// Resets the state that is not part of the generated property list above.
		/// </summary>
		private void ResetInternal()
		{

            this.ResetTarget();
		}
		#endregion // Reset

		#endregion // Private Methods

		#region Events

		#region CalculateColumnSummary
		/// <summary>
		/// Bridges the implementation's event to the public one. The internal arguments are
		/// converted to their external type before subscribers see them.
		/// </summary>
		private void OnCalculateColumnSummary( Object sender, Infragistics.Controls.Charts.DataLegendSummaryEventArgs args )
		{
			// The cast assumes ToExternalObject returns the external DataLegendSummaryEventArgs
			// for these arguments.
			this.OnCalculateColumnSummary( (DataLegendSummaryEventArgs)WidgetUtilities.ToExternalObject(args));
		}
		
		/// <summary>
		/// Raises the CalculateColumnSummary event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnCalculateColumnSummary( DataLegendSummaryEventArgs e )
		{
            // Copying the field to a local first means a handler removed on another thread cannot
            // cause a null call between the check and the invoke.
            DataLegendSummaryHandler eh = this._calculateColumnSummary;
			if ( eh != null )
				eh( this, e );
		}

		[LocalizedDescription("LD_UltraDataLegend_E_CalculateColumnSummary")]
        public event DataLegendSummaryHandler CalculateColumnSummary
		{
			// The bridge to the implementation is attached only when the first subscriber arrives,
			// so the implementation raises nothing while nobody listens.
			add
			{
				DataLegendSummaryHandler currentHandler = this._calculateColumnSummary;
				
				// Adding null leaves the field null, so the check below does not attach the
				// bridge.
				this._calculateColumnSummary += value;

				// Both conditions are needed. The bridge is attached only on the null to non-null
				// transition, which prevents a duplicate hook for a second subscriber.
				if (this._calculateColumnSummary !=null && currentHandler == null)
				{
					// The implementation's handler type is separate from the public one of the
					// same name, so a new delegate that wraps the private bridge is created here.
					this.Implementation.CalculateColumnSummary += new Infragistics.Controls.Charts.DataLegendSummaryHandler(this.OnCalculateColumnSummary);
				}
			}
			remove
			{
				DataLegendSummaryHandler currentHandler = this._calculateColumnSummary;

				// Removing a handler that was never added leaves the field unchanged, and no
				// unhook happens.
				this._calculateColumnSummary -= value;

				// The bridge is detached only when the last subscriber leaves.
				if ( this._calculateColumnSummary ==null && currentHandler != null)
				{
					// Removal relies on delegate equality: a new delegate with the same target and
					// method matches the one attached earlier.
					this.Implementation.CalculateColumnSummary -= new Infragistics.Controls.Charts.DataLegendSummaryHandler(this.OnCalculateColumnSummary);
				}
			}
		}
		#endregion // CalculateColumnSummary

		#region OnPropertyChanged
		/// <summary>
		/// Called when the PropertyChanged event is fired. Raises the event if someone is listening.
		/// </summary>
		/// <param name="propertyName">The name of the property that was changed.</param>
		protected virtual void OnPropertyChanged(string propertyName)
		{
			// Copied to a local for the same reason as in OnCalculateColumnSummary.
			System.ComponentModel.PropertyChangedEventHandler eh = this._propertyChanged;
			if ( eh != null )
				eh( this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
		}
		#endregion // OnPropertyChanged

		#region PropertyChanged
		[LocalizedDescription("LD_UltraDataLegend_E_PropertyChanged")]
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
		{
			// Unlike the other events, PropertyChanged is never forwarded to the implementation.
			// It fires only when OnPropertyChanged is called.
			add
			{
				this._propertyChanged += value;
			}
			remove
			{
				this._propertyChanged -= value;
			}
		}
		#endregion // PropertyChanged

		#region StyleHeaderRow
		/// <summary>
		/// Bridges the implementation's header row event, converting the row arguments to their
		/// external type.
		/// </summary>
		private void OnStyleHeaderRow( Object sender, Infragistics.Controls.Charts.DataLegendStylingRowEventArgs row )
		{
			this.OnStyleHeaderRow( (DataLegendStylingRowEventArgs)WidgetUtilities.ToExternalObject(row));
		}
		
		/// <summary>
		/// Raises the StyleHeaderRow event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnStyleHeaderRow( DataLegendStylingRowEventArgs e )
		{
            // Copied to a local before the null check, as in the other raise methods.
            DataLegendStyleRowHandler eh = this._styleHeaderRow;
			if ( eh != null )
				eh( this, e );
		}

		[LocalizedDescription("LD_UltraDataLegend_E_StyleHeaderRow")]
        public event DataLegendStyleRowHandler StyleHeaderRow
		{
			// The same first-subscriber attach and last-subscriber detach rule as
			// CalculateColumnSummary.
			add
			{
				DataLegendStyleRowHandler currentHandler = this._styleHeaderRow;
				
				this._styleHeaderRow += value;

				if (this._styleHeaderRow !=null && currentHandler == null)
				{
					this.Implementation.StyleHeaderRow += new Infragistics.Controls.Charts.DataLegendStyleRowHandler(this.OnStyleHeaderRow);
				}
			}
			remove
			{
				DataLegendStyleRowHandler currentHandler = this._styleHeaderRow;

				this._styleHeaderRow -= value;

				if ( this._styleHeaderRow ==null && currentHandler != null)
				{
					this.Implementation.StyleHeaderRow -= new Infragistics.Controls.Charts.DataLegendStyleRowHandler(this.OnStyleHeaderRow);
				}
			}
		}
		#endregion // StyleHeaderRow

		#region StyleSeriesColumn
		/// <summary>
		/// Bridges the implementation's series column event, converting the column arguments to
		/// their external type.
		/// </summary>
		private void OnStyleSeriesColumn( Object sender, Infragistics.Controls.Charts.DataLegendStylingColumnEventArgs col )
		{
			this.OnStyleSeriesColumn( (DataLegendStylingColumnEventArgs)WidgetUtilities.ToExternalObject(col));
		}
		
		/// <summary>
		/// Raises the StyleSeriesColumn event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnStyleSeriesColumn( DataLegendStylingColumnEventArgs e )
		{
            DataLegendStyleColumnHandler eh = this._styleSeriesColumn;
			if ( eh != null )
				eh( this, e );
		}

		[LocalizedDescription("LD_UltraDataLegend_E_StyleSeriesColumn")]
        public event DataLegendStyleColumnHandler StyleSeriesColumn
		{
			// The same first-subscriber attach and last-subscriber detach rule as
			// CalculateColumnSummary.
			add
			{
				DataLegendStyleColumnHandler currentHandler = this._styleSeriesColumn;
				
				this._styleSeriesColumn += value;

				if (this._styleSeriesColumn !=null && currentHandler == null)
				{
					this.Implementation.StyleSeriesColumn += new Infragistics.Controls.Charts.DataLegendStyleColumnHandler(this.OnStyleSeriesColumn);
				}
			}
			remove
			{
				DataLegendStyleColumnHandler currentHandler = this._styleSeriesColumn;

				this._styleSeriesColumn -= value;

				if ( this._styleSeriesColumn ==null && currentHandler != null)
				{
					this.Implementation.StyleSeriesColumn -= new Infragistics.Controls.Charts.DataLegendStyleColumnHandler(this.OnStyleSeriesColumn);
				}
			}
		}
		#endregion // StyleSeriesColumn

		#region StyleSeriesRow
		/// <summary>
		/// Bridges the implementation's series row event, converting the row arguments to their
		/// external type.
		/// </summary>
		private void OnStyleSeriesRow( Object sender, Infragistics.Controls.Charts.DataLegendStylingRowEventArgs row )
		{
			this.OnStyleSeriesRow( (DataLegendStylingRowEventArgs)WidgetUtilities.ToExternalObject(row));
		}
		
		/// <summary>
		/// Raises the StyleSeriesRow event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnStyleSeriesRow( DataLegendStylingRowEventArgs e )
		{
            DataLegendStyleRowHandler eh = this._styleSeriesRow;
			if ( eh != null )
				eh( this, e );
		}

		[LocalizedDescription("LD_UltraDataLegend_E_StyleSeriesRow")]
        public event DataLegendStyleRowHandler StyleSeriesRow
		{
			// The same first-subscriber attach and last-subscriber detach rule as
			// CalculateColumnSummary.
			add
			{
				DataLegendStyleRowHandler currentHandler = this._styleSeriesRow;
				
				this._styleSeriesRow += value;

				if (this._styleSeriesRow !=null && currentHandler == null)
				{
					this.Implementation.StyleSeriesRow += new Infragistics.Controls.Charts.DataLegendStyleRowHandler(this.OnStyleSeriesRow);
				}
			}
			remove
			{
				DataLegendStyleRowHandler currentHandler = this._styleSeriesRow;

				this._styleSeriesRow -= value;

				if ( this._styleSeriesRow ==null && currentHandler != null)
				{
					this.Implementation.StyleSeriesRow -= new Infragistics.Controls.Charts.DataLegendStyleRowHandler(this.OnStyleSeriesRow);
				}
			}
		}
		#endregion // StyleSeriesRow

		#region StyleSummaryColumn
		/// <summary>
		/// Bridges the implementation's summary column event, converting the column arguments to
		/// their external type.
		/// </summary>
		private void OnStyleSummaryColumn( Object sender, Infragistics.Controls.Charts.DataLegendStylingColumnEventArgs col )
		{
			this.OnStyleSummaryColumn( (DataLegendStylingColumnEventArgs)WidgetUtilities.ToExternalObject(col));
		}
		
		/// <summary>
		/// Raises the StyleSummaryColumn event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnStyleSummaryColumn( DataLegendStylingColumnEventArgs e )
		{
            DataLegendStyleColumnHandler eh = this._styleSummaryColumn;
			if ( eh != null )
				eh( this, e );
		}

		[LocalizedDescription("LD_UltraDataLegend_E_StyleSummaryColumn")]
        public event DataLegendStyleColumnHandler StyleSummaryColumn
		{
			// The same first-subscriber attach and last-subscriber detach rule as
			// CalculateColumnSummary.
			add
			{
				DataLegendStyleColumnHandler currentHandler = this._styleSummaryColumn;
				
				this._styleSummaryColumn += value;

				if (this._styleSummaryColumn !=null && currentHandler == null)
				{
					this.Implementation.StyleSummaryColumn += new Infragistics.Controls.Charts.DataLegendStyleColumnHandler(this.OnStyleSummaryColumn);
				}
			}
			remove
			{
				DataLegendStyleColumnHandler currentHandler = this._styleSummaryColumn;

				this._styleSummaryColumn -= value;

				if ( this._styleSummaryColumn ==null && currentHandler != null)
				{
					this.Implementation.StyleSummaryColumn -= new Infragistics.Controls.Charts.DataLegendStyleColumnHandler(this.OnStyleSummaryColumn);
				}
			}
		}
		#endregion // StyleSummaryColumn

		#region StyleSummaryRow
		/// <summary>
		/// Bridges the implementation's summary row event, converting the row arguments to their
		/// external type.
		/// </summary>
		private void OnStyleSummaryRow( Object sender, Infragistics.Controls.Charts.DataLegendStylingRowEventArgs row )
		{
			this.OnStyleSummaryRow( (DataLegendStylingRowEventArgs)WidgetUtilities.ToExternalObject(row));
		}
		
		/// <summary>
		/// Raises the StyleSummaryRow event.
		/// </summary>
		/// <param name="e">The event arguments</param>
		protected virtual void OnStyleSummaryRow( DataLegendStylingRowEventArgs e )
		{
            DataLegendStyleRowHandler eh = this._styleSummaryRow;
			if ( eh != null )
				eh( this, e );
		}

		[LocalizedDescription("LD_UltraDataLegend_E_StyleSummaryRow")]
        public event DataLegendStyleRowHandler StyleSummaryRow
		{
			// The same first-subscriber attach and last-subscriber detach rule as
			// CalculateColumnSummary.
			add
			{
				DataLegendStyleRowHandler currentHandler = this._styleSummaryRow;
				
				this._styleSummaryRow += value;

				if (this._styleSummaryRow !=null && currentHandler == null)
				{
					this.Implementation.StyleSummaryRow += new Infragistics.Controls.Charts.DataLegendStyleRowHandler(this.OnStyleSummaryRow);
				}
			}
			remove
			{
				DataLegendStyleRowHandler currentHandler = this._styleSummaryRow;

				this._styleSummaryRow -= value;

				if ( this._styleSummaryRow ==null && currentHandler != null)
				{
					this.Implementation.StyleSummaryRow -= new Infragistics.Controls.Charts.DataLegendStyleRowHandler(this.OnStyleSummaryRow);
				}
			}
		}
		#endregion // StyleSummaryRow

		#endregion // Events

		#region Properties

		#region About
		/// <summary>
		/// A design-time-only entry that is hidden from code and never serialized. It exists so the
		/// designer grid can open the about dialog editor. It always returns null.
		/// </summary>
		[DesignOnly(true),
        LocalizedDescription("LD_UltraDataLegend_P_About"),
        LocalizedCategory("LC_Design"),
        EditorBrowsable(EditorBrowsableState.Never),
        DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden),
        ParenthesizePropertyName(true),
		Editor(typeof(AboutDialogEditor), typeof(UITypeEditor))]
		public object About { get { return null; } }
		#endregion //About

		#region License

		/// <summary>
		/// Returns license object for this component.
		/// </summary>
		UltraLicense IUltraLicensedComponent.License
		{
			// Null when the license file was missing or validation returned something other than
			// an UltraLicense.
			get
			{
				return license;
			}
		}
		#endregion //License

		#endregion // Properties
	}
	#endregion
}
