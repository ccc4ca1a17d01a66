/*
 * Serves as the base view for dashboard widgets. It binds a WidgetWrapper and applies settings,
 * theme, data and assets on refresh, and it shows a centred "no data" label and an optional
 * watermark. It also formats numbers and drives hover and click tooltips that offer drill,
 * cross-filter and linked-dashboard actions. Chart events wired by HookupAdornerEvents flow
 * through ShowHoverAdorners, GetTooltipItemsAtPoint, CreateAndDisplayAdorners and
 * DisplayTooltipHelper into a popup whose id, header and timers live in shared fields. Subclasses
 * supply the tooltip content through the virtual hooks. SetWidget must be called before most
 * members run, because they dereference WidgetWrapper without a null check.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DashboardModel;
using Reveal.Sdk;

namespace Infragistics {

	// !!! VERY IMPORTANT FOR IMPLIMENTING NEW WIDGETS
	// Any time you plan to implement a visualization you should first derive from this class if you do not
	// already have a class in the hierarchy that doesn't derive from this.  This defines some basic behaviors
	// set handling for the visualization. It also provides some methods that would likely need to be implemented
	// in your widget like setting up data, handling clicks, etc.

	public class BaseVisualization: CPViewBase, IDashboardFileDelegate {

		/// <summary>
		/// Upper bound for the dynamic precision search in GetFormattedNumberValueWithPrecision.
		/// The loop only tries decimal counts below this value, so with 3 the largest precision it
		/// can pick is 2.
		/// </summary>
		public static int MAX_DYNAMIC_DECIMAL_PLACES = 3;

		[WeakAttribute]
		protected WidgetWrapper WidgetWrapper;

		/// <summary>
		/// Id of the tooltip popup currently shown, or null when none is. Closing paths reset it
		/// through CleanPopup. A stale id is detected by asking the popup manager for it and
		/// getting null back.
		/// </summary>
		protected string _popupId = null;

		public static double TOOLTIP_OFFSET = 15;

		/// <summary>
		/// Callback handed to the data layer by ReloadDataFromDataLayer. It clears AlreadyLoaded
		/// first, and DataUpdated then sets it back to true once ReloadData has run.
		/// </summary>
		public ExecutionBlock DataUpdatedBlock;
		public DataLayerErrorBlock ErrorUpdatingDataBlock;

		protected readonly string TOTAL_FIELD_PREFIX = "_TotalPrefix_";
		protected readonly string HIGHLIGTHED_VALUE_MEMBER_PATH = "HighlightedValue";

		/// <summary>
		/// Label shown when there is nothing to draw. It starts hidden, and its text is set on
		/// every SizeChanged.
		/// </summary>
		private CPLabel _noDataLabel;
		protected bool _hasMutliTooltipItems;

		public static float ANIMATION_DURATION = 0.5f;

		/// <summary>
		/// Set by the host. When true, LinkDashboard shows an "action not available" message
		/// instead of navigating.
		/// </summary>
		public bool IsInEditorView;
		public bool IsMaximized;

		/// <summary>
		/// Listener guid and dashboard id from RegisterForDashboardNotifications, kept as a pair.
		/// UnregisterListener only acts when both are set, and it clears both afterwards.
		/// </summary>
		private string _listenerGuid;
		private string _listerDashboardId;
		/// <summary>
		/// Link context saved by LinkDashboard when no WidgetLinkingBlock handles the action.
		/// DashboardFileReceived reads it back later to build the link popup.
		/// </summary>
		private IDataTableResult _linkData;
		private Infragistics.ReportPlus.DashboardModel.Action _linkAction;
		private int _linkIndex;
		private DashboardActionTriggerType _linkTrigger;
		private VisualizationDataSpec _linkVizSpec;
		/// <summary>
		/// Filled by UpdateCategoryAction with the first action whose parameter value equals the
		/// identifier of the category dimension. The navigate actions in the tooltip skip this
		/// action.
		/// </summary>
		protected Infragistics.ReportPlus.DashboardModel.Action CategoryAction;
		protected string CategoryField;
		private string _categoryLinkValue;
		/// <summary>
		/// Origin of the last tooltip shown. (-1,-1) means none, which lets the hover path skip
		/// redisplaying at an unchanged point.
		/// </summary>
		protected NativePoint _lastTooltipPoint;
		private CPWatermark _backgroundView;

		/// <summary>
		/// Computed once in the constructor. It selects the state-machine tooltip path in
		/// CreateAndDisplayAdorners and adds drill, filter and link actions to hover tooltips, not
		/// only to click tooltips.
		/// </summary>
		protected readonly bool _actionsOnHoverTooltipEnabled;
		private const string TOOLTIP_INITIAL = "TOOLTIP_INITIAL";
		private const string TOOLTIP_EXPLORING = "TOOLTIP_EXPLORING";
		private const string TOOLTIP_HOVER = "TOOLTIP_HOVER";
		/// <summary>
		/// Hover tooltip state. INITIAL means no tooltip. EXPLORING means a tooltip follows the
		/// pointer over data points. HOVER means the pointer has entered the tooltip itself, so
		/// crosshairs are pinned and moving off data does not change the state.
		/// </summary>
		private string _ttState = TOOLTIP_INITIAL;
		/// <summary>
		/// Last integer pointer position, used by UpdateMousePosition to get the direction of
		/// movement. A direction of 1 means increasing x or y, -1 decreasing, and it is copied into
		/// the tooltip manager's movement flags.
		/// </summary>
		private int _ttLastX;
		private int _ttLastY;
		private int _ttMouseMoveDirectionX;
		private int _ttMouseMoveDirectionY;
		/// <summary>
		/// One-shot 0.1 s timer of the state-machine path. While it is non-null, a delayed
		/// redisplay is pending, and _ttTimerStarted records when it began.
		/// </summary>
		private CPTimer _ttTimer;
		private DateTime? _ttTimerStarted;
		/// <summary>
		/// Latest item and position seen on hover. The pending _ttTimer callback displays these
		/// rather than the values captured when it started.
		/// </summary>
		private double _ttLastDisplayX;
		private double _ttLastDisplayY;
		private object _ttLastDisplayItem;
		/// <summary>
		/// Plot point where the state-machine tooltip was last shown. PinCrosshairs receives it
		/// when the pointer enters the tooltip.
		/// </summary>
		private NativePoint _ttSavedPoint;

		private TooltipPopupHeader _header;
		/// <summary>
		/// Timer of the earlier hover path. It delays a tooltip by 0.25 s unless instant hover
		/// interactions are on.
		/// </summary>
		private CPTimer _showAdornersTimer;
		/// <summary>
		/// Started when the pointer leaves data or the canvas. After 0.25 s it turns instant
		/// interactions off and clears the adornments, and a new hit on data stops it.
		/// </summary>
		private CPTimer _clearInstantInteractionsTimer;
		/// <summary>
		/// Point whose delayed tooltip is pending on _showAdornersTimer. (-1,-1) means none, and a
		/// second request for the same point is ignored.
		/// </summary>
		private NativePoint _timerInitiationPoint;
		/// <summary>
		/// When true, hover tooltips appear without the 0.25 s delay and touch-up shows tooltips.
		/// It turns on after a tooltip with items was shown or a click tooltip closed.
		/// </summary>
		protected bool _useInstantHoverInteractions;
		/// <summary>
		/// Kind of the last tooltip built. While it is a click tooltip, leaving the canvas does not
		/// start the clear timer.
		/// </summary>
		protected bool _isClickTooltip;

		public WidgetClickedBlock WidgetClickedBlock;
		public CancelableTooltipShowingBlock TooltipShowingBlock;
		public WidgetLinkingBlock WidgetLinkingBlock;
		public WidgetLinkingUrlBlock WidgetLinkingUrlBlock;

		/// <summary>
		/// Guards the asynchronous link flow. _linkCancelled makes a late DashboardFileReceived do
		/// nothing. _linkReceived tells LinkDashboard that the file arrived during registration
		/// itself.
		/// </summary>
		private bool _linkReceived;
		private bool _linkCancelled;

		private bool _isInEditMode = false;
		/// <summary>
		/// The hooks only run when the value actually changes, so assigning the same value twice
		/// calls neither EditModeEntered nor EditModeExited again.
		/// </summary>
		public bool IsInEditMode  { 
			get { return _isInEditMode; }
			set {
				if(_isInEditMode != value) {
					_isInEditMode = value;
					if(_isInEditMode) {
						EditModeEntered();
					} else {
						EditModeExited();
					}
				}
			}
		}
		public DashboardWatermarkType WatermarkType { get; set; }

		public BaseVisualization(string contextId) : base (contextId) {

			// Both points start at the (-1,-1) sentinel, so the first hover never matches a
			// previous tooltip or a pending timer point.
			_lastTooltipPoint = new NativePoint(-1,-1);

			_timerInitiationPoint = new NativePoint(-1, -1);

			DataUpdatedBlock = new ExecutionBlock( () => {
				this.WidgetWrapper.AlreadyLoaded = false;
				DataUpdated();
			});
			_noDataLabel = new CPLabel(contextId);
			_noDataLabel.IsHidden = true;
			_noDataLabel.SetTextWrapping(true);
			_noDataLabel.SetTextAlignment(System.Windows.TextAlignment.Center);
			this.AddSubview(_noDataLabel);

			ErrorUpdatingDataBlock = new DataLayerErrorBlock( (reportPlusError) => {
				HandleDataUpdateError(reportPlusError);
			});

			// The result is stored in a readonly field, so it cannot change later.
			// DisableActionsOnHoverTooltip is a virtual call made from this constructor, so an
			// override runs before the derived class's constructor body and must not rely on
			// fields set there.
			RVUtility utility = RVUtility.Utility(contextId);

			// enable/disable actions on hover tooltip
			_actionsOnHoverTooltipEnabled = utility.ActionsOnHoverTooltipEnabled()
				&& SdkUtility.NewChartsEnabled()
				&& !DisableActionsOnHoverTooltip;
		}

		protected virtual bool DisableActionsOnHoverTooltip {
            get { return false; }
        }

		public virtual void EditModeEntered() {
		}

		public virtual void EditModeExited() {
		}

		public virtual object GetToolbarTarget() {
			return null;
		}


		protected virtual string GetTooltipParentTitle(object tooltipsObject)  {
			return "";
		}

		protected virtual string GetTooltipTitle(object tooltipsObject) {
			return "";
		}

		protected virtual CPList ExtractToolTipInfo(object tooltipsObject) {
			return null;
		}

		protected virtual int GetLabelColumnIndex() {
			return -1;
		}

		/// <summary>
		/// Shows an error popup only when the error carries a message. Null errors and errors
		/// without a message are dropped silently.
		/// </summary>
		protected virtual void HandleDataUpdateError(ReportPlusError error) {
			if(error != null && error.ErrorMessage != null) {
				CPPopupManager.NotifyErrorMessage(RVUtility.RootView(ContextId),
												  NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error),
												  error.ErrorMessage, null);
			}
		}

		public virtual bool SupportsScrollbarPadding { get { return false; } }

		protected virtual void RemoveNullTooltipObjects(object tooltipsObject) {
			
		}

		protected virtual int GetRowIndex(object tooltipsObject) {
			return -1;
		}

		protected virtual int GetRowParentIndex(object tooltipsObject) {
			return -1;
		}

		protected virtual bool RowHasParent(object tooltipsObject) {
			return false;
		}

		/// <summary>
		/// Checks drill-down against row 0 of the current data and the label column from
		/// GetLabelColumnIndex. It returns false when there is no data or the base -1 column index
		/// is in effect.
		/// </summary>
		public virtual bool CanDrillDown() {
			bool canDrill = false;
			IDataTableResult dataResult = this.WidgetWrapper.Data;
			if (dataResult != null) {
				int row = 0;
				int col = GetLabelColumnIndex();
				if (row >= 0 && col >= 0) {
					canDrill = DataSpevelviDex.CanDrillDown(this.WidgetWrapper.Widget, dataResult, col, row);
				}
			}
			return canDrill;
		}

		protected virtual CPList GetTooltipItemsAtPoint(double x, double y) {
			return null;
		}

		/// <summary>
		/// Null specs fall back to Number. Currency also maps to Number, because the currency
		/// symbol is passed separately to the label formatter.
		/// </summary>
		public static FormatSettingsNumberType GetFormatValueType(NumberFormattingSpec formattingSpec) {
			if (formattingSpec == null) {
				return FormatSettingsNumberType.Number;
			}

			FormatSettingsNumberType selectedFormatValue;

			switch (formattingSpec.FormatType) {
				case DashboardNumberFormattingType.Currency:
					selectedFormatValue = FormatSettingsNumberType.Number;
					break;
				case DashboardNumberFormattingType.Percentage:
					selectedFormatValue = FormatSettingsNumberType.Percent;
					break;
				case DashboardNumberFormattingType.Scientific:
					selectedFormatValue = FormatSettingsNumberType.Scientific;
					break;
				default:
					selectedFormatValue = FormatSettingsNumberType.Number;
					break;
			}

			return selectedFormatValue;
		}

		/// <summary>
		/// formattingSpec is dereferenced without a check, so it must not be null. Brackets
		/// negative format selects bracketed output, and every other value uses a minus sign.
		/// </summary>
		public static string GetFormattedNumberValue(object numberObject, NumberFormattingSpec formattingSpec) {
			double number = NativeDataLayerUtility.ToDouble(numberObject);

			FormatSettingsNegativeNumberMode selectedNegativeFormatValue = formattingSpec.NegativeFormat == DashboardNegativeFormatType.Brackets ? FormatSettingsNegativeNumberMode.Brackets : FormatSettingsNegativeNumberMode.MinusSign;
			FormatSettingsNumberType selectedFormatValue;
			switch (formattingSpec.FormatType) {
				case DashboardNumberFormattingType.Currency:
					selectedFormatValue = FormatSettingsNumberType.Number;
					break;
				case DashboardNumberFormattingType.Percentage:
					selectedFormatValue = FormatSettingsNumberType.Percent;
					break;
				case DashboardNumberFormattingType.Scientific:
					selectedFormatValue = FormatSettingsNumberType.Scientific;
					break;
				default:
					selectedFormatValue = FormatSettingsNumberType.Number;
					break;
			}

			return ChartsUtility.LabelForValue(number,
											   formattingSpec.MKFormat,
											   selectedNegativeFormatValue,
											   FormatSettingsPositiveNumberMode.Normal,
											   selectedFormatValue,
											   formattingSpec.DecimalDigits,
											   formattingSpec.ShowGroupingSeparator,
											   formattingSpec.CurrencySymbol,
											   formattingSpec.Locale);
		}

        /// <summary>
        /// Scientific format, or dynamic precision being off, delegates to GetFormattedNumberValue
        /// with the fixed DecimalDigits.
        /// </summary>
        public static string GetFormattedNumberValueWithPrecision(object numberObject, NumberFormattingSpec formattingSpec, bool useDynamicPrecision) {
			double number = NativeDataLayerUtility.ToDouble(numberObject);

			FormatSettingsNegativeNumberMode selectedNegativeFormatValue = formattingSpec.NegativeFormat == DashboardNegativeFormatType.Brackets ? FormatSettingsNegativeNumberMode.Brackets : FormatSettingsNegativeNumberMode.MinusSign;
			FormatSettingsNumberType selectedFormatValue;
			switch(formattingSpec.FormatType) {
			case DashboardNumberFormattingType.Currency:
				selectedFormatValue = FormatSettingsNumberType.Number;
				break;
			case DashboardNumberFormattingType.Percentage:
				selectedFormatValue = FormatSettingsNumberType.Percent;
				break;
			case DashboardNumberFormattingType.Scientific:
				selectedFormatValue = FormatSettingsNumberType.Scientific;
				break;
			default:
				selectedFormatValue = FormatSettingsNumberType.Number;
				break;
			}
			if(!useDynamicPrecision || selectedFormatValue == FormatSettingsNumberType.Scientific)
			{
				return GetFormattedNumberValue(number, formattingSpec);
			}
			int origPrecision = formattingSpec.DecimalDigits;
			int dynPrecision = origPrecision;
			// Dynamic precision applies only when fewer than 2 decimals are configured. It also
			// needs either beta features on, or a non-Text MK format with a value of at least
			// 1000. Negative values never pass that second test because the signed number is
			// compared.
			if(origPrecision < 2 && SdkUtility.BetaFeaturesEnabled() ||
				(origPrecision < 2 && formattingSpec.MKFormat != CPMKFormattingType.Text && number >= 1000))
			{
				// get a dynamic precision back from the utils
				double scaled = CPMKFormattingUtils.MkValue(Math.Abs(number), formattingSpec.MKFormat);
				// Picks the smallest decimal count, from the configured one up to
				// MAX_DYNAMIC_DECIMAL_PLACES-1, at which the MK-scaled value has no fractional
				// part. If none fits, the last one tried is kept. For example, if MkValue gives
				// 1.5 with 0 configured: i=0 leaves 0.5, i=1 gives 15 with no residue, so 1
				// decimal is used.
				for(int i = origPrecision; i < MAX_DYNAMIC_DECIMAL_PLACES; i++) {
					double residual = Math.Abs(scaled * Math.Pow(10, i)) % 1;
					bool residualized = residual != 0.0;
					if(residualized && i >= MAX_DYNAMIC_DECIMAL_PLACES) {
						dynPrecision = MAX_DYNAMIC_DECIMAL_PLACES;
						break;
					}
					dynPrecision = i;
					if(!residualized) {
						break;
					}
				}
			}
			return ChartsUtility.LabelForValue(number,
											   formattingSpec.MKFormat,
											   selectedNegativeFormatValue,
											   FormatSettingsPositiveNumberMode.Normal,
											   selectedFormatValue,
											   dynPrecision,
											   formattingSpec.ShowGroupingSeparator,
											   formattingSpec.CurrencySymbol,
											   formattingSpec.Locale);
		}

		/// <summary>
		/// Resets the category link state, then searches for an action tied to the category
		/// dimension. That dimension is the Category of category specs, or the single column of a
		/// pivot spec; pivots with several columns yield nothing. The search stops at the first
		/// parameter that matches.
		/// </summary>
		private void UpdateCategoryAction() {
			CategoryAction = null;
			CategoryField = null;
			_categoryLinkValue = null;
			if (this.WidgetWrapper.Widget.ActionsModel != null && this.WidgetWrapper.Widget.ActionsModel.Actions.Count > 0) {

				VisualizationDataSpec dataSpec = this.WidgetWrapper.Widget.VisualizationDataSpec;
				DimensionColumnSpec dimCol = null;
				if (dataSpec is CategoryVisualizationDataSpec) {
					dimCol = ((CategoryVisualizationDataSpec)dataSpec).Category;
				} else if (dataSpec is SingleValueCategoryVisualizationDataSpec) {
					dimCol = ((SingleValueCategoryVisualizationDataSpec)dataSpec).Category;
				} else if (dataSpec is PivotVisualizationDataSpec) {
					PivotVisualizationDataSpec pvDataSpec = (PivotVisualizationDataSpec)dataSpec;
					// only supporting single row selection
					if (pvDataSpec.Columns.Count == 1) {
						dimCol = pvDataSpec.Columns[0];
					}
				}

				if (dimCol != null) {
					for (int i = 0; i < this.WidgetWrapper.Widget.ActionsModel.Actions.Count; i++) {
						Infragistics.ReportPlus.DashboardModel.Action action = this.WidgetWrapper.Widget.ActionsModel.Actions[i];
						for (int p = 0; p < action.Parameters.Count; p++) {
							ActionParameter param = action.Parameters[p];
							if (param.Value != null && param.Value.Equals(dimCol.Identifier)) {
								CategoryAction = action;
								CategoryField = param.Value;
								return;
							}
						}
					}
				}
			}
		}
		/// <summary>
		/// Hover variant without touch. With touch false, the earlier path still uses the 0.25 s
		/// delay unless instant interactions are on.
		/// </summary>
		protected void CreateAndDisplayAdorners(object item, double x, double y, bool isClick) {
			CreateAndDisplayAdorners(item, x, y, isClick, false);
		}

		/// <summary>
		/// Base always reports near, so the state-machine path treats every hit as a data point
		/// unless a subclass narrows it.
		/// </summary>
		protected virtual bool IsPointerNearDataPoint(double pointerX, double pointerY, object tooltipItems) {
			return true;
		}

		/// <summary>
		/// Entry point for showing tooltips. It does nothing for a null item or when no data is
		/// loaded. A click cancels any pending hover timer, closes the current popup and shows a
		/// fresh one immediately. Hover takes the state-machine path when actions on hover are
		/// enabled, otherwise the earlier delayed path.
		/// </summary>
		protected void CreateAndDisplayAdorners(object item, double x, double y, bool isClick, bool isTouch) {
			NativePoint tooltipPoint;

			if (item != null) {
				if (this.WidgetWrapper.Data != null) {
					tooltipPoint = GetTooltipOriginPoint(item, x, y);
					if (isClick) {
						if (_showAdornersTimer != null && _showAdornersTimer.IsActive) {
							_showAdornersTimer.Stop();
						}
						CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
						_popupId = null;
						DisplayTooltipHelper(item, x, y, tooltipPoint, isClick);
						this.InvalidateAdornments(item, x, y, true);
					} else {
						/* * * * * * * * * * * * * * * * * * * *
						 ************ NEW LOGIC ****************
						 * * * * * * * * * * * * * * * * * * * */
						if (_actionsOnHoverTooltipEnabled) {
							// The latest position is recorded before any early return, so a
							// pending _ttTimer always shows where the pointer is now.
							_ttLastDisplayItem = item;
							_ttLastDisplayX = x;
							_ttLastDisplayY = y;

							bool nearDataPoint = IsPointerNearDataPoint(x, y, item);

							if (_ttState == TOOLTIP_INITIAL) {
								// Show tooltip only when pointer is really near the data point
								if (nearDataPoint) {
									DisplayTooltipHelper(item, x, y, tooltipPoint, false);
									InvalidateAdornments(item, x, y, isClick);
									_ttState = TOOLTIP_EXPLORING;
								} else {
									// Pointer is not near a data point and tooltip is not shown -> nothing to do
									return;
								}
							} else if (_ttState == TOOLTIP_HOVER) {
								UnpinCrossharis();
								
								// Change state to TOOLTIP_EXPLORING only when is near a data point
								// For tooltips with enabled hover action do not close the tooltip, wait for the mouse to leave the chart
								if (nearDataPoint) {
									_ttState = TOOLTIP_EXPLORING;
								}
							}
								
							// Leaving the data point resets to INITIAL, drops the pending timer
							// and closes the tooltip. A later hit near data then shows one again
							// at once.
							if (!nearDataPoint) {
								// Restart grace timer if no data point is nearby
								_ttState = TOOLTIP_INITIAL;
								if (_ttTimer != null) {
									_ttTimer.Stop();
									_ttTimer = null;
								}
								ClosePopup(true);
							} else {
								// While on data, a 0.1 s one-shot timer redisplays the tooltip at
								// the last recorded position. The timer callback uses the
								// tooltipPoint captured at the call that started it.
								double timerDur = 0.1;
								if (_ttTimer == null) {
									_ttTimerStarted = NativeDateUtility.UtcNow();
									_ttTimer = new CPTimer(ContextId);
									_ttTimer.StartAndFireOnce(timerDur, new ExecutionBlock(() => {
										_ttTimer = null;
										if (_ttState == TOOLTIP_EXPLORING) {
											DisplayTooltipHelper(_ttLastDisplayItem, _ttLastDisplayX, _ttLastDisplayY, tooltipPoint, false);
											InvalidateAdornments(_ttLastDisplayItem, _ttLastDisplayX, _ttLastDisplayY, false);
										}
									}));
								} else {
									// Mouse events can outpace a timer that never gets to fire, so
									// the elapsed time is checked here instead. For example, a
									// move 150 ms after the start exceeds 100 ms, which stops the
									// timer and shows the tooltip now.
									if (!NativeNullableUtility.IsNullDateTime(_ttTimerStarted) &&
										NativeDateUtility.ToUnixTimeMillis(NativeDateUtility.UtcNow()) -
										NativeDateUtility.ToUnixTimeMillis(NativeNullableUtility.UnwrapDateTime(_ttTimerStarted)) > timerDur * 1000) {
										// If we pause on a single point the timer does not fire - catch this
										_ttTimer.Stop();
										_ttTimer = null;
										DisplayTooltipHelper(item, x, y, tooltipPoint, false);
										InvalidateAdornments(item, x, y, false);
									}
								}
							}
						} else {
						/* * * * * * * * * * * * * * * * * * * *
                         * * * * OLD LOGIC* * * * * * * * * *
						 * * * * * * * * * * * * * * * * * * * */
							// Optimization to make sure we don't try to reload tooltip if last point is same as current point.
							if (_lastTooltipPoint.X == tooltipPoint.X && _lastTooltipPoint.Y == tooltipPoint.Y) {
								// if we are showing no tooltip, don't reload
								if (!CanShowTooltips() && !isClick) {
									return;
								} else {
									// if we are showing tooltip and popup was being dismissed, don't reload
									// something odd could occur where the tooltip would be dismissed but left up here
									if (_popupId != null && CPPopupManager.Manager(ContextId).GetPopupManagerById(_popupId) != null) {
										return;
									}
								}
							}

							// Don't keep creating timer if we're already waiting on a timer for the same point.
							if (_timerInitiationPoint.X == tooltipPoint.X && _timerInitiationPoint.Y == tooltipPoint.Y) {
								return;
							}
							// Without instant mode, and not on touch, the tooltip waits 0.25 s,
							// and each new point restarts the timer. In instant mode or on touch
							// it shows at once. In both cases item must be a List<object> here, or
							// the cast throws.
							if (!_useInstantHoverInteractions && !isTouch) {
								_timerInitiationPoint = tooltipPoint;
								if (_showAdornersTimer == null) {
									_showAdornersTimer = new CPTimer(ContextId);
								}
								if (_showAdornersTimer.IsActive) {
									_showAdornersTimer.Stop();
								}
								_showAdornersTimer.StartAndFireOnce(0.25, new ExecutionBlock(() => {
									DisplayTooltipHelper(item, x, y, tooltipPoint, false);
									// per UX recommendation, use instant hover tooltips after a tooltip closes,
									// as long as a tooltip appeared on the last try.
									_useInstantHoverInteractions = ((List<object>)item).Count > 0;
									InvalidateAdornments(item, x, y, isClick);
								}));
							} else {
								DisplayTooltipHelper(item, x, y, tooltipPoint, false);
								_useInstantHoverInteractions = ((List<object>)item).Count > 0;
								InvalidateAdornments(item, x, y, isClick);
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Builds the tooltip content and then shows, updates or closes the popup. The content is
		/// title, tooltip rows, custom items from TooltipShowingBlock, and action items that appear
		/// for clicks or when actions on hover are enabled. Resetting _timerInitiationPoint and
		/// storing _lastTooltipPoint happens before the CanShowTooltips check, so the dedup state
		/// is updated even when nothing is shown.
		/// </summary>
		private void DisplayTooltipHelper(object item, double x, double y, NativePoint tooltipPoint, bool isClick) {
			_timerInitiationPoint = new NativePoint(-1, -1);
			_lastTooltipPoint = tooltipPoint;
			if(!CanShowTooltips() && !isClick) {
				return;
			}
			if (item != null) {
				IDataTableResult dataResult = this.WidgetWrapper.Data;
				if (dataResult != null) {
					// Reuses the popup manager when _popupId still resolves. Otherwise mgr is null
					// and a new popup will be created.
					CPPopupListManager mgr = _popupId != null ? (CPPopupListManager)CPPopupManager.Manager(ContextId).GetPopupManagerById(_popupId) : null;
					// the manager might have been closed by a mobile touch
					if(mgr == null && _popupId != null) {
						CleanPopup();
					}

					// Must run before the navigate actions are built, because they skip
					// CategoryAction.
					UpdateCategoryAction();
					string titleParent = GetTooltipParentTitle(item);
					string title = GetTooltipTitle(item);
					CPList tooltipData = ExtractToolTipInfo(item);
					int row = GetRowIndex(item);
					int col = GetLabelColumnIndex();
					TooltipShowingResult result = InterceptTooltipShowing(row, col);
					bool shouldShowTooltip = result.ShouldShowTooltip;
					_isClickTooltip = isClick;
					if (_actionsOnHoverTooltipEnabled || isClick) {
						CPList actions = new CPList();
						if (this.CanDrillUp(dataResult)) {
							Infragistics.ReportPlus.DashboardModel.Action ac = new Infragistics.ReportPlus.DashboardModel.Action();
							string drillUpLabel;
							VisualizationDataSpec dsp = this.WidgetWrapper.Widget.VisualizationDataSpec;
							if (DataSpevelviDex.IsSingleLevelDateHierarchy(dsp)) {
								drillUpLabel = DataSpevelviDex.GetSingleLevelDateHierarchyDrillUpLabel(dsp);
							} else {
                                // Use the second last label part, which is the heading of the parent level.
                                // If there is only one part, use it for the drill up label.
								List<object> labelParts = (List<object>)DataSpevelviDex.GetDrillLabelParts(this.ContextId, dsp, this.WidgetWrapper.Widget.Title, this.WidgetWrapper.Data);
								// Always drill up one level here even though the tooltip action is labeled as Drill Up.
								drillUpLabel = (string)labelParts[Math.Max(labelParts.Count - 2, 0)];
							}

							ac.ProcessedTitle = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DrillUpTo), "%@", drillUpLabel);
							actions.Add(new TooltipActionPopupItem(ContextId, ac, null, EMIcons.Icons().GetUpArrowIcon(), new CancellableObjectBlock((action) => {
								this.DrillUp(1);
								ClosePopup(true);
								return true;
							})));
						}
                        // identify drill down / filter titles
                        string title2use;

                        // Drill and filter titles prefer the parent title and fall back to the
                        // item title when the parent title is null or empty.
                        if (!CPStringUtility.IsNullOrEmpty(titleParent)) title2use = titleParent;
                        else title2use = title;
                        if (CanDrillDown(dataResult, col, row)) {
							RVOnboardingUtility.Utility(ContextId).TurnOffBubble(RVOnboardingBubbleType.Drilldown);
                            Infragistics.ReportPlus.DashboardModel.Action ac = new Infragistics.ReportPlus.DashboardModel.Action();
                            ac.ProcessedTitle = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DrillDownTo), "%@", title2use);
                            actions.Add(new TooltipActionPopupItem(ContextId, ac, null, EMIcons.Icons().GetDownArrowIcon(), new CancellableObjectBlock((action) => {
                                this.DrillDown(col, row);
                                ClosePopup(true);
                                return true;
                            })));
                        }
                        if (CanFilterBy(dataResult,col, row)) {
							//filterBy action
							Infragistics.ReportPlus.DashboardModel.Action ac = new Infragistics.ReportPlus.DashboardModel.Action();
                            ac.ProcessedTitle = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.FilterBy), "%@", title2use);
                            actions.Add(new TooltipActionPopupItem(ContextId, ac, null, EMIcons.Icons().GetFilterOutlineIcon(), new CancellableObjectBlock((action) => {
                                CrossFilter(col, row, CrossFilterActionType.FilterBy);
                                ClosePopup(true);
                                return true;
                            })));
                            // Cross-filter item states: OtherSelected adds an "Add" item with
                            // AddToFilter, and Selected adds a "Remove" item with
                            // RemoveFromFilter. OnlySelected adds nothing, because the separate if
                            // below excludes it. None adds nothing, because the outer if excludes
                            // it.
                            CrossFilterSelectedItemType itemSelectionType = GetItemSelectionType(row);
                            if (itemSelectionType != CrossFilterSelectedItemType.None) {
                                Infragistics.ReportPlus.DashboardModel.Action selectionAction = new Infragistics.ReportPlus.DashboardModel.Action();
                                CrossFilterActionType actionType = CrossFilterActionType.AddToFilter;
                                if (itemSelectionType == CrossFilterSelectedItemType.OtherSelected) {
                                    selectionAction.ProcessedTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Add) + " " + title2use;
                                } else if (itemSelectionType == CrossFilterSelectedItemType.Selected) {
                                    actionType = CrossFilterActionType.RemoveFromFilter;
                                    selectionAction.ProcessedTitle = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Remove) + " " + title2use;
                                } if (itemSelectionType != CrossFilterSelectedItemType.OnlySelected) {
                                    actions.Add(new TooltipActionPopupItem(ContextId, selectionAction, null, EMIcons.Icons().GetFilterOutlineIcon(), new CancellableObjectBlock((action) => {
                                        CrossFilter(col, row, actionType);
                                        ClosePopup(true);
                                        return true;
                                    })));
                                }
                            }
                        }

                        // we need to make sure widgets with the new dashboardmodel.model have an actions model that makes sense before continuing
                        if (this.WidgetWrapper.Widget.ActionsModel != null && row > -1) {
							// Every action becomes a link item when the model's trigger is
							// Navigate, except CategoryAction. Its title is expanded with field
							// values from this row, and a negative row adds none.
							for (int i = 0; i < this.WidgetWrapper.Widget.ActionsModel.Actions.Count; i++) {
								if (this.WidgetWrapper.Widget.ActionsModel.Trigger==DashboardActionTriggerType.Navigate) {
									Infragistics.ReportPlus.DashboardModel.Action a = this.WidgetWrapper.Widget.ActionsModel.Actions[i];
									if (a != this.CategoryAction) {
										a.ProcessedTitle = DashboardLinkingHelper.BuildTextWithFieldVariables(ContextId, dataResult, this.WidgetWrapper.Widget.VisualizationDataSpec, a.Title, row, false);
                                        actions.Add(new TooltipActionPopupItem(ContextId, a, null, EMIcons.Icons().GetLinkIcon(), new CancellableObjectBlock((action) => {
											this.LinkDashboard((Infragistics.ReportPlus.DashboardModel.Action)action, this.WidgetWrapper.Widget.ActionsModel.Trigger, this.WidgetWrapper.Data, this.WidgetWrapper.Widget.VisualizationDataSpec, row, null);
											return true;
										})));
									}
								}
							}
						}
						// Custom items from TooltipShowingBlock get the tooltip item height,
						// spacers excepted, and are appended after the data rows.
						CPList customItems = result.CustomItems;
						if (customItems != null) {
							for (int index = 0; index < customItems.Count; index++) {
								object customObj = customItems[index];
								if (!(customObj is CPPopupListItemSpacer) && customObj is CPPopupListItem) {
									((CPPopupListItem)customObj).ItemHeight = TooltipPopupItem.TootltipItemHeight;
								}
							}
							ArrayUtility.AddToCPReadOnlyList(tooltipData, customItems);
						}

						// Actions replace a null list and are appended directly to an empty one. A
						// non-empty list gets a spacer and a bold "Tools" label before the
						// actions.
						if (actions.Count > 0) {
							if (tooltipData == null)
								tooltipData = actions;
							else if (tooltipData.Count == 0)
								ArrayUtility.AddToCPReadOnlyList(tooltipData, actions);
							else {
								tooltipData.Add(new CPPopupListItemSpacer(ContextId, true));
								CPPopupListItemLabel lbl = new CPPopupListItemLabel(ContextId, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Tools), CurrentTheme.ItemBackgroundColor, true);
								lbl.FontSize = CurrentTheme.FontSizeSecondary;
								lbl.Font = CurrentTheme.BoldFont;
								lbl.ItemHeight = TooltipPopupItem.TootltipItemHeight;
								tooltipData.Add(lbl);
								ArrayUtility.AddToCPReadOnlyList(tooltipData, actions);
							}
						}
					}
					if (UseTooltipHeader()) {
						// A new header is made whenever no live popup exists. An existing header
						// is only retitled.
						if (_header == null || mgr == null) {
							_header = new TooltipPopupHeader(ContextId, title);
						} else {
							_header.SetTitle(title);
						}

						_header.Font = CurrentTheme.BoldFont;
						_header.SetColorOfIcon(GetTooltipHeaderIconColor(item));
					}
					tooltipData = UpdateTooltipItems(tooltipData);
					if (shouldShowTooltip && tooltipData != null) {
						if (CanDisplayEmptyTooltips() || tooltipData.Count > 0) {
							// State-machine popups are positioned from the chart-relative point.
							// Their hover callback cancels the clear timer and, on first entry,
							// switches to HOVER, pins crosshairs at _ttSavedPoint and drops the
							// pending _ttTimer.
							if (_actionsOnHoverTooltipEnabled && EnabledForActionsOnHoverTooltip(item)) {
								// Show and update tooltip
								bool horMove = _ttMouseMoveDirectionX == 1;
								bool vertMove = _ttMouseMoveDirectionY == 1;
								_ttSavedPoint = new NativePoint((float)x, (float)y);
								NativePoint relPoint = GetChartRelativePointFromPlotAreaPoint((float)x, (float)y);
								if (mgr == null) {
									// Create
									BeforeShowTooltip();
									mgr = new RVTooltipManager(this.GetTooltipRelativeView(item), tooltipData, _header, relPoint.X, relPoint.Y,
										new PointExecutionBlock((pointX, pointY) => {
											// On new tooltip hover
											// Cancel clear timer
											if (_clearInstantInteractionsTimer != null) {
												_clearInstantInteractionsTimer.Stop();
												_clearInstantInteractionsTimer = null;
											}
											// Pin cross-hairs
											if (_ttState != TOOLTIP_HOVER) {
												_ttState = TOOLTIP_HOVER;
												PinCrosshairs(_ttSavedPoint);
												if (_ttTimer != null) {
													_ttTimer.Stop();
													_ttTimer = null;
												}
											}
										}));
									((RVTooltipManager)mgr).HorizontalMovement = horMove;
									((RVTooltipManager)mgr).VerticalMovement = vertMove;
									_popupId = CPPopupManager.ShowPopup(GetTooltipRelativeView(item), mgr);
									UIUtility.SetPopUpAccessibilityName(ContextId, _popupId, "TooltipPopup");
									// On close, the hover tooltip reports AfterCloseTooltip(false)
									// and clears the popup id, header and last point.
									CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(_popupId, new ExecutionBlock(() => {
										AfterCloseTooltip(false);
										CleanPopup();
									}));
								} else {
									// Update
									mgr = (CPPopupListManager)CPPopupManager.Manager(ContextId).GetPopupManagerById(_popupId);
									if (mgr == null) {
										return;
									}
									((RVTooltipManager)mgr).UpdateItems(tooltipData);
									((RVTooltipManager)mgr).HorizontalMovement = horMove;
									((RVTooltipManager)mgr).VerticalMovement = vertMove;
									((RVTooltipManager)mgr).MovePopup(relPoint.X, relPoint.Y);
									if (_header != null) {
										_header.SetColorOfIcon(GetTooltipHeaderIconColor(item));
										_header.SetTitle(title);
										_header.TriggerSizeChanged();
									}
								}
							} else {
							/* * * * * * * * * * * * * * * * * * * *
                             * * * * OLD LOGIC* * * * * * * * * *
							 * * * * * * * * * * * * * * * * * * * */
								CPPopupPosition preferredLocation = GetTooltipPreferredPopupLocation(item, x, y);
								CPPopupPosition preferredSecondaryLocation = GetTooltipPreferredSecondaryPopupLocation(item, x, y);
								NativePoint secondaryOrigin = GetSecondaryTooltipOriginPoint(item, x, y);

								if (mgr != null) {
									mgr.UpdateItems(tooltipData);
									mgr.MovePopup(tooltipPoint.X, tooltipPoint.Y, secondaryOrigin.X, secondaryOrigin.Y, preferredLocation);

								} else {
									BeforeShowTooltip();
									mgr = new CPTooltipListPopupManager(GetTooltipRelativeView(item),
																		null, null, tooltipData, preferredLocation,
																		preferredSecondaryLocation, isClick, _header,
																		tooltipPoint.X, tooltipPoint.Y, secondaryOrigin.X, secondaryOrigin.Y, null,
																		new PointExecutionBlock((pointX, pointY) => {
																			ShowHoverAdorners(pointX, pointY, false);
																			}
																		));
									_popupId = CPPopupManager.ShowPopup(GetTooltipRelativeView(item), mgr);
									UIUtility.SetPopUpAccessibilityName(ContextId, _popupId, "TooltipPopup");
									// Closing a click tooltip keeps its state, turns instant
									// interactions on and starts the clear timer. Closing a hover
									// tooltip clears the popup state right away.
									CPPopupManager.Manager(this.ContextId).SubscribeToBeNotifiedWhenPopupCloses(_popupId, new ExecutionBlock(() => {
										AfterCloseTooltip(isClick);

										if (isClick) {

											_useInstantHoverInteractions = true;
											StartClearInstantInteractionsTimer();
										} else {

											CleanPopup();
										}
									}));
								}
							}
						} else if (mgr != null) {
							ClosePopup(true);
						}
					} else {
						if (mgr != null) {
							ClosePopup(true);
						}
					}
				}
			}
		}

		protected virtual bool EnabledForActionsOnHoverTooltip(object item) {
			// Can be overridden by a tooltip popup that needs different behavior
			return true;
		}

		/// <summary>
		/// A negative row or column suppresses the tooltip. Without a TooltipShowingBlock the
		/// tooltip is shown with no custom items; otherwise the block decides, given the hovered
		/// cell and every cell of its row.
		/// </summary>
		protected virtual TooltipShowingResult InterceptTooltipShowing(int rowIndex, int colIndex) {
			if(rowIndex < 0 || colIndex < 0) return new TooltipShowingResult(false, null);
			if (TooltipShowingBlock != null) {

				RVDataCell dataCell = CreateDataCell(this.WidgetWrapper.Data, rowIndex, colIndex);
				RVDataCell[] rowCells = CreateRowCells(rowIndex);


				return TooltipShowingBlock(this.WidgetWrapper.Widget, dataCell, rowCells);
			}

			return new TooltipShowingResult(true, null);
		}

		/// <summary>
		/// Builds one cell per column of the current data for the given row, in column order.
		/// </summary>
		private RVDataCell[] CreateRowCells(int rowIndex) {

			int colCount = DataTableResultHelper.GetColumnCount(this.WidgetWrapper.Data);
			RVDataCell[] retVal = new RVDataCell[colCount];

			for (int j = 0; j < colCount; j++) {
				retVal[j] = CreateDataCell(this.WidgetWrapper.Data, rowIndex, j);
			}

			return retVal;
		}

		protected virtual CPList UpdateTooltipItems(CPList items) {
			return items;
		}

		protected virtual bool CanDisplayEmptyTooltips() {
			return false;
		}

		/// <summary>
		/// In the editor it only shows a message. URL actions open the URL with field variables
		/// filled from the row, via WidgetLinkingUrlBlock when set. Other actions go to
		/// WidgetLinkingBlock, and if that does not handle them the target dashboard is requested
		/// with a progress indicator. The popup is always closed at the end.
		/// </summary>
		public void LinkDashboard(Infragistics.ReportPlus.DashboardModel.Action actionObj, DashboardActionTriggerType trigger, IDataTableResult data, VisualizationDataSpec vizSpec, int rowIndex, string categoryValue) {
			if (!this.IsInEditorView) {
				RVAnalyticsUtility.Instance(ContextId).LogLinkedDashboard();
                // The "<null>" category value is passed on as an empty string in
                // _categoryLinkValue, while WidgetLinkingBlock still receives the raw value.
                _categoryLinkValue = categoryValue == "<null>" ? "" : categoryValue;
                if (actionObj.Type == DashboardActionTargetType.Url) {
					int colIndex = GetLabelColumnIndex();
                    RVDataCell dataCell = CreateDataCell(this.WidgetWrapper.Data, rowIndex, colIndex);
                    RVDataCell[] rowCells = CreateRowCells(rowIndex);

                    if (WidgetLinkingUrlBlock != null) {

						string target = null;

						WidgetLinkingUrlBlock(actionObj.Url, target, this.WidgetWrapper.Widget, dataCell, rowCells, (url, urlTarget) => {
							NativeUIUtility.Utility().OpenUrl(DashboardLinkingHelper.BuildTextWithFieldVariables(this.ContextId, data, vizSpec, (string)url, rowIndex, true));
						});
					} else {
						NativeUIUtility.Utility().OpenUrl(DashboardLinkingHelper.BuildTextWithFieldVariables(ContextId, data, vizSpec, actionObj.Url, rowIndex, true));
					}
				} else {
					bool handled = false;
					if (WidgetLinkingBlock != null) {
						handled = WidgetLinkingBlock(actionObj, categoryValue, (targetDashboard, continueBlock) => {
							RetrievedDashboardForLinking((IDashboardDocument)targetDashboard, rowIndex, actionObj, trigger, data, vizSpec, (ObjectBlock)continueBlock);
						});
					}

					// Link context is stored in fields before registering, because
					// DashboardFileReceived may fire during registration and reads them.
					if (!handled) {
						_linkAction = actionObj;
						_linkIndex = rowIndex;
						_linkData = data;
						_linkVizSpec = vizSpec;
						_linkTrigger = trigger;
						_linkCancelled = false;
						_linkReceived = false;

						// Show progress while loading dashboard for navigation
						ProgressHelper.ShowProgress(this, null, () => {
							// On cancel
							CancelLinkedDashboardRequest();
						}, false, true);

						// Inject dashboard from this dashboard if it already exists here
						_listerDashboardId = DashboardLinkingHelper.GetTargetDashboardId(_linkAction);
						_listenerGuid = RVUtility.Utility(ContextId).RegisterForDashboardNotifications(_listerDashboardId, this);
						// When the file arrived synchronously, the guid was not yet stored when
						// DashboardFileReceived ran. This call is the one that unregisters.
						if (_linkReceived) {
							// If we get notification synchronously there is no need to stay registered
							// The ListenerGuid is not updated in this case
							UnregisterListener();
						}
					}
				}
			} else {
				CPPopupManager.NotifyErrorMessage(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ActionNotAvailableInEditor), null, null);
			}
			ClosePopup(true);
        }

		/// <summary>
		/// A null dashboard from the linking block is ignored. Otherwise the link popup is built
		/// with the current category field and link value.
		/// </summary>
		void RetrievedDashboardForLinking(IDashboardDocument targetDashboard, int index, Infragistics.ReportPlus.DashboardModel.Action action, DashboardActionTriggerType trigger, IDataTableResult data, VisualizationDataSpec vizSpec, ObjectBlock continueBlock) {
			if(targetDashboard == null) return;
			DashboardLinkingHelper.CreateDashboardLinkPopup(WidgetWrapper._dashboard, targetDashboard, action, trigger, data, vizSpec, index, CategoryField, _categoryLinkValue, continueBlock);
		}
		

		/// <summary>
		/// Closes the popup if one is tracked and resets popup state. It also stops and drops the
		/// pending delayed-tooltip timer.
		/// </summary>
		public void ClosePopup(bool animate) {
			if (_popupId != null) {
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, animate);
			}
			CleanPopup();
			if (_showAdornersTimer != null) {
				_showAdornersTimer.Stop();
				_showAdornersTimer = null;
			}
		}

		private void CleanPopup() {
			_popupId = null;
			_header = null;
			_lastTooltipPoint = new NativePoint(-1, -1);
		}

		// some subclasses (chart) want to pass through relative view to popup.
		// others (AgragiDataTable) don't.
		protected virtual CPViewBase GetTooltipRelativeView(object item) {
			return this;
		}


		
		/// <summary>
		/// Default side for tooltips. The secondary location mirrors it.
		/// </summary>
		protected virtual CPPopupPosition ToolTipPreferredPopupLocation() {
			return CPPopupPosition.RightOrLeft;
		}

		protected virtual NativePoint GetTooltipOriginPoint(object tooltipsObject, double x, double y) {
			return new NativePoint((float)x, (float)y);
		}

		protected virtual NativePoint GetSecondaryTooltipOriginPoint(object tooltipsObject, double x, double y) {
			return GetTooltipOriginPoint(tooltipsObject, x, y);
		}

		protected virtual CPPopupPosition GetTooltipPreferredPopupLocation(object tooltipsObject, double x, double y) {
			return ToolTipPreferredPopupLocation();
		}

		/// <summary>
		/// Mirrors the preferred side, so Left gives Right and Up gives Down. Combined values such
		/// as RightOrLeft are returned unchanged.
		/// </summary>
		protected virtual CPPopupPosition GetTooltipPreferredSecondaryPopupLocation(object tooltipsObject, double x, double y) {
			CPPopupPosition preferredPosition = GetTooltipPreferredPopupLocation(tooltipsObject, x, y);
			switch (preferredPosition) {
				case CPPopupPosition.Left:
					return CPPopupPosition.Right;
				case CPPopupPosition.Right:
					return CPPopupPosition.Left;
				case CPPopupPosition.Up:
					return CPPopupPosition.Down;
				case CPPopupPosition.Down:
					return CPPopupPosition.Up;
				default:
					return preferredPosition;
			}
		}

		protected virtual bool UseTooltipHeader() {
			return true;
		}

		protected virtual void AllowMultipleSelection(bool allow) {
			
		}

		/// <summary>
		/// Binding a wrapper immediately refreshes settings, theme, data and asset.
		/// </summary>
		public void SetWidget(WidgetWrapper w) {
			this.WidgetWrapper = w;
			this.Refresh();
		}

		/// <summary>
		/// Order is settings, theme, then data. DataUpdated runs only when data is already loaded,
		/// and LoadAsset only when a resource is set.
		/// </summary>
		public void Refresh() {
			if(this.WidgetWrapper != null) {
				this.ApplySettings();
				this.ApplyTheme();
				if (this.WidgetWrapper.Data != null) {
					this.DataUpdated();
				}
				if (this.WidgetWrapper.Resource != null) {
					this.LoadAsset();
				}
			}
		}

		public virtual void RefreshSettings() {

		}

		public DashboardTheme Theme { 
			get {
				return this.WidgetWrapper.Theme;
			}
		}

		/// <summary>
		/// Data is reloaded after a theme change so the content is redrawn with the new theme.
		/// </summary>
		public virtual void ThemeUpdated() {
			this.ApplyTheme();
			if (this.WidgetWrapper != null && this.WidgetWrapper.Data != null) {
				ReloadData();
			}
		}

		/// <summary>
		/// Only themed widgets get a background and label colours. A null ThemeId leaves both
		/// untouched.
		/// </summary>
		public virtual void ApplyTheme() {
			if(this.WidgetWrapper.ThemeId != null) {
				this.SetBackgroundColor(Theme.WidgetBackgroundColor.ConvertToNative());
				if(_noDataLabel != null) {
					_noDataLabel.SetTextColor(Theme.ResolveNativeColor(Theme.ForegroundColor));
					_noDataLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
				}
			}
		}

		public virtual void ApplySettings() {

		}

		public virtual void VisualizationLostFocus() {

		}

		/// <summary>
		/// A totals row does not count as data. One row plus totals gives RowCount 1, which is not
		/// above 1, so the result is false.
		/// </summary>
		protected virtual bool HasData() {
			if(this.WidgetWrapper != null && this.WidgetWrapper.Data != null) {
				var t = this.WidgetWrapper.Data.Table;
				int topIndex = t.HasTotalsRow() ? 1 : 0;
				return t.RowCount > topIndex;
			}
			return false;
		}

		protected virtual void ToggleNoData(bool hasData) {
			this._noDataLabel.IsHidden = hasData;
			this.LayoutLabel();
		}

		/// <summary>
		/// Centres the label in the view. For example, width 300 and label width 100 place it at x
		/// 100.
		/// </summary>
		private void LayoutLabel() {
			_noDataLabel.CalculateSizeToFit(CurrentWidth);
			double h = _noDataLabel.GetCalculatedHeight();
			double w = _noDataLabel.GetCalculatedWidth();
			MeasureView(_noDataLabel, (CurrentWidth - w) / 2, (CurrentHeight - h) / 2, w, h);
		}

		/// <summary>
		/// The watermark is created once, on the first resize with a type other than None. Each
		/// resize brings it to the front and fills the view, then closes any tooltip.
		/// </summary>
		public override void SizeChanged(double w, double h) {
			base.SizeChanged(w, h);
			this._noDataLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NoData));
			LayoutLabel();
			if(this.WatermarkType != DashboardWatermarkType.None && _backgroundView == null) {
				string watermarkLabel = RPUIUtility.GetWatermarkLabel(WatermarkType);
				_backgroundView = new CPWatermark(ContextId, watermarkLabel);
				_backgroundView.TextOpacity = 0.15;
				_backgroundView.Location = CPWatermarkLocation.Center;
				AddSubview(_backgroundView);
			}
			if(_backgroundView != null) {
				_backgroundView.BringToFront();
				_backgroundView.MeasureView(_backgroundView, 0, 0, w, h);
			}

			ClearAdornments(false);
		}

		public virtual void CrossFilterDeleted() {
			
		}

		// backup implementation for sub classes that do not want
		// to handle the cross filters selected values themselves
		public virtual void UpdateCrossFiltersSelectedItems(CPList selectedValues) { }

		protected virtual CPList GetSelectedSeriesItems() {
			return null;
		}

		/// <summary>
		/// None when nothing is selected, and OtherSelected when the row is not among the
		/// selection. Selected when it is among several, OnlySelected when it is the sole
		/// selection. Selected items must be RVDataChartSelectionItem wrapping
		/// DataVisualizationItemData, or the casts throw.
		/// </summary>
		private CrossFilterSelectedItemType GetItemSelectionType(int rowIndex) {
			CPList selectedSeriesItems = GetSelectedSeriesItems();
			CrossFilterSelectedItemType type = selectedSeriesItems != null && selectedSeriesItems.Count > 0 ? CrossFilterSelectedItemType.OtherSelected : CrossFilterSelectedItemType.None;
			if (selectedSeriesItems != null) {
				for (int i = 0; i < selectedSeriesItems.Count; i++) {
					if (((DataVisualizationItemData)((RVDataChartSelectionItem)selectedSeriesItems[i]).Item).Index == rowIndex) {
						return selectedSeriesItems.Count != 1 ? CrossFilterSelectedItemType.Selected : CrossFilterSelectedItemType.OnlySelected;
					}
				}
			}
			return type;
		}

		protected virtual void UpdateSelectedSeriesItems(CPList selectedValues) {
			
		}

		protected virtual void ClearSelectedSeriesItems() {
			
		}

		/// <summary>
		/// After reloading, the wrapper is marked loaded and told to refresh cross-filter
		/// selections.
		/// </summary>
		public void DataUpdated() {
			ReloadData();
			if (this.WidgetWrapper != null) {
				this.WidgetWrapper.AlreadyLoaded = true;
				this.WidgetWrapper.UdpdateCrossFiltersSelectedItems();
			}
		}

		public virtual void StateChanged() {
			ClearAdornments(false);
		}

		public virtual void LoadAsset() {
		}

		protected virtual void ReloadData() {
			this.ToggleNoData(true);
		}

		public virtual void ResetVisualization(bool hard) {
			
		}

		public float VisualizationAnimationDuration {
			get {
				return ANIMATION_DURATION;
			}
		}

		/// <summary>
		/// Stacked bar and stacked column charts allow 100 series, and every other type allows 30.
		/// </summary>
		public int MaxNumberOfSeries { 
			get {
				VisualizationType type = this.WidgetWrapper.WidgetType;
				if (type == VisualizationType.StackedBarChart || type == VisualizationType.StackedColumnChart) {
					return 100;
				}

				return 30;
			}
		}

		public bool HasWidgetWrapper() {
			return this.WidgetWrapper != null;
		}

		public void ReloadDataFromDataLayer(bool notifyLoadingState) {
			this.WidgetWrapper.LoadDataFromDataLayer(notifyLoadingState, DataUpdatedBlock, ErrorUpdatingDataBlock);
		}

		public virtual bool NeedsTransparentBackgroundWhenLoading() {
			return false;
		}

		/// <summary>
		/// A clone of the widget is stored in WidgetCopy before the spec is changed. The delegate
		/// hears about it only when at least one level was drilled, and data is reloaded even for 0
		/// levels.
		/// </summary>
		public virtual void DrillUp(int levels) {
			RVAnalyticsUtility.Instance(ContextId).LogDrilledUp();
			this.WidgetWrapper.WidgetCopy = (Infragistics.ReportPlus.DashboardModel.Widget)this.WidgetWrapper.Widget.Clone();
			for (int i = 0; i < levels; i++) {
				DataSpevelviDex.DrillUp(ContextId, this.WidgetWrapper.Widget.VisualizationDataSpec);
			}
			if (levels > 0 && this.WidgetWrapper.WidgetDelegate != null) {
				this.WidgetWrapper.WidgetDelegate.WidgetDrilledUp();
			}
			this.ReloadDataFromDataLayer(true);
		}

		/// <summary>
		/// Same snapshot as DrillUp. The reload is started before the delegate is notified.
		/// </summary>
		protected virtual void DrillDown(int colIndex, int rowIndex) {
			RVAnalyticsUtility.Instance(ContextId).LogDrilledDown();
			this.WidgetWrapper.WidgetCopy = (Infragistics.ReportPlus.DashboardModel.Widget)this.WidgetWrapper.Widget.Clone();
			DataSpevelviDex.DrillDown(this.WidgetWrapper.Widget.VisualizationDataSpec, this.WidgetWrapper.Data, colIndex, rowIndex);
			this.ReloadDataFromDataLayer(true);
			if (this.WidgetWrapper.WidgetDelegate != null) {
				this.WidgetWrapper.WidgetDelegate.WidgetDrilledDown();
			}
		}

		protected virtual void UpdateSeriesItemSelection(int rowIndex, bool removeFilter) {
			
		}

		/// <summary>
		/// Only acts when a delegate exists. FilterBy replaces the selection, so it clears it
		/// first. Add and Remove adjust it before the delegate fires.
		/// </summary>
		protected virtual void CrossFilter(int colIndex, int rowIndex, CrossFilterActionType filterAction) {
			this.AllowMultipleSelection(true);
			if (this.WidgetWrapper.WidgetDelegate != null) {
				bool remove = filterAction == CrossFilterActionType.RemoveFromFilter;
				if (filterAction == CrossFilterActionType.FilterBy) {
					ClearSelectedSeriesItems();
				}
				this.UpdateSeriesItemSelection(rowIndex, remove);
				this.WidgetWrapper.WidgetDelegate.WidgetCrossFilterFired(rowIndex, colIndex, filterAction);
			}
		}

		/// <summary>
		/// Negative rows are ignored. WidgetClickedBlock is invoked without a null check, so it
		/// must be assigned before clicks reach here.
		/// </summary>
		protected void WidgetClicked(int row, int col) {
			if (row < 0) {
				return;
			}
			RVDataCell dataCell = CreateDataCell(this.WidgetWrapper.Data, row, col);

			int colCount = DataTableResultHelper.GetColumnCount(this.WidgetWrapper.Data);
			RVDataCell[] rowCells = new RVDataCell[colCount];
			for (int i = 0; i < colCount; i++) {
				rowCells[i] = CreateDataCell(this.WidgetWrapper.Data, row, i);
			}

			this.WidgetClickedBlock(this.WidgetWrapper.Widget, dataCell, rowCells);
		}

		/// <summary>
		/// A negative column gives an empty cell. A negative row keeps the column's name and label
		/// with no value.
		/// </summary>
		protected RVDataCell CreateDataCell(IDataTableResult data, int rowIndex, int columnIndex) {
			if (columnIndex < 0) {
				return new RVDataCell(null, null, "", "");
			}
			TableColumn column = DataTableResultHelper.GetColumnAtIndex(this.WidgetWrapper.Data, columnIndex);
			if (rowIndex < 0) {
				// If there is an no point under the cursor, column is still passed as an argument.
				return new RVDataCell(null, null, column.Name, column.Label);
			}

			object valueObj = DataTableResultHelper.GetCellValue(this.WidgetWrapper.Data, rowIndex, columnIndex);
			string formattedValue = DataTableResultHelper.GetCellFormattedValue(this.WidgetWrapper.Data, rowIndex, columnIndex);
			return new RVDataCell(valueObj, formattedValue, column.Name, column.Label);
		}

		#region IDashboardFileDelegate implementation

		/// <summary>
		/// Ignored after cancellation. Otherwise it builds the link popup, whose completion hides
		/// the progress indicator, and stops listening.
		/// </summary>
		public void DashboardFileReceived(IDashboardDocument file, bool isExternal) {

			if (_linkCancelled) {
				return;
			}
			_linkReceived = true;

			BaseVisualization relativeView = this;

			DashboardLinkingHelper.CreateDashboardLinkPopup(WidgetWrapper._dashboard, file, _linkAction, _linkTrigger, _linkData, _linkVizSpec, _linkIndex, CategoryField, _categoryLinkValue, () => {
				ProgressHelper.HideProgress(relativeView, true);
			});

			UnregisterListener();
		}

		/// <summary>
		/// The target dashboard could not be loaded, so progress is hidden, a not-found message
		/// shown and the listener removed.
		/// </summary>
		public void DashboardFileRequestFailed(string fileId, CloudError error) {
			// Dashboard doesn't exist - hide progress and show notification
			ProgressHelper.HideProgress(this, true);
			CPPopupManager.NotifyErrorMessage(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LinkedDashboardNotFound), null, null);
			UnregisterListener();
		}

		/// <summary>
		/// The user cancelled from the progress indicator. Setting the flag makes a later
		/// DashboardFileReceived do nothing.
		/// </summary>
		void CancelLinkedDashboardRequest() {
			_linkCancelled = true;
			ProgressHelper.HideProgress(this, true);
			UnregisterListener();
		}

		public void DashboardFileRemoved(string fileId) {
			//dashboard was removed! 
			//but since we got the file already we won't do anything
		}

		private void UnregisterListener() {
			if (_listerDashboardId != null && _listenerGuid != null) {
				RVUtility.Utility(ContextId).UnregisterDashboardNotifications(_listenerGuid, _listerDashboardId);
				_listerDashboardId = _listenerGuid = null;
			}
		}
		#endregion

		/// <summary>
		/// Releases the notification listener and both timers, and closes any popup without
		/// animation.
		/// </summary>
		public override void Unload() {
			base.Unload();
			UnregisterListener();
			if(_clearInstantInteractionsTimer != null) {
				_clearInstantInteractionsTimer.Stop();
				_clearInstantInteractionsTimer = null;
			}
			if(_showAdornersTimer != null) {
				_showAdornersTimer.Stop();
				_showAdornersTimer = null;
			}
			if(_popupId != null) {
				CPPopupManager.Manager(ContextId).ClosePopup(_popupId, false);
				_popupId = null;
			}
		}

		protected virtual int GetTooltipHeaderIconColor(object tooltipsObject) {
			return -1;
		}

		/// <summary>
		/// Records pointer direction, then skips everything while the wrapper suspends adornments.
		/// A hit stops the clear timer and shows tooltips. A miss starts the clear timer. It
		/// returns the items found, or null when suspended.
		/// </summary>
		protected object ShowHoverAdorners(double x, double y, bool isTouch) {
			UpdateMousePosition(x, y);

			if (this.WidgetWrapper != null && this.WidgetWrapper.SuspendAdornments) {
				return null;
			}
			CPList tooltips = GetTooltipItemsAtPoint(x, y);
			if (tooltips != null && tooltips.Count > 0) {
				if (_clearInstantInteractionsTimer != null && _clearInstantInteractionsTimer.IsActive) {
					_clearInstantInteractionsTimer.Stop();
				}
				RemoveNullTooltipObjects(tooltips);
				CreateAndDisplayAdorners(tooltips, x, y, false, isTouch);
			} else {
				StartClearInstantInteractionsTimer();
			}

			return tooltips;
		}

		protected void UpdateMousePosition(double x, double y) {
			// Calculate mouse move direction
			int nx = (int)x;
			if (nx != _ttLastX) {
				_ttMouseMoveDirectionX = nx > _ttLastX ? 1 : -1;
			}
			_ttLastX = nx;

			int ny = (int)y;
			if (ny != _ttLastY) {
				_ttMouseMoveDirectionY = ny > _ttLastY ? 1 : -1;
			}
			_ttLastY = ny;
		}

		public virtual void ClearAdornments(bool animate) {
			ClosePopup(animate);
		}

		protected virtual void InvalidateAdornments(object items, double x, double y, bool isClick) {
			
		}

		protected virtual bool CanShowTooltips() {
			return true;
		}

		/// <summary>
		/// Cancels any pending delayed tooltip and forgets its point. An already running clear
		/// timer is not restarted, so repeated calls keep the first deadline.
		/// </summary>
		protected void StartClearInstantInteractionsTimer() {
			if (_showAdornersTimer != null && _showAdornersTimer.IsActive) {
				_timerInitiationPoint = new NativePoint(-1, -1);
				_showAdornersTimer.Stop();
			}
			if (_clearInstantInteractionsTimer == null) {
				_clearInstantInteractionsTimer = new CPTimer(ContextId);
			}
			if (_clearInstantInteractionsTimer.IsActive) {
				return;
			}
			_clearInstantInteractionsTimer.StartAndFireOnce(0.25, () => {
				_useInstantHoverInteractions = false;
				ClearAdornments(true);
			});
		}

		/// <summary>
		/// Same prelude as StartClearInstantInteractionsTimer, but it clears instant mode and
		/// adornments immediately. A clear timer that is already running makes it do nothing.
		/// </summary>
		protected void StartClearMobileInteractionsForZoom() {
			if (_showAdornersTimer != null && _showAdornersTimer.IsActive) {
				_timerInitiationPoint = new NativePoint(-1, -1);
				_showAdornersTimer.Stop();
			}
			if (_clearInstantInteractionsTimer == null) {
				_clearInstantInteractionsTimer = new CPTimer(ContextId);
			}
			if (_clearInstantInteractionsTimer.IsActive) {
				return;
			}
				_useInstantHoverInteractions = false;
				ClearAdornments(true);
		}

		/// <summary>
		/// Hover and move go to ShowHoverAdorners. Leaving the canvas starts the clear timer unless
		/// a click tooltip is open. Touch-up shows a click-style touch tooltip only in instant
		/// mode.
		/// </summary>
		public void HookupAdornerEvents(ChartBase chart) {
			chart.AddUpdateAdornmentsHandler((x, y, isTouch) => {
				ShowHoverAdorners(x, y, isTouch);
			});
			chart.AddCanvasMouseLeaveHandler((x, y, isTouch) => {
				if (!_isClickTooltip) {
					StartClearInstantInteractionsTimer();
				}
			});
			chart.AddUpdateAdornmentsOnTouchUpHandler((x, y) => {
				if (_useInstantHoverInteractions) {
					CPList tooltips = GetTooltipItemsAtPoint(x, y);
					RemoveNullTooltipObjects(tooltips);
					CreateAndDisplayAdorners(tooltips, x, y, true, true);
				}
			});
		}

		protected virtual bool CanDrillUp(IDataTableResult data) {
			return DataSpevelviDex.CanDrillUp(this.WidgetWrapper.Widget.VisualizationDataSpec, data);
		}

		protected virtual bool CanDrillDown(IDataTableResult data, int colIndex, int rowIndex) {
			return rowIndex >= 0 && colIndex >= 0 && DataSpevelviDex.CanDrillDown(this.WidgetWrapper.Widget, data, colIndex, rowIndex);
		}

		protected virtual bool CanFilterBy(IDataTableResult data, int colIndex, int rowIndex) {
			// Needs cross-filtering available, a valid row and column, a non-null cell value and a
			// row that is not a total.
			return CanFilterBy() && rowIndex >= 0 && colIndex >= 0 && data.Table.GetCell(rowIndex, colIndex).Value != null && IsTotalRow(rowIndex) == false;
		}

		/// <summary>
		/// Requires a delegate with cross-filtering enabled and a tabular data spec. It is disabled
		/// while the widget is maximized.
		/// </summary>
		protected virtual bool CanFilterBy() {
			return this.WidgetWrapper.WidgetDelegate != null && this.WidgetWrapper.WidgetDelegate.CrossFilteringEnabled()
				&& this.WidgetWrapper.Widget.DataSpec.IsTabular
				&& !IsMaximized;
		}

		protected virtual void BeforeShowTooltip() {
		}

		protected virtual void AfterCloseTooltip(bool isClickTooltip) {

		}


		public virtual void Flush() {
		}

		public virtual bool IsReadyToRender() {
			return true;
		}

		protected virtual bool IsTotalRow(int rowIndex) {
			return false;
		}

		protected string GetTotalTooltipTitle() {
			return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Total);
		}

		protected virtual NativePoint GetChartRelativePointFromPlotAreaPoint(float x, float y) {
			return new NativePoint(x, y);
		}

		protected virtual void PinCrosshairs(NativePoint p) {
		}

		protected virtual void UnpinCrossharis() {
		}
	}
}
