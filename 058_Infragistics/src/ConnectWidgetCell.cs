/*
 * Shows one widget as a grid cell and lets the user connect a dashboard global filter to it.
 * DataSet reads the ConnectWidgetCellInfo held in Data, loads the thumbnail and calls
 * ConnectedStateChanged. That method switches the bottom strip between a Connect button and a
 * "source, operator, target" summary built from the widget's bindings, then lays the cell out
 * again. A click on an unconnected cell, or on Connect, runs ConnectFilter, which reuses or
 * creates a binding and reports the change. A click on a connected cell hands the info to
 * editWidgetConnectionAction. SizeChanged depends on the icon visibility that
 * ConnectedStateChanged sets.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	/// <summary>
	/// Per-cell data. The cell reads isFilterConnectedToWidget on each click and on each state
	/// refresh, and ConnectFilter writes both it and binding.
	/// </summary>
	public class ConnectWidgetCellInfo
	{
		[Weak]
		public Widget widget;
		[Weak]
		public IDashboardDocument dashboard;
		public FilterInfoSnapshot snapshot;
		public ObjectBlock editWidgetConnectionAction;
		public ObjectBlock connectionStateChangedAction;
		public string displayedField;
		public GlobalFilter filter;
		public Field field;
		public Binding binding;
		public string vizName;
		public bool isFilterConnectedToWidget = false;
	}
	
	public class ConnectWidgetCell : CPGridViewCellBase
	{
		private CPView _thumbBorder;
		private DynamicWidgetThumbnail _thumbnail;
		private CPIconLabelButton _connectButton;
		private CPOverflowLabel _fieldLabel;
		private CPOverflowLabel _sourceFieldLabel;
		private CPOverflowLabel _targetFieldLabel;
		private PathIconView _filterIconView;
		private PathIconView _operatorIconView;
		private CPViewBase _bottomView;
		private CPIconLabelButton _overflow;

        public ConnectWidgetCell(string contextId, string cellId)
            : base(contextId, cellId)
        {

            SetCornerRadius(CurrentTheme.ItemCornerRadius);
            SetBorderWidth(CurrentTheme.BorderWidth1);
            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            ClipToBounds = true;

            // Once connected, a click opens the connection editor. Otherwise it tries to connect
            // directly, just as the Connect button does.
            AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				var cdata = (ConnectWidgetCellInfo) Data;
				if (cdata.isFilterConnectedToWidget)
				{
				    cdata.editWidgetConnectionAction(cdata);
				}
				else
				{
				    ConnectFilter();
				}
			}));
			
			_fieldLabel = new CPOverflowLabel(ContextId);
			_fieldLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
			_fieldLabel.SetFont((float)CurrentTheme.FontSizeBody, CurrentTheme.RegularFont);
			AddSubview(_fieldLabel);
			
			_overflow = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.IconOnly);
			_overflow.SetIcon(EMIcons.Icons().GetOverflowIcon());
			// Stays hidden until ConnectedStateChanged finds the cell connected.
			_overflow.IsHidden = true;
			_overflow.AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				ShowPopup(_overflow);
			}));
			AddSubview(_overflow);

			_thumbBorder = new CPView(ContextId);
			_thumbBorder.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_thumbBorder.ClipToBounds = true;
			AddSubview(_thumbBorder);
			
			_thumbnail = new DynamicWidgetThumbnail(ContextId);
			_thumbnail.HideBorder = true;
			_thumbBorder.AddSubview(_thumbnail);

			_bottomView = new CPViewBase(ContextId);
			_bottomView.SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			AddSubview(_bottomView);

			_sourceFieldLabel = new CPOverflowLabel(ContextId);
			_sourceFieldLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
			// Placeholder text, which ConnectedStateChanged replaces when the cell is connected.
			_sourceFieldLabel.SetText("text");
			_sourceFieldLabel.SetTextAlignment(TextAlignment.Left);
			_sourceFieldLabel.SetTextColor(CurrentTheme.AccentColor.Native);
			_bottomView.AddSubview(_sourceFieldLabel);

			_targetFieldLabel = new CPOverflowLabel(ContextId);
			_targetFieldLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
			_targetFieldLabel.SetText("text");
			_targetFieldLabel.SetTextAlignment(TextAlignment.Left);
			_targetFieldLabel.SetTextColor(CurrentTheme.AccentColor.Native);
			_bottomView.AddSubview(_targetFieldLabel);

			_filterIconView = new PathIconView(this.ContextId);
			_filterIconView.SetIcon(EMIcons.Icons().GetFilterIcon());
			_filterIconView.IconColor = CurrentTheme.AccentColor.Native;
			_filterIconView.OutlineOnly = false;
			_filterIconView.IsHidden = true;
			_bottomView.AddSubview(_filterIconView);

			_operatorIconView = new PathIconView(this.ContextId);
			_operatorIconView.IconColor = CurrentTheme.AccentColor.Native;
			_operatorIconView.OutlineOnly = false;
			_operatorIconView.IsHidden = true;
			_bottomView.AddSubview(_operatorIconView);

			_connectButton = new CPIconLabelButton(ContextId, CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.LabelOnly);
			_connectButton.SetIcon((PathIcon) null);
			_connectButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Connect));
			_bottomView.AddSubview(_connectButton);
			_connectButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				ConnectFilter();
			}));
		}
        
		
		/// <summary>
		/// Lays out a header row of height hitSize, the thumbnail in the middle and a bottom strip
		/// of height hitSize. The Connect button and the filter summary share the bottom strip, and
		/// only visibility decides which one shows. The title text is also refreshed from vizName
		/// on every layout.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
						
			var cellInfo = ((ConnectWidgetCellInfo) Data);
			_fieldLabel.SetText(cellInfo.vizName);
			UIUtility.SetAccessibilityName(_fieldLabel, "fieldLabel_", cellInfo.vizName);
			UIUtility.SetAccessibilityName(_overflow, "overflowButton_", "ConnectWidget_", cellInfo.vizName);

			double hmargin = CurrentTheme.Padding3;
			double margin = CurrentTheme.Padding10;
			double header = CurrentTheme.Padding40;
			double hitSize = CurrentTheme.MediumHitSize;
			double buttMargin = CurrentTheme.Padding20;

			double y = 0;

			_fieldLabel.CalculateSize(w);
			double fleft = NativeUtil.GetCalculatedHeight(_fieldLabel);
			
			MeasureView(_fieldLabel, margin, hitSize / 2 - fleft / 2, w - hitSize, fleft);
			
			y += hitSize;
			
			_overflow.CalculateSizeToFit();
			double ow = NativeUtil.GetCalculatedWidth(_overflow);
			double oh = NativeUtil.GetCalculatedHeight(_overflow);
					
			MeasureView(_overflow, w - ow - hmargin, hitSize / 2 - oh / 2, ow, oh);
			
			// The thumbnail gets whatever is left between the two hitSize rows. For example, with
			// h = 200 and hitSize = 44 it is 112 high.
			MeasureView(_thumbBorder, margin, y, w - margin * 2, h - y - hitSize, 1);
			// A thumbnail disabled by ConnectedStateChanged, meaning the cell is not connected, is
			// drawn at DisabledOpacity.
			_thumbBorder.MeasureView(_thumbnail, 0, 0, w - margin * 2, h - y - hitSize, _thumbnail.IsDisabled() ? CurrentTheme.DisabledOpacity : CurrentTheme.RestOpacity);
			
			MeasureView(_bottomView, margin, h-hitSize, w - margin * 2, hitSize);
            double bw = w - margin * 2;
			_bottomView.MeasureView(_filterIconView, 0,  hitSize / 2 - buttMargin / 2 , buttMargin, buttMargin);
			
			_bottomView.MeasureView(_connectButton, 0, margin, bw, hitSize - margin * 2);
			
			double normalMargin = margin* 1;
			// Width shared by the source and target labels. It is the strip width minus the
			// filter-icon slot (buttMargin), the operator icon (normalMargin) and the hmargin on
			// each side of that icon. Each label is first measured against half of it.
			double textBW = bw - buttMargin - hmargin * 2 - normalMargin;
			
			_sourceFieldLabel.CalculateSize(textBW/2);
			_targetFieldLabel.CalculateSize(textBW/2);
			
			double sw = NativeUtil.GetCalculatedWidth(_sourceFieldLabel);
			double sh = NativeUtil.GetCalculatedHeight(_sourceFieldLabel);

			double tw = NativeUtil.GetCalculatedWidth(_targetFieldLabel);
			double th = NativeUtil.GetCalculatedHeight(_targetFieldLabel);
			
						
			double currentOffset = buttMargin;
			double firstTextWidthUsed = textBW/2;
			// The operator icon is hidden when the cell is unconnected or the summary needs one
			// label only. In that case only the source label is placed, at its natural width, and
			// the target label is left unpositioned.
			if(_operatorIconView.IsHidden)
			{
				_bottomView.MeasureView(_sourceFieldLabel, currentOffset, hitSize / 2 - sh / 2, sw, sh);
				return;
			}
			
			// The source fits in its half, so it keeps its own width and the target gets
			// everything else.
			if(sw <= textBW/2)
			{
				_bottomView.MeasureView(_sourceFieldLabel, currentOffset, hitSize / 2 - sh / 2, sw, sh);
				firstTextWidthUsed = sw;
				currentOffset += sw;
			}
			else
			{
				// The source overflows its half, so it borrows only the space the target does not
				// need. With textBW = 200, sw = 140 and tw = 90, targetFreeSpace is 10, so the
				// source gets 110 and the target gets 90. With tw = 60 the source gets 140 and the
				// target gets 60.
				double remainingSpace = sw - textBW/2;
				double targetFreeSpace = Math.Max(0, textBW/2 - tw);
				firstTextWidthUsed = textBW/2 + (remainingSpace >= targetFreeSpace? targetFreeSpace: remainingSpace);
				_bottomView.MeasureView(_sourceFieldLabel, currentOffset, hitSize / 2 - sh / 2, firstTextWidthUsed, sh);
				currentOffset += firstTextWidthUsed;
			}
	
			
			// A square operator icon of side normalMargin, centred vertically, with hmargin before
			// and after it.
			_bottomView.MeasureView(_operatorIconView, currentOffset + hmargin, hitSize/2 - normalMargin/2, normalMargin, normalMargin);
			currentOffset += hmargin*2+normalMargin;
			
			_bottomView.MeasureView(_targetFieldLabel, currentOffset, hitSize / 2 - th / 2, textBW - firstTextWidthUsed, th);
		}
		
		
		/// <summary>
		/// Shows progress, then looks for an existing binding between the widget and the snapshot's
		/// filter. If there is none, it tries to create one against cdata.filter. If creation
		/// fails, it opens the editor and hides progress instead. The binding is stored and
		/// ConnectedStateChanged(true) runs on every path, including when no binding was created.
		/// </summary>
		private void ConnectFilter()
		{
			ProgressHelper.ShowProgress(this);
			
			var cdata = (ConnectWidgetCellInfo)Data;
			var sfilter = (GlobalFilter)cdata.snapshot.GetFilter();
			var binding = FiltersUtility.GetBinding(cdata.widget, sfilter);
			if (binding == null)
			{
				binding = FiltersUtility.CreateWidgetToGlobalFilterBinding(cdata.widget, cdata.filter);
				if (binding == null)
				{
					cdata.editWidgetConnectionAction(cdata);
					ProgressHelper.HideProgress(this, false);
				}
				else
				{
					// Registers the new binding on the widget's DataSpec before the cell is marked
					// connected.
					cdata.widget.DataSpec.Bindings.Bindings.Add(binding);
					cdata.isFilterConnectedToWidget = true;
				}
			}
			else
				cdata.isFilterConnectedToWidget = true;
			
			cdata.binding = binding;
			ConnectedStateChanged(true);
		}

		/// <summary>
		/// Runs when new Data is assigned. It passes update = false, so loading a cell refreshes
		/// the UI without firing connectionStateChangedAction.
		/// </summary>
		protected override void DataSet()
		{
			base.DataSet();
			
			var cellInfo = (ConnectWidgetCellInfo) Data;
			_thumbnail.SetModel(null, cellInfo.widget, cellInfo.dashboard);
			
			UIUtility.SetAccessibilityName(_connectButton, "connectButton_", cellInfo.vizName);
			ConnectedStateChanged(false);
            SizeChanged(CurrentWidth, CurrentHeight);
		}
		
		/// <summary>
		/// Syncs every control's visibility with isFilterConnectedToWidget and, when connected,
		/// builds the summary text from the widget's first and second bindings. The update flag
		/// decides whether connectionStateChangedAction receives the widget.
		/// </summary>
		public void ConnectedStateChanged(bool update)
		{
			var cellInfo = (ConnectWidgetCellInfo) Data;
			var isConnected = cellInfo.isFilterConnectedToWidget;
			_connectButton.IsHidden = isConnected;
			_sourceFieldLabel.IsHidden = !isConnected;
			_targetFieldLabel.IsHidden = !isConnected;
			
			
			_filterIconView.IsHidden = !isConnected;
			_operatorIconView.IsHidden = !isConnected;
			_overflow.IsHidden = !isConnected;
			//update the UI
			if(isConnected)
			{
				string sourceText = "";
				string targetText = "";
				
				//widget setting
				{
					_thumbnail.Enable();
					// Ends the progress indicator that ConnectFilter started.
					ProgressHelper.HideProgress(this, true);
					var sfilter = (GlobalFilter)cellInfo.snapshot.GetFilter();
					var binding1 = FiltersUtility.GetBinding(cellInfo.widget, sfilter);
					var binding2 = FiltersUtility.Utility(ContextId).GetSecondBinding(cellInfo.widget, sfilter);
					
					// No binding was found, so only a prompt is shown in the source label.
					if (binding1 == null)//configure your connection
					{
						sourceText = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConfigureYourConnection);
						_targetFieldLabel.IsHidden = true;
						_operatorIconView.IsHidden = true;
					}
					else if (binding2 != null &&
					         binding1.Source is ParameterBindingSource &&
					         binding2.Source is ParameterBindingSource &&
					         binding1.Target is DateGlobalFilterBindingTarget)
					{
						// Two parameter sources feeding a date filter are shown together in one
						// label, for example "[From, To]", with no target.
						sourceText = "[" + ((ParameterBindingSource) binding1.Source).ParameterName + ", " + ((ParameterBindingSource) binding2.Source).ParameterName + "]";
						_targetFieldLabel.IsHidden = true;
						_operatorIconView.IsHidden = true;
					}
					else
					{
						if (binding1.Source is FieldBindingSource)
						{
							var fieldName = ((FieldBindingSource) binding1.Source).FieldName;
							// Tabular data specs give a display name for the field, and other
							// specs show the raw field name.
							sourceText = cellInfo.widget.DataSpec is TabularDataSpec
								? ((TabularDataSpec) cellInfo.widget.DataSpec).GetFieldDisplayName(fieldName)
							    : fieldName;
						}
						else if (binding1.Source is ParameterBindingSource)
						{ 
							sourceText = ((ParameterBindingSource)binding1.Source).ParameterName;
						}
						// A date-range operator is written as a suffix on the source text, and the
						// target is hidden.
						if(binding1.Operator == DashboardGlobalFilterBindingOperatorType.InDateRange)
						{
							sourceText +=" " + NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InDateRange);
							_targetFieldLabel.IsHidden = true;
							_operatorIconView.IsHidden = true;
						}
						else if (binding1.Operator == DashboardGlobalFilterBindingOperatorType.Contains)
							_operatorIconView.SetIcon(EMIcons.Icons().GetContainsIcon());
						else if (binding1.Operator == DashboardGlobalFilterBindingOperatorType.Equals)
							_operatorIconView.SetIcon(EMIcons.Icons().GetEqualsIcon());
						
						// The target text is a field display name, a date filter name (falling
						// back to a localized label) or a global variable name, depending on the
						// target type.
						if (binding1.Target is DataBasedGlobalFilterBindingTarget)
						{
							var globalFilterFieldName = ((DataBasedGlobalFilterBindingTarget) binding1.Target).GlobalFilterFieldName;
							targetText = sfilter is TabularGlobalFilter
								? ((TabularGlobalFilter) sfilter).DataSpec.GetFieldDisplayName(globalFilterFieldName)
								: globalFilterFieldName;
						}
						else if (binding1.Target is DateGlobalFilterBindingTarget)
						{
							var dfTarget = (DateGlobalFilterBindingTarget) binding1.Target;
							targetText = dfTarget.GlobalFilterFieldName ?? NativeEMLocalizeUtil.Localize(EMLocalizationKeys.DateFilter);
						}
						else if (binding1.Target is GlobalVariableBindingTarget)
							targetText = ((GlobalVariableBindingTarget)binding1.Target).GlobalVariableName;
					}
					// Redraws the operator icon after SetIcon may have changed it.
					_operatorIconView.Render(false);
					_sourceFieldLabel.SetText(sourceText);
					_targetFieldLabel.SetText(targetText);
				}
			}
			else
				_thumbnail.Disable();

			// Visibility may have changed, and SizeChanged's branch depends on
			// _operatorIconView.IsHidden, so the cell is laid out again here.
			SizeChanged(CurrentWidth, CurrentHeight);
			if(update)
				cellInfo.connectionStateChangedAction(cellInfo.widget);
		}
	}
}
