/*
 * Renders one data source row: a main icon, title and subtitle text, an optional small provider
 * icon beside the subtitle, an overflow button and an optional action button on the right. Its
 * contents come from an RPDatasourceCellDataBase. The constructor assigns that object to Data and
 * calls DataSet, which copies icons, texts, overflow behaviour, enabled state and accessibility
 * names onto the views. LayoutIcon then centres the main icon. LayoutCenterContentArea narrows the
 * title to make room for the action button and shifts the subtitle right to make room for the
 * provider icon.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Infragistics {
    /// <summary>
    /// A cell which is used to present a datasource nicely.
    /// </summary>
    public class RPDatasourceCell: CPGridViewItemIconCell {
        /// <summary>
        /// Small icon drawn before the subtitle text; DataSet hides it unless the data has both a
        /// subtitle icon and subtitle text.
        /// </summary>
        PathIconView _providerIcon;

        CPIconLabelButton _actionButton;

        /// <summary>
        /// Remembers which button already has the click handler, so repeated CreateActionButton
        /// calls do not attach a second handler to the same button.
        /// </summary>
        CPIconLabelButton _clickHandlerButton;

        /// <summary>
        /// The action run by the single click handler; each CreateActionButton call replaces it, so
        /// a click always runs the latest action.
        /// </summary>
        ExecutionBlock _actionButtonAction;

        public RPDatasourceCell(string contextId,
                                string identifier,
                                RPDatasourceCellDataBase cellData)
            : base(contextId, CPTheme.ItemGuideStyleLarge, identifier) {

            // The default overflow behaviour shows a popup; DataSet replaces this once data is
            // assigned.
            OverflowClickedAction = new ObjectBlock(delegate(object p) {
                ShowPopup(OverFlowButton);
            });
            this.SetOverflowVisiblity(true);

            SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
            SetCornerRadius(0.0);

            _providerIcon = new PathIconView(ContextId);
            _providerIcon.OutlineOnly = false;
            _providerIcon.SetIntColor(CurrentTheme.ForegroundColor.Color);
            AddSubview(_providerIcon);

            CustomLeftEdgePadding = CurrentTheme.Padding15;

            ProviderIconSize = NativeUIUtility.Utility().Densify(20.0);

            // With null data the cell keeps these defaults until Data is assigned and DataSet runs
            // later.
            if (cellData != null) {
                Data = cellData;
                DataSet();
            }
        }

        #region public

        #region Action Button

        protected CPIconLabelButton ActionButton {
            get { return _actionButton; }
            set { _actionButton = value; }
        }

        /// <summary>
		/// Create an action button with an icon and action
		/// </summary>
		public virtual void CreateActionButton(PathIcon icon, string label, ExecutionBlock action) {
            // The button is created and added as a subview only once; later calls only update its
            // text, icon and action.
            if (null == _actionButton) {
                _actionButton = new CPIconLabelButton(
                    ContextId,
					SizingGuide.ButtonStyleName,
                    CPIconButtonStyle.TextToLeft);

                AddSubview(_actionButton);
            }

            _actionButton.SetText(label);

            // A null icon leaves any icon from an earlier call in place.
            if (null != icon) {
                _actionButton.SetIcon(icon);
            }

            _actionButtonAction = action;

			// Add the handler.
			if (_clickHandlerButton != _actionButton) {
                _clickHandlerButton = _actionButton;
                _actionButton.AddClickHandler(delegate(double x, double y) {
                    if (null != _actionButtonAction) {
                        _actionButtonAction();
                    }
                });
            }
        }

        /// <summary>
        /// Create an action button with an icon and action
        /// </summary>
        public void CreateActionButton(string actionText, ExecutionBlock action) {
            CreateActionButton(null, actionText, action);
        }

        #endregion

        /// <summary>
        /// A programmatic click also fires the overflow action, passing null as its argument.
        /// </summary>
        public override void TriggerClick() {
            base.TriggerClick();

            if (null != OverflowClickedAction) {
                OverflowClickedAction(null);
            }
        }

        #endregion

        #region overrides

        protected override void DataSet() {
            base.DataSet();

            // The cast throws if Data is not an RPDatasourceCellDataBase.
            RPDatasourceCellDataBase cellData = (RPDatasourceCellDataBase)Data;

            SetIcon(cellData.Icon);
            _providerIcon.SetIcon(cellData.SubTitleIcon);
            _providerIcon.IsHidden = cellData.SubTitleIcon == null || cellData.SubTitleText == null;

            // When the data has no overflow icon the button is hidden, but the overflow action
            // below is still assigned.
            this.SetOverflowVisiblity(cellData.OverflowIcon != null);
            SetOverflowIcon(cellData.OverflowIcon);
            OverFlowButton.IsFocusable = false;
            // When the data has no overflow block, the action falls back to the popup.
            if (null != cellData.OverflowClickedBlock) {
                OverflowClickedAction = new ObjectBlock(delegate(object o) {
                    cellData.OverflowClickedBlock();
                });
            } else {
                OverflowClickedAction = new ObjectBlock(delegate(object p) {
                    ShowPopup(OverFlowButton);
                });
            }

            // A row that cannot be highlighted is disabled, and IgnoreDisabledOpacity keeps it at
            // full opacity; the else branch restores both settings when a cell is reused for other
            // data.
            if (!cellData.CanHighlight) {
                this.Disable();
                this.IgnoreDisabledOpacity = true;
            } else {
                this.Enable();
                this.IgnoreDisabledOpacity = false;
            }

            // Picker data builds accessibility names from a prefix plus the group and title; other
            // data uses the title, or else the subtitle; when both are null, no names are set
            // here.
            if(cellData is RPSelectDatasourceCellData) {
                string groupName = ((RPSelectDatasourceCellData)cellData).GroupName;
                UIUtility.SetAccessibilityName(this, "dataSource_", groupName, cellData.TitleText);
                UIUtility.SetAccessibilityName(OverFlowButton, "dataSource_overflow_", groupName, cellData.TitleText);
                if(groupName != null && cellData.TitleText != null) {
                    OverFlowButton.SetIconAccessibilityName("dataSource_overflow_icon" + groupName + cellData.TitleText);
                }
            } else if(cellData.TitleText != null) {
                UIUtility.SetAccessibilityName(this, "dataSource_", cellData.TitleText);
                UIUtility.SetAccessibilityName(OverFlowButton, "dataSource_overflow_", cellData.TitleText);
                OverFlowButton.SetIconAccessibilityName("dataSource_overflow_icon_" + cellData.TitleText);
            } else if(cellData.SubTitleText != null) {
                UIUtility.SetAccessibilityName(this, "dataSource_", cellData.SubTitleText);
                UIUtility.SetAccessibilityName(OverFlowButton, "dataSource_overflow_", cellData.SubTitleText);
                OverFlowButton.SetIconAccessibilityName("dataSource_overflow_icon_" + cellData.SubTitleText);
            }

            TextLabel.SetText(cellData.TitleText);
            SubTextLabel.SetText(cellData.SubTitleText);
            _providerIcon.Render();
            IconView.Render();
        }

        protected override bool LayoutIcon(
                                CPViewBase view,
                                int supportedIndex,
                                int index,
                                double x,
                                CPItemLayoutGuide guide) 
        {
            // Only the slot whose index equals supportedIndex, with a non-null view, is laid out
            // here; any other case returns false.
            if (index == supportedIndex && null != view) {
                var buttonLayout = ResolveButtonGuide(guide);
                // Example: with a 40-unit button slot and a 24-unit override, w is 24, the icon
                // starts at x + 20 - 12 = x + 8 and its top is CurrentHeight / 2 - 12, centring it
                // both ways.
                double w = OverrideDataSourceIconSize ? DataSourceIconSize : buttonLayout.Size;

				// Layout the button.
				ContentContainer.MeasureView(view,
											 x + buttonLayout.Size / 2 - w / 2, CurrentHeight / 2.0 - w / 2,
											 w, w,
											 ResolveOpacity(IconRestOpacity));

				return true;
            }

            return false;
        }

        protected double ProviderIconSize {
            get;
            set;
        }

        protected double DataSourceIconSize {
            get;
            set;
        }

        protected bool OverrideDataSourceIconSize {
            get;
            set;
        }

        protected override void LayoutCenterContentArea(double x, double w, double h, CPItemLayoutGuide guide) {
            // The base call positions the labels first, and the code below adjusts their frames.
            base.LayoutCenterContentArea(x, w, h, guide);
            double actionWidth = 0;

            // Layout for action button.
            if (null != _actionButton) {
                // The button is right-aligned, with its right edge Padding20 in from the cell's
                // right edge, and it spans the full height h.
                _actionButton.CalculateSizeToFit();
                double aW = _actionButton.GetCalculatedWidth();
                double aH = _actionButton.GetCalculatedHeight();
                actionWidth = aW;

                MeasureView(_actionButton,
                            CurrentWidth - CurrentTheme.Padding20 - aW, 0,
                            aW, h);

                // actionWidth includes a Padding10 gap and is used again below to shorten the
                // subtitle.
                actionWidth += CurrentTheme.Padding10;

                //The text label should match the width calculated above.
                MeasureView(TextLabel, TextLabel.CurrentX, TextLabel.CurrentY, TextLabel.CurrentWidth - actionWidth, TextLabel.CurrentHeight);
            }

            // Resize the Subtitle Label to make room for he icon - this is the case for the CRM Datasources.
            if (!_providerIcon.IsHidden && !CPStringUtility.IsNullOrEmpty(SubTextLabel.GetText())) {
                // Example: with iH at 20 and Padding5 at 5, the subtitle moves 25 units right and
                // loses 25 plus actionWidth from its width; offsetting its top by (20 - sH) / 2
                // centres it on the icon.
                double iH = NativeUIUtility.Utility().Densify(20.0);
                double sX = SubTextLabel.CurrentX;
                double sY = SubTextLabel.CurrentY;
                double sH = SubTextLabel.CurrentHeight;
                double totalSpacing = iH + CurrentTheme.Padding5;

                MeasureView(_providerIcon,
                            sX, sY,
                            iH, iH,
                            1);

                MeasureView(SubTextLabel,
                            sX + totalSpacing, sY + ((iH - sH) / 2),
                             SubTextLabel.CurrentWidth - totalSpacing -actionWidth, sH,
                            ResolveOpacity(CurrentTheme.DisabledOpacity, false));
            }
        }

        #endregion
    }
}
