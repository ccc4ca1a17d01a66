/*
 * Prints an UltraGanttView by holding print options (grid and timeline auto-sizing, a start and
 * end time, draw and creation filters, legend settings and a per-page column count), and most of
 * their setters call NotifyPropChange only on a real change. Printing runs through a lazily
 * created PrintManager. OnBeginPrint requires a GanttView, sets the in-progress flag that blocks
 * changes to GanttView and Reset, and asks the manager to begin; the page events then forward to
 * it. OnGanttViewControlCreated prepares a new control: it copies the source control's changed
 * settings, auto-sizes columns and rows, raises InitializeGanttView and applies print-only display
 * settings. OnEndPrint and OnPrintEnded dispose the manager and clear the flag, and header and
 * footer text gets its page-number tokens filled from the manager.
 */
using Infragistics.Shared;
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.Reflection;
using System.Runtime.Serialization;
using System.Text;
using System.Windows.Forms;
using Infragistics.Win.UltraWinGrid;
using Infragistics.Win.UltraWinGanttView.Printing;
using Infragistics.Win.UltraWinGanttView;
using Infragistics.Shared.Serialization;
using Infragistics.Win.UltraWinSchedule;
using Infragistics.Win.Printing;
using Infragistics.Win.UltraWinGanttView.Grid;
using Infragistics.Win.UltraWinGanttView.Internal;
using ErrorEventArgs = Infragistics.Win.UltraWinGanttView.Printing.ErrorEventArgs;
using ErrorEventHandler = Infragistics.Win.UltraWinGanttView.Printing.ErrorEventHandler;

namespace Infragistics.Win.UltraWinGanttView
{
	/// <summary>
	/// A UltraPrintDocument derived class that exposes properties and methods needed to print a <see cref="UltraGanttView"/>
	/// </summary>
	[ToolboxBitmap( typeof( UltraGanttView ), "ToolboxBitmaps.CLR2.UltraGanttViewPrintDocument.png" )]
	[LicenseProvider( typeof( UltraLicenseProvider ) )]
	[UltraLicense( "UltraGanttViewPrintDocument" )]
	[Designer( "Infragistics.Win.UltraWinGanttView.UltraGanttViewPrintDocumentDesigner, Infragistics4.Win.v23.2.Design, Version=23.2.20232.131, Culture=neutral, PublicKeyToken=7dd5c3163f2cd0cb" )]
	[LocalizedDescription("LD_UltraGanttViewPrintDocument")]
	public class UltraGanttViewPrintDocument
		: UltraPrintDocument, IUltraLicensedComponent, IUltraSchedulePrintDocument
	{
		#region Constructors
		/// <summary>
		/// Initializes a new instance of the <see cref="UltraGanttViewPrintDocument"/> class.
		/// </summary>
		public UltraGanttViewPrintDocument()
			: this( null )
		{
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="UltraGanttViewPrintDocument"/> class with a specific container.
		/// </summary>
		/// <param name="container">The container that contains the print document</param>
		public UltraGanttViewPrintDocument( IContainer container )
			: base( container )
		{
			// Only a FileNotFoundException from validation is swallowed, so construction then goes
			// on with license left null; any other exception, including a LicenseException for a
			// failed validation, leaves the constructor.
			try
			{
				// The "as" cast yields null when the returned license is not an UltraLicense, the
				// same state as the swallowed exception; Dispose and
				// IUltraLicensedComponent.License both accept a null license.
				this.license = LicenseManager.Validate( typeof( UltraGanttViewPrintDocument ), this ) as UltraLicense;
			}
			catch ( System.IO.FileNotFoundException )
			{
			}

			// Initialize PrinterSettings.Landscape to true since a GanttView will most likely scroll horizontally
			// rather than vertically
			this.DefaultPageSettings.Landscape = true;
		}
		#endregion //Constructors

		#region Public Properties

		#region AutoSizeGrid
		/// <summary>
		/// Indicates whether to automatically resize grid columns and rows based on their contents before they are rendered when printing.
		/// </summary>
		/// <seealso cref="AutoSizeTimelineColumns"/>
		/// <seealso cref="AutoSizeGrid"/>
		[DefaultValue(AutoSizeGrid.SizeColumnsAndRowsToContent)]
		[LocalizedCategory("LC_Behaviour")]
		[LocalizedDescription("LD_UltraGanttViewPrintDocument_P_AutoSizeGrid")]
		public AutoSizeGrid AutoSizeGrid
		{
			get { return this.autoSizeGrid; }
			set
			{
				// An equal value returns at once, so neither validation nor NotifyPropChange runs
				// and listeners hear only real changes.
				if (this.autoSizeGrid == value)
					return;

				// Validation runs before the field is written, so a value it rejects never
				// replaces the current setting.
				GanttViewUtilities.ValidateEnum("AutoSizeGrid", typeof(AutoSizeGrid), value);

				this.autoSizeGrid = value;

				this.NotifyPropChange( GanttViewPropertyIds.AutoSizeGrid );
			}
		}
		
		/// <summary>
		/// The initial value matches the DefaultValue attribute above; if the two differed, the
		/// designer would treat the untouched default as a changed value and serialize it.
		/// </summary>
		private AutoSizeGrid autoSizeGrid = AutoSizeGrid.SizeColumnsAndRowsToContent;
		#endregion //AutoSizeGrid

		#region AutoSizeTimelineColumns
		/// <summary>
		/// Indicates whether to automatically resize timeline columns based on their contents before they are rendered when printing.
		/// </summary>
		/// <seealso cref="AutoSizeTimelineColumns"/>
		/// <seealso cref="AutoSizeGrid"/>
		[DefaultValue(AutoSizeTimelineColumns.Optimized)]
		[LocalizedCategory("LC_Behaviour")]
		[LocalizedDescription("LD_UltraGanttViewPrintDocument_P_AutoSizeTimelineColumns")]
		public AutoSizeTimelineColumns AutoSizeTimelineColumns
		{
			get { return this.autoSizeTimelineColumns; }
			set
			{
				// Same pattern as AutoSizeGrid: an equal value is ignored, the enum is validated
				// before it is stored, and only then is the change announced.
				if (this.autoSizeTimelineColumns == value)
					return;

				GanttViewUtilities.ValidateEnum("AutoSizeTimelineColumns", typeof(AutoSizeTimelineColumns), value);

				this.autoSizeTimelineColumns = value;

				this.NotifyPropChange( GanttViewPropertyIds.AutoSizeTimelineColumns );
			}
		}
		
		/// <summary>
		/// With Optimized, OnGanttViewControlCreated first sets the placeholder's timeline
		/// ColumnWidth to its resolved minimum resize width and later auto-resizes the timeline
		/// columns against visible cells.
		/// </summary>
		private AutoSizeTimelineColumns autoSizeTimelineColumns = AutoSizeTimelineColumns.Optimized;
		#endregion //AutoSizeTimelineColumns

		#region CreationFilter

		/// <summary>
		/// Returns or sets an object implementing the <see cref="IUIElementCreationFilter"/> interface which will be used during
		/// element creation and scrolling. 
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[DefaultValue( null )]
		public IUIElementCreationFilter CreationFilter
		{
			get { return this.creationFilter; }
			set
			{
				// The comparison is by reference, so assigning the same filter object again does
				// nothing. The stored filter is handed to the placeholder control in
				// OnGanttViewControlCreated.
				if ( value == this.creationFilter )
					return;

				this.creationFilter = value;

				this.NotifyPropChange( GanttViewPropertyIds.CreationFilter );
			}
		}
		#endregion //CreationFilter

		#region DrawFilter

		/// <summary>
		/// Returns or sets an object implementing the <see cref="IUIElementDrawFilter"/> interface which will be used to customize
		/// drawing of user interface elements.
		/// </summary>
		[Browsable( false )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Hidden )]
		[DefaultValue( null )]
		public IUIElementDrawFilter DrawFilter
		{
			get
			{
				return this.drawFilter;
			}
			set
			{
				// As with CreationFilter, only a different object is stored and announced;
				// OnGanttViewControlCreated passes it on to the placeholder control.
				if ( value == this.drawFilter )
					return;

				this.drawFilter = value;

				this.NotifyPropChange( GanttViewPropertyIds.DrawFilter );
			}
		}
		#endregion //DrawFilter

		#region EndDateTime
		/// <summary>
		/// Determines the end DateTime where the UltraGanttViewPrintDocument will stop printing on.
		/// </summary>        
		[LocalizedDescription("LD_UltraGanttViewPrintDocument_P_EndDateTime")]
		[LocalizedCategory("LC_Appearance")]
		[DefaultValue(typeof(DateTime), "")]
		[RefreshProperties(RefreshProperties.Repaint)]
		public DateTime EndDateTime
		{
			// The getter clamps and the setter does not. Example: with startDateTime at hour 10
			// and endDateTime at hour 8, EndDateTime reads hour 10 and StartDateTime reads hour 8,
			// so an inverted pair reads back in order while both raw fields stay as they were set.
			get
			{
				// if the EndDateTime is less than the StartDateTime, then return the start date time
				if (endDateTime < startDateTime)
				{
					return startDateTime;
				}
				else
				{
					return endDateTime;
				}
			}
			set
			{
				// The equality check compares against the raw field, not the clamped getter.
				// Setting the value the getter already shows can therefore still change the field
				// and raise a notification.
				if (value == endDateTime)
					return;

				this.endDateTime = value;

				this.NotifyPropChange(GanttViewPropertyIds.EndDateTime);
			}
		}
        #endregion //EndDateTime

		#region ExpandAllTasks
		/// <summary>
		/// Returns or sets a value indicating whether all tasks in the view will be expanded before printing.
		/// Default value is <b>False</b>.
		/// </summary>
		[DefaultValue(false)]
		[LocalizedCategory("LC_Behaviour")]
		[LocalizedDescription("LD_UltraGanttViewPrintDocument_P_ExpandAllTasks")]
		public bool ExpandAllTasks
		{
			get { return this.expandAllTasks; }
			set
			{
				// Setting the current value again returns before NotifyPropChange, so it causes no
				// notification.
				if (this.expandAllTasks == value)
					return;

				this.expandAllTasks = value;

				this.NotifyPropChange(GanttViewPropertyIds.ExpandAllTasks);
			}
		}
		private bool expandAllTasks = false;
		#endregion //ExpandAllTasks

		#region LegendSettings

		/// <summary>
		/// Returns an object that contains the settings for the legend.
		/// </summary>
		[LocalizedDescription( "LD_UltraGanttViewPrintDocument_P_LegendSettings" )]
		[LocalizedCategory( "LC_Behavior" )]
		[TypeConverter( typeof( ExpandableObjectConverter ) )]
		[DesignerSerializationVisibility( DesignerSerializationVisibility.Content )]
		public LegendSettings LegendSettings
		{
			get
			{
				// The settings object is created on first read and subscribed to
				// SubObjectPropChangeHandler once, so changes made inside it reach this document's
				// change notification.
				if ( this.legendSettings == null )
				{
					this.legendSettings = new LegendSettings( this, null );
					this.legendSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}

				return this.legendSettings;
			}
		}

		/// <summary>
		/// Method used by serialization to determine if the legendSettings property needs to be serialized.
		/// </summary>
		/// <returns></returns>
		protected internal bool ShouldSerializeLegendSettings()
		{
			// This reads the field and not the property, so asking whether to serialize never
			// creates a LegendSettings object; it is true only when one exists and reports
			// non-default content.
			return this.legendSettings != null && this.legendSettings.ShouldSerialize();
		}

		/// <summary>
		/// Used to reset the legendSettings property to its default state. 
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetLegendSettings()
		{
			// When no settings object exists, nothing happens. An existing one is reset in place
			// and keeps its subscription to SubObjectPropChangeHandler.
			if (this.legendSettings != null)
				this.legendSettings.Reset();
		}

		/// <summary>
		/// The two Resolve methods for legend appearances use this to skip the LegendSettings
		/// getter, which would otherwise create an empty settings object just to read it.
		/// </summary>
		internal bool HasLegendSettings
		{
			get { return this.ShouldSerializeLegendSettings(); }
		}

		#endregion //LegendSettings

		#region PrintXColumnsOnEveryPage
		/// <summary>
		/// Returns or sets a value indicating how many columns of the grid will be printed on each vertical page of output.
		/// </summary>
		/// <remarks>
		/// <p class="body">
		/// By default, when the grid is printed, all columns will show in the output whether they all fit on every page or not. To indicate that only X columns from the grid should appear on each page, set the <b>PrintXColumnsOnEveryPage</b> property to a non-zero value.
		/// </p>
		/// <p class="body">
		/// If <b>PrintXColumnsOnEveryPage</b> is non-zero, and it is more than the total number of columns, then all columns will be on each page. Otherwise, the columns will be distributed equally between the pages. For example, if there are X columns and <b>PrintXColumnsOnEveryPage</b> is <i>X/3</i> then all columns will be distributed between 4 horizontal pages as follows:
		/// </p>
		/// <p class="body">
		/// <i>Page 1: Rows Header + Columns 1 - X/3</i><br/>
		/// <i>Page 2: Rows Header + Columns X/3 + 1 - 2X/3</i><br/>
		/// <i>Page 3: Rows Header + Columns 2X/3 + 1 - All Remaining Columns</i><br/>
		/// <i>Page 4: Rows Header + All Remaining Columns</i><br/>
		/// </p>
		/// </remarks>
		[LocalizedDescription("LD_UltraGanttViewPrintDocument_P_PrintXColumnsOnEveryPage")]
		[LocalizedCategory("LC_Appearance")]
		[DefaultValue(0)]
		public int PrintXColumnsOnEveryPage
		{
			get
			{
				return this.printXColumnsOnEveryPage;
			}
			set
			{
				// The equality check comes first, so setting the current value never throws.
				// Because the field can never hold a negative number, this check cannot skip the
				// validation below for a bad value.
				if (value == this.printXColumnsOnEveryPage)
					return;

				// Zero is allowed and is the default, meaning no per-page column limit; any
				// negative value is rejected before the field changes.
				if (value < 0)
					throw new ArgumentException("PrintXColumnsOnEveryPage must be greater than or equal to zero.");

				this.printXColumnsOnEveryPage = value;

				this.NotifyPropChange(GanttViewPropertyIds.PrintXColumnsOnEveryPage);
			}
		}
		private int printXColumnsOnEveryPage = 0;
		#endregion //PrintXColumnsOnEveryPage

		#region StartDateTime
		/// <summary>
		/// Determines the start DateTime where the UltraGanttViewPrintDocument begins printing.
		/// </summary>        
		[LocalizedDescription("LD_UltraGanttViewPrintDocument_P_StartDateTime")]
		[LocalizedCategory("LC_Appearance")]
		[DefaultValue(typeof(DateTime), "")]
		[RefreshProperties(RefreshProperties.Repaint)]
		public DateTime StartDateTime
		{
			// Mirror of EndDateTime: when the raw start is later than the raw end, the end is
			// returned, so StartDateTime never reads later than EndDateTime.
			get
			{
				//if the StartDateTime is later than the EndDateTime, 
				//return the EndDateTime
				if (startDateTime > endDateTime)
				{
					return endDateTime;
				}
				else
				{
					return startDateTime;
				}
			}
			set
			{
				// As in EndDateTime, the check uses the raw field, so a value equal to the clamped
				// reading can still be stored and announced.
				if (value == this.startDateTime)
					return;

				this.startDateTime = value;

				this.NotifyPropChange(GanttViewPropertyIds.StartDateTime);
			}
		}
        #endregion //StartDateTime

		#region GanttView
		/// <summary>
		/// The GanttView object to print.
		/// </summary>
		[DefaultValue( null )]
		[LocalizedDescription( "LD_UltraGanttViewPrintDocument_P_GanttView" )]
		[LocalizedCategory( "LC_Appearance" )]
		[TypeConverter( typeof( ReferenceConverter ) )]
		public UltraGanttView GanttView
		{
			get { return this.ganttView; }
			set
			{
				// The in-progress check comes after the equality test, so assigning the control
				// that is already set is allowed even during a print.
				if ( this.ganttView == value )
					return;

				this.VerifyNotInPrint( "GanttView" );

				// The Disposed handler is moved from the old control to the new one. A disposed
				// control then clears this property through ganttView_Disposed instead of staying
				// referenced.
				if ( this.ganttView != null )
				{
					this.ganttView.Disposed -= ganttView_Disposed;
				}

				this.ganttView = value;

				if ( this.ganttView != null )
				{
					this.ganttView.Disposed += ganttView_Disposed;
				}

				this.NotifyPropChange( GanttViewPropertyIds.GanttView );
			}
		}
		private UltraGanttView ganttView = null;
		#endregion //GanttView

		#endregion //Public Properties

		#region Private Properties

		/// <summary>
		/// A constant false, read by any code that decides whether printed text is clipped.
		/// </summary>
		internal bool ClipText
		{
			get
			{
				return false;
			}
		}

        private IContainer ComponentContainer
        {
            get
            {
                // The container is created on first access only, and Dispose disposes it only if
                // it was created.
                if (this.componentContainer == null)
                {
                    this.componentContainer = new Container();
                }

                return this.componentContainer;
            }
        }
		#endregion //Private Properties

        #region PrintManager
        internal PrintManager PrintManager
        {
            get
            {
                // Created on first access and set back to null by DisposePrintManager, so each
                // print gets a new manager. Members that go through this property
                // (TotalNumberOfPages, GetMeasurementGraphics, header and footer formatting)
                // create one if none exists, while the page event overrides read the field and do
                // nothing when it is null.
                if ( this.printManager == null )
                {
                    this.printManager = new PrintManager( this );
                }

                return this.printManager;
            }
        }
        #endregion //PrintManager

        #region Methods

        #region Private

		#region VerifyNotInPrint

		private void VerifyNotInPrint(string propertyName)
		{
			// isPrintInProgress is set in OnBeginPrint and cleared in OnEndPrint and OnPrintEnded;
			// while it is true, the GanttView setter and Reset refuse to run.
			if (this.isPrintInProgress == true)
				throw new InvalidOperationException(String.Format("The '{0}' property may not be changed while a print operation is in progress.", propertyName));
		}
		#endregion //VerifyNotInPrint

		#region VerifyEnumPropertyIsValid

		private void VerifyEnumPropertyIsValid(Type enumType, int value)
		{
			if (!Enum.IsDefined(enumType, value))
				throw new InvalidEnumArgumentException("value", value, enumType);
		}
		#endregion //VerifyEnumPropertyIsValid

        #region CreateAppearanceHolder

        private void CreateAppearanceHolder( ref AppearanceHolder appearanceHolder )
        {
            if ( appearanceHolder == null )
            {
                appearanceHolder = new AppearanceHolder();
                appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
            }
        }
        #endregion //CreateAppearanceHolder

        #region SetAppearanceHolder

        private void SetAppearanceHolder( ref AppearanceHolder appearanceHolder, AppearanceBase value )
        {
            if ( ( appearanceHolder == null ) ||
                 ( appearanceHolder.HasAppearance == false ) ||
                 ( value != appearanceHolder.Appearance ) )
            {
                if ( appearanceHolder == null )
                    this.CreateAppearanceHolder( ref appearanceHolder );

                appearanceHolder.Appearance = value;
            }
        }
        #endregion //SetAppearanceHolder

		#region InitializePrintSettings
		/// <summary>
		/// Runs in two passes around the InitializeGanttView event. The true pass sets the splitter
		/// width and free row sizing before any auto-sizing. The false pass runs after the event
		/// handlers and sets scrollbars, scroll bounds, selection overlays and theming, so for
		/// those properties the values set here are the ones the control keeps.
		/// </summary>
		private void InitializePrintSettings( UltraGanttView control, bool beforeInitializeEvent )
		{
			GanttViewGrid grid = control.Grid;
			UltraGridLayout layout = grid.DisplayLayout;
			
			if ( beforeInitializeEvent )
			{
				control.VerticalSplitterWidth = 1;
				layout.Override.RowSizing = RowSizing.Free;
			}
			else
			{
				// Scrollbars are removed and ScrollToFill is set, so the printed grid shows no
				// scroll elements.
				layout.Scrollbars = Scrollbars.None;
				layout.ScrollBounds = ScrollBounds.ScrollToFill;
				UltraGridOverride o = layout.Override;
				
				// = Color.Empty causes all preparing of the layout - as well as printing of the layout = to use the 
				// overridden SelectionOverlayXXXColors as needed (e.g - the style dependent colors)
				control.GridSettings.SelectionOverlayColor = Color.Empty;
				control.GridSettings.SelectionOverlayBorderColor = Color.Empty;

				// Selected appearances are turned off, flat mode on and OS themes off, so
				// selection state and the current system theme do not change what is printed.
				o.SelectedAppearancesEnabled = DefaultableBoolean.False;
				control.UseFlatMode = DefaultableBoolean.True;
				control.UseOsThemes = DefaultableBoolean.False;
			}
		}
		#endregion //InitializePrintSettings
		
		#region CopyProperties
		/// <summary>
		/// Copies from the source control to the placeholder only the groups whose ShouldSerialize
		/// reports a change from the default: timeline settings, grid settings and task settings.
		/// DisplayAreas and Project are always assigned. Appearances are merged property by
		/// property with MergeAppearance, so appearance values not set on the source keep the
		/// destination's own values.
		/// </summary>
		private static void CopyProperties( UltraGanttView source, UltraGanttView destination )
		{
			Timeline sourceTimelineSettings = source.ShouldSerializeTimelineSettings() ? source.TimelineSettings : null;
			if ( sourceTimelineSettings != null )
			{
				Timeline destinationTimelineSettings = destination.TimelineSettings;

				
				// Clone the primary interval and set it as the destination controls primary interval.
				DateTimeInterval di = sourceTimelineSettings.PrimaryInterval;
				DateTimeInterval diClone = ( di is ICloneable ) ? ( (ICloneable) di ).Clone() as DateTimeInterval : null;
				diClone.SetControl( destination ); // Set the associated control so that abilities to call it's methods.
				destinationTimelineSettings.PrimaryInterval = diClone;
				
				
				// Clone the additional Intervals.
				foreach ( DateTimeInterval interval in sourceTimelineSettings.AdditionalIntervals )
				{
					if ( !interval.IsPrimaryInterval )
					{
						DateTimeInterval newInterval = ( interval is ICloneable ) ? ( (ICloneable) interval ).Clone() as DateTimeInterval : null;
						if ( newInterval != null )
						{
							newInterval.SetControl( destination ); // Set the associated control so that abilities to call it's methods.
							destinationTimelineSettings.AdditionalIntervals.Add( newInterval );
						}
					}
				}

				// Bar settings are copied with InitializeFrom only for the bar kinds whose
				// settings the source changed, so the other kinds keep the destination's defaults.
				if ( sourceTimelineSettings.ShouldSerializeBarSettings() )
					destinationTimelineSettings.BarSettings.InitializeFrom( sourceTimelineSettings.BarSettings );

				if ( sourceTimelineSettings.ShouldSerializeBarSettingsMilestone() )
					destinationTimelineSettings.BarSettingsMilestone.InitializeFrom( sourceTimelineSettings.BarSettingsMilestone );
				
				if ( sourceTimelineSettings.ShouldSerializeBarSettingsSummary() )
					destinationTimelineSettings.BarSettingsSummary.InitializeFrom( sourceTimelineSettings.BarSettingsSummary );

				if ( source.ShouldSerializeAppearance() )
					MergeAppearance( source.Appearance, destination.Appearance );

				if ( sourceTimelineSettings.HasColumnHeaderAppearance )
					MergeAppearance( sourceTimelineSettings.ColumnHeaderAppearance, destinationTimelineSettings.ColumnHeaderAppearance );

				if ( sourceTimelineSettings.HasNonWorkingHourAppearance )
					MergeAppearance( sourceTimelineSettings.NonWorkingHourAppearance, destinationTimelineSettings.NonWorkingHourAppearance );

				if ( sourceTimelineSettings.HasWorkingHourAppearance )
					MergeAppearance( sourceTimelineSettings.WorkingHourAppearance, destinationTimelineSettings.WorkingHourAppearance );

				if ( sourceTimelineSettings.HasColumnHeaderAppearance )
					MergeAppearance( sourceTimelineSettings.ColumnHeaderAppearance, destinationTimelineSettings.ColumnHeaderAppearance );

				// These scalar timeline values are copied without any check, but only inside this
				// block, which runs only when the source's timeline settings need serializing.
				destinationTimelineSettings.AutoAddAdditionalInterval = sourceTimelineSettings.AutoAddAdditionalInterval;
				destinationTimelineSettings.ColumnWidth = sourceTimelineSettings.ColumnWidth;
				destinationTimelineSettings.DependencyLinkColor = sourceTimelineSettings.DependencyLinkColor;
				destinationTimelineSettings.DrawDependencyLines = sourceTimelineSettings.DrawDependencyLines;
				destinationTimelineSettings.MinimumColumnResizeWidth = sourceTimelineSettings.MinimumColumnResizeWidth;
				destinationTimelineSettings.TaskPositioning = sourceTimelineSettings.TaskPositioning;
				destinationTimelineSettings.MinimumTaskWidth = sourceTimelineSettings.MinimumTaskWidth;
			}

			GridSettings sourceGridSettings = source.ShouldSerializeGridSettings() ? source.GridSettings : null;
			if ( sourceGridSettings != null )
			{
				GridSettings destinationGridSettings = destination.GridSettings;
				if ( sourceGridSettings.ShouldSerializeColumnSettings() )
				{
					// The column settings are sorted by visible position before they are applied,
					// so VisiblePosition values are assigned in ascending order. Each setting is
					// matched to the destination entry with the same Key.
					List<TaskColumnSettings> list = new List<TaskColumnSettings>( sourceGridSettings.ColumnSettings.Values );
					Utilities.SortMergeGeneric<TaskColumnSettings>( list, new TaskColumnSettingsVisiblePositionComparer() );

					foreach ( TaskColumnSettings newSetting in list )
					{
						TaskColumnSettings currentSetting = destinationGridSettings.ColumnSettings[newSetting.Key];

						currentSetting.CellMultiLine = newSetting.CellMultiLine;
						currentSetting.Editor = newSetting.Editor;
						currentSetting.Enabled = newSetting.Enabled;
						currentSetting.Format = newSetting.Format;
						currentSetting.FormatInfo = newSetting.FormatInfo;
						currentSetting.ImeMode = newSetting.ImeMode;
						currentSetting.ReadOnly = newSetting.ReadOnly;
						currentSetting.Tag = newSetting.Tag;
						currentSetting.Visible = newSetting.Visible;
						currentSetting.VisiblePosition = newSetting.VisiblePosition;
						currentSetting.Width = newSetting.Width;

						// A ValueList is replaced by its Clone() before assignment, so the
						// placeholder does not share the source's list instance.
						if ( newSetting.ValueList != null )
						{
							ValueList valueListObject = newSetting.ValueList as ValueList;
							if ( valueListObject != null )
							{
								valueListObject = valueListObject.Clone();
							}

							currentSetting.ValueList = valueListObject;
						}

						if ( newSetting.ShouldSerializeText() )
							currentSetting.Text = newSetting.Text;

						if ( newSetting.ShouldSerializeCellAppearance() )
							MergeAppearance( newSetting.CellAppearance, currentSetting.CellAppearance );

						if ( newSetting.ShouldSerializeHeaderAppearance() )
							MergeAppearance( newSetting.HeaderAppearance, currentSetting.HeaderAppearance );
					}
				}

				// Every resolved style other than None, SeparateElement and ExtendFirstColumn
				// becomes ExtendFirstColumn on the placeholder. Example: a source resolving to
				// ColumnChooserButton prints with ExtendFirstColumn, while a source resolving to
				// SeparateElement keeps SeparateElement.
				switch ( sourceGridSettings.RowSelectorHeaderStyleResolved )
				{
					case RowSelectorHeaderStyle.Default:
					case RowSelectorHeaderStyle.ColumnChooserButton:
					case RowSelectorHeaderStyle.ColumnChooserButtonFixedSize:
						destinationGridSettings.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ExtendFirstColumn;
						break;

					case RowSelectorHeaderStyle.None:
					case RowSelectorHeaderStyle.SeparateElement:
					case RowSelectorHeaderStyle.ExtendFirstColumn:
						destinationGridSettings.RowSelectorHeaderStyle = sourceGridSettings.RowSelectorHeaderStyleResolved;
						break;

					default:
						destinationGridSettings.RowSelectorHeaderStyle = RowSelectorHeaderStyle.ExtendFirstColumn;
						break;
				}

				if ( sourceGridSettings.ShouldSerializeCellAppearance() )
					MergeAppearance( sourceGridSettings.CellAppearance, destinationGridSettings.CellAppearance );

				if ( sourceGridSettings.ShouldSerializeColumnHeaderAppearance() )
					MergeAppearance( sourceGridSettings.ColumnHeaderAppearance, destinationGridSettings.ColumnHeaderAppearance );

				if ( sourceGridSettings.ShouldSerializeRowAppearance() )
					MergeAppearance( sourceGridSettings.RowAppearance, destinationGridSettings.RowAppearance );

				if ( sourceGridSettings.ShouldSerializeRowSelectorAppearance() )
					MergeAppearance( sourceGridSettings.RowSelectorAppearance, destinationGridSettings.RowSelectorAppearance );

				if ( sourceGridSettings.ShouldSerializeRowSelectorHeaderAppearance() )
					MergeAppearance( sourceGridSettings.RowSelectorHeaderAppearance, destinationGridSettings.RowSelectorHeaderAppearance );
			}

			// If the source has their task settings set
			// then copy their properties as well
			TaskSettings sourceTaskSettings = source.ShouldSerializeTaskSettings() ? source.TaskSettings : null;
			if ( sourceTaskSettings != null )
			{
				TaskSettings destinationTaskSettings = destination.TaskSettings;
				destinationTaskSettings.Enabled = sourceTaskSettings.Enabled;
				destinationTaskSettings.ReadOnly = sourceTaskSettings.ReadOnly;
			}
			
			// Copy the DisplayAreas and the Project properties over for consistency.
			// 
			destination.DisplayAreas = source.DisplayAreas;
			destination.Project = source.Project;
		}

		#region MergeAppearance
		/// <summary>
		/// Returns early when the source has no render property set. Otherwise every value of
		/// AppearancePropFlags is passed to the helper, which copies only the flags the source has
		/// set and that the helper's switch handles; every other destination property stays as it
		/// was.
		/// </summary>
		private static void MergeAppearance( AppearanceBase source, AppearanceBase destination )
		{
			if ( !source.HavePropertiesBeenSet( AppearancePropFlags.AllRender ) )
				return;

			Array propIds = Enum.GetValues( typeof( AppearancePropFlags ) );

			foreach ( AppearancePropFlags propId in propIds )
				MergeAppearanceHelper( source, destination, propId );
		}
		#endregion MergeAppearance

		#region MergeAppearanceHelper
		/// <summary>
		/// Each case copies one property. The FontData case copies only the font name, because
		/// size, bold, italic, strikeout and underline have their own flags and their own cases. A
		/// flag with no case, such as a combined value, does nothing.
		/// </summary>
		private static void MergeAppearanceHelper( AppearanceBase source, AppearanceBase target, AppearancePropFlags propId )
		{
			if ( !source.HasPropertyBeenSet( propId ) )
				return;

			switch ( propId )
			{
				case Infragistics.Win.AppearancePropFlags.BackColor:
					target.BackColor = source.BackColor;
					break;
				case Infragistics.Win.AppearancePropFlags.BackColorDisabled:
					target.BackColorDisabled = source.BackColorDisabled;
					break;
				case Infragistics.Win.AppearancePropFlags.BackColor2:
					target.BackColor2 = source.BackColor2;
					break;
				case Infragistics.Win.AppearancePropFlags.BackColorDisabled2:
					target.BackColorDisabled2 = source.BackColorDisabled2;
					break;
				case Infragistics.Win.AppearancePropFlags.BackColorAlpha:
					target.BackColorAlpha = source.BackColorAlpha;
					break;
				case Infragistics.Win.AppearancePropFlags.BackHatchStyle:
					target.BackHatchStyle = source.BackHatchStyle;
					break;
				case Infragistics.Win.AppearancePropFlags.BackGradientStyle:
					target.BackGradientStyle = source.BackGradientStyle;
					break;
				case Infragistics.Win.AppearancePropFlags.BackGradientAlignment:
					target.BackGradientAlignment = source.BackGradientAlignment;
					break;
				case Infragistics.Win.AppearancePropFlags.ForeColor:
					target.ForeColor = source.ForeColor;
					break;
				case Infragistics.Win.AppearancePropFlags.ForeColorDisabled:
					target.ForeColorDisabled = source.ForeColorDisabled;
					break;
				case Infragistics.Win.AppearancePropFlags.ForegroundAlpha:
					target.ForegroundAlpha = source.ForegroundAlpha;
					break;
				case Infragistics.Win.AppearancePropFlags.BorderColor:
					target.BorderColor = source.BorderColor;
					break;
				case Infragistics.Win.AppearancePropFlags.BorderColor3DBase:
					target.BorderColor3DBase = source.BorderColor3DBase;
					break;
				case Infragistics.Win.AppearancePropFlags.BorderAlpha:
					target.BorderAlpha = source.BorderAlpha;
					break;
				case Infragistics.Win.AppearancePropFlags.FontData:
					target.FontData.Name = source.FontData.Name;
					break;
				case Infragistics.Win.AppearancePropFlags.FontSize:
					target.FontData.SizeInPoints = source.FontData.SizeInPoints;
					break;
				case Infragistics.Win.AppearancePropFlags.FontBold:
					target.FontData.Bold = source.FontData.Bold;
					break;
				case Infragistics.Win.AppearancePropFlags.FontItalic:
					target.FontData.Italic = source.FontData.Italic;
					break;
				case Infragistics.Win.AppearancePropFlags.FontStrikeout:
					target.FontData.Strikeout = source.FontData.Strikeout;
					break;
				case Infragistics.Win.AppearancePropFlags.FontUnderline:
					target.FontData.Underline = source.FontData.Underline;
					break;
				case Infragistics.Win.AppearancePropFlags.TextHAlign:
					target.TextHAlign = source.TextHAlign;
					break;
				case Infragistics.Win.AppearancePropFlags.TextVAlign:
					target.TextVAlign = source.TextVAlign;
					break;
				case Infragistics.Win.AppearancePropFlags.TextTrimming:
					target.TextTrimming = source.TextTrimming;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageHAlign:
					target.ImageHAlign = source.ImageHAlign;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageVAlign:
					target.ImageVAlign = source.ImageVAlign;
					break;
				case Infragistics.Win.AppearancePropFlags.Image:
					target.Image = source.Image;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageAlpha:
					target.ImageAlpha = source.ImageAlpha;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageBackgroundAlpha:
					target.ImageBackgroundAlpha = source.ImageBackgroundAlpha;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageBackground:
					target.ImageBackground = source.ImageBackground;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageBackgroundOrigin:
					target.ImageBackgroundOrigin = source.ImageBackgroundOrigin;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageBackgroundStyle:
					target.ImageBackgroundStyle = source.ImageBackgroundStyle;
					break;
				case Infragistics.Win.AppearancePropFlags.AlphaLevel:
					target.AlphaLevel = source.AlphaLevel;
					break;
				case Infragistics.Win.AppearancePropFlags.Cursor:
					target.Cursor = source.Cursor;
					break;
				case Infragistics.Win.AppearancePropFlags.ThemedElementAlpha:
					target.ThemedElementAlpha = source.ThemedElementAlpha;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageBackgroundDisabled:
					target.ImageBackgroundDisabled = source.ImageBackgroundDisabled;
					break;
				case Infragistics.Win.AppearancePropFlags.ImageBackgroundStretchMargins:
					target.ImageBackgroundStretchMargins = source.ImageBackgroundStretchMargins;
					break;
			}
		}
		#endregion MergeAppearanceHelper
		#endregion //CopyProperties

        /// <summary>
        /// EndPrint runs before Dispose, and the field is cleared afterwards. Because of the null
        /// check, the second of the two calls that OnEndPrint and OnPrintEnded can make in one
        /// print is a no-op.
        /// </summary>
        private void DisposePrintManager()
        {
            if ( this.printManager != null )
            {
                this.printManager.EndPrint();
                this.printManager.Dispose();
                this.printManager = null;
            }
        }

		#region Autosize properties

		private bool AutoSizeColumns
		{
			get
			{
				// True for SizeColumnsAndRowsToContent and for SizeColumnsToContent;
				// OnGanttViewControlCreated reads it to decide whether visible columns are
				// auto-resized.
				return this.AutoSizeGrid == AutoSizeGrid.SizeColumnsAndRowsToContent ||
					this.AutoSizeGrid == AutoSizeGrid.SizeColumnsToContent;
			}
		}

		private bool AutoSizeRows
		{
			get
			{
				// True for SizeColumnsAndRowsToContent and for SizeRowsToContent; it decides
				// whether each root row of the placeholder grid is auto-sized.
				return this.AutoSizeGrid == AutoSizeGrid.SizeColumnsAndRowsToContent ||
					this.AutoSizeGrid == AutoSizeGrid.SizeRowsToContent;
			}
		}
		#endregion //Autosize properties

        #endregion //Private

        #region Internal

        #region GetMeasurementGraphics

        internal Graphics GetMeasurementGraphics()
        {
			// Goes through the PrintManager property, so it creates a manager when none exists.
			return this.PrintManager.GetMeasurementGraphics();
		}
        #endregion //GetMeasurementGraphics

        #region GetPlaceHolderControl

        internal UltraGanttView GetPlaceHolderControl()
        {
            // Returns the control the current PrintManager holds, creating the manager first if
            // needed.
            return this.PrintManager.GanttView;
        }
        #endregion //GetPlaceHolderControl

        #region ResolvePageBodyAppearance

        internal void ResolvePageBodyAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            // The page body's own appearance is merged before the document-level Appearance, so
            // the more specific settings are applied first. Both Has checks skip appearances that
            // were never set.
            if ( this.PageBody.HasAppearance )
            {
                this.PageBody.Appearance.MergeData( ref appearance, ref requestedProps );
            }

            if ( this.HasAppearance )
            {
                this.Appearance.MergeData( ref appearance, ref requestedProps );
            }
        }
        #endregion //ResolvePageBodyAppearance

        #region ResolveLegendKeyAppearance

        internal void ResolveLegendKeyAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            // Merges nothing unless legend settings exist with non-default content. The key area
            // appearance is merged before the legend's general appearance, so the more specific
            // settings come first.
            if ( this.HasLegendSettings )
            {
                LegendSettings settings = this.LegendSettings;

                // Check for key area settings first
                if ( settings.HasKeyAreaSettings )
                {
                    KeyAreaSettings keyAreaSettings = settings.KeyAreaSettings;
                    if ( settings.KeyAreaSettings.HasAppearance )
                    {
                        settings.KeyAreaSettings.Appearance.MergeData( ref appearance, ref requestedProps );
                    }
                }

                // Then check the legend itself
                if ( settings.HasAppearance )
                {
                    settings.Appearance.MergeData( ref appearance, ref requestedProps );
                }
            }
        }
        #endregion //ResolveLegendKeyAppearance

        #region ResolveLegendDetailsAppearance

        internal void ResolveLegendDetailsAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
        {
            // Same order as ResolveLegendKeyAppearance, with the details area appearance taking
            // the place of the key area appearance before the legend's own appearance.
            if ( this.HasLegendSettings )
            {
                LegendSettings settings = this.LegendSettings;

                // Check for key details settings first
                if ( settings.HasDetailsAreaSettings )
                {
                    DetailsAreaSettings detailsSettings = settings.DetailsAreaSettings;
                    if ( settings.DetailsAreaSettings.HasAppearance )
                    {
                        settings.DetailsAreaSettings.Appearance.MergeData( ref appearance, ref requestedProps );
                    }
                }

                // then check the legend itself
                if ( settings.HasAppearance )
                {
                    settings.Appearance.MergeData( ref appearance, ref requestedProps );
                }
            }
        }
        #endregion //ResolveLegendDetailsAppearance

        private void ganttView_Disposed( object sender, EventArgs e )
        {
            // Going through the setter also removes this handler from the disposed control and
            // raises the GanttView change notification.
            this.GanttView = null;
        }
        #endregion //Internal

        #region Protected

        #region OnError

        /// <summary>
        /// Invoked just before the <see cref="UltraGanttViewPrintDocument.Error"/> event is fired.
        /// </summary>
        /// <param name="e">An <see cref="ErrorEventArgs"/> containing the event data.</param>
        protected virtual void OnError( ErrorEventArgs e )
        {
            // Handlers are stored in the component's Events list under the static EVENT_ERROR key;
            // with no subscriber the lookup yields null and nothing is raised.
            ErrorEventHandler eventHandler = (ErrorEventHandler)this.Events[UltraGanttViewPrintDocument.EVENT_ERROR];
            if ( eventHandler != null )
            {
                eventHandler( this, e );
            }
        }
        #endregion //OnError

        #region OnInitializeGanttView

        /// <summary>
        /// Fires the <see cref="UltraGanttViewPrintDocument.InitializeGanttView"/> event.
        /// </summary>
        /// <param name="e"></param>
        protected virtual void OnInitializeGanttView( InitializeGanttViewEventArgs e )
        {
            // Same lookup as OnError, using the EVENT_INITIALIZEGANTTVIEW key.
            InitializeGanttViewEventHandler initializeGanttView = (InitializeGanttViewEventHandler)this.Events[UltraGanttViewPrintDocument.EVENT_INITIALIZEGANTTVIEW];
            if ( initializeGanttView != null )
            {
                initializeGanttView( this, e );
            }
        }
        #endregion //OnInitializeGanttView


		#region OnGanttViewControlCreated
		/// <summary>
		/// Called internally when the PlaceHolder GanttView control is created
		/// </summary>
		/// <param name="newGanttView"></param>
		protected internal virtual void OnGanttViewControlCreated( UltraGanttView newGanttView )
		{
			// Copy the CalendarInfo and the CalendarLook from the GanttView.
			//
			newGanttView.PrintDocument = this;
			// CalendarInfo and CalendarLook are assigned from the source control, so the
			// placeholder uses the same calendar objects. The filters come from this document, not
			// from the source control.
			newGanttView.CalendarInfo = this.GanttView.CalendarInfo;
			newGanttView.CalendarLook = this.GanttView.CalendarLook;
			newGanttView.DrawFilter = this.DrawFilter;
			newGanttView.CreationFilter = this.CreationFilter;

			if ( this.ganttView != null )
				CopyProperties( this.ganttView, newGanttView );
			
			// Call Before InitializePrintSettings
			this.InitializePrintSettings( newGanttView, true );
			
			// Call this so we force the Grid to create the elements
			// and do all the initializations in CreateRootAndInitializeGrid instead
			// of doing it during the Printing. We need this so the Grid does
			// not fire cell related events in the OnBeginPrint.
			GanttViewGrid grid = newGanttView.Grid;

			// With Optimized timeline sizing, the column width is first set to the smallest width
			// the timeline allows, and the auto-resize near the end of this method then sizes the
			// columns against visible cells.
			if ( this.AutoSizeTimelineColumns == AutoSizeTimelineColumns.Optimized )
				newGanttView.TimelineSettings.ColumnWidth = newGanttView.TimelineSettings.MinimumColumnResizeWidthResolved;

			// Perform a column autofit if the PrintLayout has specified one
			if ( this.AutoSizeColumns )
			{
				// Columns of every band are sized to their visible rows. Hidden columns are
				// skipped, and so are columns whose CellMultiLine is explicitly True.
				foreach ( UltraGridBand band in grid.DisplayLayout.Bands )
				{
					foreach ( UltraGridColumn col in band.Columns )
					{
						// Don't resize the columns if they are marked as hidden.
						//
						if ( !col.HiddenResolved && DefaultableBoolean.True != col.CellMultiLine )
							col.PerformAutoResize( PerformAutoSizeType.VisibleRows );
					}
				}
			}

			// Now do the rows
            foreach ( UltraGridRow r in grid.Rows )
            {
            	// AutoSizeRows is tested for each row, so when it is false the loop visits the
            	// rows and changes nothing. After a row is sized to its content, its
            	// heightSetManually flag is set.
            	if ( this.AutoSizeRows )
				{
					r.PerformAutoSize( );
					r.heightSetManually = true;
				}
            }

			if ( this.AutoSizeTimelineColumns == AutoSizeTimelineColumns.Optimized )
				newGanttView.TimelineSettings.PerformColumnAutoResize( TimelineViewColumnAutoSizing.VisibleCells );

			// The event is raised after all auto-sizing and before the final print settings, so
			// handlers see the sized grid and timeline and can adjust the placeholder control.
			InitializeGanttViewEventArgs args = new InitializeGanttViewEventArgs( newGanttView );
			this.OnInitializeGanttView( args );

			// Call this method at the end so Scrollbars can be changed by the user of the element.
			this.InitializePrintSettings( newGanttView, false );
		}
		#endregion //OnGanttViewControlCreated

        #region DisposeAppearanceHolder

        private void DisposeAppearanceHolder( ref AppearanceHolder appearanceHolder )
        {
            if ( appearanceHolder != null )
            {
                appearanceHolder.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
                appearanceHolder.Reset();
                appearanceHolder = null;
            }
        }
        #endregion //DisposeAppearanceHolder

        #region Dispose
        /// <summary>
        /// Disposes of the resources used by the object
        /// </summary>
        /// <param name="disposing">true if being disposed explicitely, false if being disposed because of finalization.</param>
        protected override void Dispose( bool disposing )
        {
            // The license and the component container are released only on an explicit dispose;
            // base.Dispose runs in both cases.
            if ( disposing )
            {
                if ( this.license != null )
                {
                    this.license.Dispose();
                    this.license = null;
                }

                if ( this.componentContainer != null )
                {
                    this.componentContainer.Dispose();
                    this.componentContainer = null;
                }
            }

            base.Dispose( disposing );
        }

		#endregion //Dispose

        #region GetFormattedHeaderFooterString
        protected override string GetFormattedHeaderFooterString( HeaderFooterPageSection headerFooterPageSection, string text )
        {
            StringBuilder sb = new StringBuilder( text );
			// These go through the PrintManager property. A page number without a value leaves its
			// token in the text unchanged for the base formatting.
			int? horizPageNumber = PrintManager.CurrentHorizontalPageNumber;
			int? vertPageNumber = PrintManager.CurrentVerticalPageNumber;

			// Example: with the text "Page [Horizontal Page #]-[Vertical Page #]", horizontal page
			// 2 and vertical page 3, this step produces "Page 2-3", and the base method then
			// handles its own tokens.
			if ( horizPageNumber.HasValue )
				sb.Replace( HorizontalPageNumberToken, horizPageNumber.Value.ToString() );
			if ( vertPageNumber.HasValue )
				sb.Replace( VerticalPageNumberToken, vertPageNumber.Value.ToString() );

            return base.GetFormattedHeaderFooterString( headerFooterPageSection, sb.ToString() );
        }

		/// <summary>
		/// Gives internal callers access to the same token replacement and base formatting that
		/// headers and footers use.
		/// </summary>
		internal string GetFormattedDetailsString( HeaderFooterPageSection headerFooterPageSection, string text )
		{
			return GetFormattedHeaderFooterString( headerFooterPageSection, text );
		}
        #endregion //GetFormattedHeaderFooterString

        #region OnSubObjectPropChanged

        protected override void OnSubObjectPropChanged( PropChangeInfo propChangeInfo )
        {
            base.OnSubObjectPropChanged( propChangeInfo );
        }
        #endregion //OnSubObjectPropChanged

        #region OnBeginPrint
        protected override void OnBeginPrint( PrintEventArgs e )
        {
            // The base runs first, so if the base or a handler sets Cancel, none of the
            // Gantt-specific setup below happens.
            base.OnBeginPrint( e );

            if ( !e.Cancel )
            {
                if ( this.GanttView == null )
                {
                    string error = Shared.SR.GetString( "LE_InvalidOperationExcepyion_GanttViewCannotBeNull" );
                    throw new InvalidOperationException( error );
                }

                // The flag is raised before BeginPrint, so GanttView and Reset are locked while
                // the manager prepares; OnPrintEnded lowers it again if preparation fails.
                this.isPrintInProgress = true;

                string errorDescription;

                // When BeginPrint fails, the print is cancelled. The Error event is raised only if
                // the manager gave a description, and a handler can set Cancel to suppress the
                // report.
                if ( !this.PrintManager.BeginPrint(out errorDescription) )
                {
                    e.Cancel = true;

                    if ( errorDescription != null )
                    {
                        string message = Shared.SR.GetString( "UltraGantViewPrintDocument_Error_Title" );
                        ErrorEventArgs errorEventArgs = new ErrorEventArgs( message, errorDescription );
                        this.OnError( errorEventArgs );
                        if ( !errorEventArgs.Cancel )
                        {
                            // At design time, OnPrintEnded runs before the exception, because the
                            // throw skips the OnPrintEnded call that follows. At run time the
                            // description is shown in a message box instead.
                            if ( this.DesignMode )
                            {
                                this.OnPrintEnded( );
                                throw new InvalidOperationException( errorEventArgs.ErrorDescription );
                            }
                            else
                                UltraMessageBox.UltraMessageBoxManager.Show( errorEventArgs.ErrorDescription,
                                    errorEventArgs.ErrorTitle,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation );
                        }
                    }
                    // Every failed BeginPrint that gets here disposes the manager and clears the
                    // in-progress flag, whether or not an error was reported.
                    this.OnPrintEnded( );
                }
            }
        }
        #endregion //OnBeginPrint

        #region OnEndPrint
        protected override void OnEndPrint( PrintEventArgs e )
        {
            // The flag is cleared before the manager is disposed and before the base raises its
            // end-of-print handling.
            this.isPrintInProgress = false;

            DisposePrintManager();

            base.OnEndPrint( e );
        }
        #endregion //OnEndPrint

        #region OnPrintPageBody
        protected override void OnPrintPageBody( PrintPageEventArgs e )
        {
            // The field is read here instead of the property, so a page-body call with no active
            // manager prints nothing instead of creating a new manager.
            if ( this.printManager != null )
            {
                this.printManager.PrintPage( e );
            }

            base.OnPrintPageBody( e );
        }
        #endregion //OnPrintPageBody

        #region OnPagePrinting
        protected override void OnPagePrinting( PagePrintingEventArgs e )
        {
            // The base runs first, so a page cancelled there never reaches PrintPageStart.
            base.OnPagePrinting( e );

            if ( !e.Cancel && this.printManager != null )
            {
                this.printManager.PrintPageStart( e );
            }
        }
        #endregion //OnPagePrinting

        #region OnPagePrinted
        protected override void OnPagePrinted( PagePrintedEventArgs e )
        {
		    // The manager's PrintPageEnd runs after the base page-printed handling; with no active
		    // manager it is skipped.
		    base.OnPagePrinted( e );

            if ( this.printManager != null )
            {
                this.printManager.PrintPageEnd( e );
            }
        }
        #endregion //OnPagePrinted

		#region OnPrintEnded

		protected override void OnPrintEnded()
		{
			// Runs on the failure path of OnBeginPrint as well as at the end of a print; disposing
			// the manager and clearing the flag are safe to repeat because of the null check in
			// DisposePrintManager.
			base.OnPrintEnded();

			DisposePrintManager();

			this.isPrintInProgress = false;
		}
		#endregion //OnPrintEnded

        #region GetObjectData
        protected override void GetObjectData( ObjectStreamer streamer )
        {
            base.GetObjectData( streamer );

            IDictionary values = streamer.Dictionary;

            // Legend settings are written only when they exist and differ from their defaults, so
            // a document that never touched them adds no entry.
            if ( this.ShouldSerializeLegendSettings() )
                values.Add( "LegendSettings", this.legendSettings );
        }
        #endregion //GetObjectData

        #region DeserializeProperty
        protected override void DeserializeProperty( SerializationEntry entry )
        {
            string name = entry.Name;

            switch ( name )
            {
                case "LegendSettings":
                    {
                        // The old instance is unsubscribed before the result is stored, so the
                        // handler is never attached twice when deserialization returns the same
                        // object.
                        if ( this.legendSettings != null )
                            this.legendSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;

                        this.legendSettings = (LegendSettings)Utils.DeserializeProperty( entry, typeof( LegendSettings ), this.legendSettings );

                        // The deserialized settings are bound to this document with
                        // InitializePrintDocument before being subscribed again; any other
                        // property name is handled by the base.
                        if ( this.legendSettings != null )
                        {
                            // Need to perform a specific initialization
                            this.legendSettings.InitializePrintDocument( this );
                            this.legendSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                        }
                        break;
                    }
                default:
                    {
                        base.DeserializeProperty( entry );
                        break;
                    }
            }
        }


        private void DeserializeAppearancePropertyHelper( SerializationEntry entry, ref AppearanceHolder appearanceHolder )
        {
            AppearanceHolder appearanceHolderTmp = (AppearanceHolder)Utils.DeserializeProperty( entry, typeof( AppearanceHolder ), appearanceHolder );

            if ( appearanceHolder != null )
            {
                appearanceHolder.InitializeFrom( appearanceHolderTmp );
            }
            else
            {
                appearanceHolder = appearanceHolderTmp;

                if ( appearanceHolder != null )
                    appearanceHolder.SubObjectPropChanged += this.SubObjectPropChangeHandler;
            }
        }


        #endregion //DeserializeProperty

        #region Reset

        public override void Reset( bool deserializing )
        {
            // Resetting or loading a layout is refused during a print, because it would change
            // settings the active PrintManager is using.
            if ( this.isPrintInProgress )
                throw new NotSupportedException( "The component cannot be reset nor can a layout be loaded while a print operation is in progress." );

            base.Reset( deserializing );

            this.ResetLegendSettings();

            // Legend settings are always reset. The filters and the GanttView are cleared only on
            // a plain reset, so deserializing a layout keeps the current control and filters;
            // clearing GanttView also removes the Disposed handler.
            if ( !deserializing )
            {
                this.CreationFilter = null;
                this.DrawFilter = null;
                this.GanttView = null;
            }
        }
        #endregion //Reset

        #endregion //Protected

        #endregion //Methods

        #region Properties

        #region Protected

        #region TotalNumberOfPages
        protected override Nullable<int> TotalNumberOfPages
        {
            // Reads the count through the PrintManager property, so it creates a manager when none
            // exists.
            get { return this.PrintManager.TotalNumberOfPages; }
        }
        #endregion //TotalNumberOfPages

        #endregion //Protected
        #endregion //Properties

        #region Events

        #region Error

        /// <summary>
        /// Occurs when an error occurs while the ultra gantt view control is being prepared for printing.
        /// </summary>
        /// <remarks>When the error event is not handled, a message box will be displayed with an appropriate error message.</remarks>
        [LocalizedDescription( "LD_UltraGanttViewPrintDocument_E_Error" )]
        [LocalizedCategory( "LC_Format" )]
        public event ErrorEventHandler Error
        {
            // Handlers are kept in the component's EventHandlerList under a private static key,
            // and OnError reads them back from there.
            add { this.Events.AddHandler( UltraGanttViewPrintDocument.EVENT_ERROR, value ); }
            remove { this.Events.RemoveHandler( UltraGanttViewPrintDocument.EVENT_ERROR, value ); }
        }
        #endregion //Error

        #region InitializeGanttView

        /// <summary>
        /// Occurs after the printing timeline and grid settings have been initialized for the print document.
        /// </summary>
        [LocalizedDescription( "LD_UltraGanttViewPrintDocument_E_InitializeGanttView" )]
        [LocalizedCategory( "LC_Format" )]
        public event InitializeGanttViewEventHandler InitializeGanttView
        {
            // Stored under EVENT_INITIALIZEGANTTVIEW and raised by OnInitializeGanttView after the
            // placeholder has been sized.
            add { this.Events.AddHandler( UltraGanttViewPrintDocument.EVENT_INITIALIZEGANTTVIEW, value ); }
            remove { this.Events.RemoveHandler( UltraGanttViewPrintDocument.EVENT_INITIALIZEGANTTVIEW, value ); }
        }
        #endregion //InitializeGanttView

        #endregion //Events

        #region Members
        
		private System.ComponentModel.IContainer componentContainer = null;

        private UltraLicense license;

        /// <summary>
        /// Non-null only between first access through the PrintManager property and
        /// DisposePrintManager; the page event overrides test this field directly.
        /// </summary>
        private PrintManager printManager = null;

        /// <summary>
        /// True from the start of OnBeginPrint until OnEndPrint or OnPrintEnded. The GanttView
        /// setter and Reset check it.
        /// </summary>
        private bool isPrintInProgress = false;

        // Static fields.

        private static readonly object EVENT_INITIALIZEGANTTVIEW = new object( );
        /// <summary>
        /// Static, so every instance uses the same identity keys for its EventHandlerList entries.
        /// </summary>
        private static readonly object EVENT_ERROR = new object( );


        // special tokens that can be used in the header/footer. The page maybe
        // split into multiple pages and we want the header/footer to reflect
        // that information.
        public static readonly string VerticalPageNumberToken = "[Vertical Page #]";
        /// <summary>
        /// Header and footer text may contain these tokens; GetFormattedHeaderFooterString replaces
        /// them with the manager's current horizontal and vertical page numbers.
        /// </summary>
        public static readonly string HorizontalPageNumberToken = "[Horizontal Page #]";

        #endregion //Members

        #region LegendSettings

		private LegendSettings legendSettings;
        private IUIElementCreationFilter creationFilter;
        private IUIElementDrawFilter drawFilter;
        /// <summary>
        /// Both raw values start at DateTime's default; the StartDateTime and EndDateTime getters
        /// clamp them against each other before returning.
        /// </summary>
        private DateTime startDateTime;
        private DateTime endDateTime;
        #endregion

        #region IUltraSchedulePrintDocument Members

        System.Drawing.Graphics IUltraSchedulePrintDocument.GetMeasurementGraphics()
        {
            // Same result as the internal GetMeasurementGraphics, and it also creates a
            // PrintManager when none exists.
            return this.PrintManager.GetMeasurementGraphics();
        }

		Infragistics.Win.ColorRenderMode IUltraSchedulePrintDocument.PrintColorStyle
        {
            // Forwards straight to the base document's PrintColorStyle in both directions.
            get { return base.PrintColorStyle; }
            set { base.PrintColorStyle = value; }
        }

        bool IUltraSchedulePrintDocument.IsDayOfWeekVisible(Infragistics.Win.UltraWinSchedule.DayOfWeek dayOfWeek, Infragistics.Win.UltraWinSchedule.UltraScheduleControlBase control)
        {
            throw new NotSupportedException();
        }

        #endregion

        #region IUltraLicensedComponent Members

        UltraLicense IUltraLicensedComponent.License
        {
            // Null when license validation hit a missing file or returned another license type,
            // and again after Dispose.
            get { return this.license; }
        }

        #endregion
    }
}
