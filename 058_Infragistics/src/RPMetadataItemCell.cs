/*
 * Radio button grid cell whose overflow button serves as an action button, by default a data
 * preview. The constructor stores the preview callback and installs it through UsePreviewAction.
 * SetActionAndIcon can later swap in another callback, or none. Clicks reach PreviewButtonClicked,
 * which calls whichever action was set last, passing the cell and its data.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.Locales;

namespace Infragistics
{
	public class RPMetadataItemCell : RPGridViewRadioButtonCell
	{
		private DoubleObjectBlock _action;

		private DoubleObjectBlock _actualPreviewBlock;

		public RPMetadataItemCell(string contextId, string identifier, DoubleObjectBlock previewBlock)
			: base(contextId, identifier)
		{
			this.CheckBoxBeforeOverflow = true;
			this.SetOverflowVisiblity(true);
			this._actualPreviewBlock = previewBlock;
			this.UsePreviewAction();
		}

		public void UsePreviewAction()
		{
			this.SetActionAndIcon(_actualPreviewBlock, EMIcons.Icons().GetDataPreviewIcon(), EMLocalizationKeys.ToolTipPreviewData.Localize());
		}

		/// <summary>
		/// A null action disables the overflow button, sets the edit mode to Unknown and restores
		/// the default cursor, while keeping full opacity; the icon is still applied. The click
		/// handler reads _action only at click time, so a later call with null makes existing
		/// clicks do nothing.
		/// </summary>
		public void SetActionAndIcon(DoubleObjectBlock action, PathIcon icon, string tooltip)
		{
			if (action != null)
			{
				this.OverFlowButton.Enable();
				this.OverFlowButton.SetTooltip(tooltip, null);
				this.OverflowClickedAction = (o) => PreviewButtonClicked();
			}
			else
			{
				this.EditMode = CPGridViewCheckBoxEditMode.Unknown;
				this.OverFlowButton.Disable();
				this.OverFlowButton.IgnoreDisabledOpacity = true;
				this.OverFlowButton.SetCursor(CPCursors.Default);
			}

			this.SetOverflowIcon(icon);
			this._action = action;
			this.OverFlowButton.Update();
		}

		/// <summary>
		/// When the overflow button is disabled, the row's hover and press states are forced onto
		/// it as well, so it keeps following the row.
		/// </summary>
		protected override void UpdateInteractionStates (bool over, bool mouseDown)
		{
			base.UpdateInteractionStates (over, mouseDown);
			if (this.OverFlowButton.IsDisabled()) 
			{
				this.OverFlowButton.ForceInteractionState (over, mouseDown);
			}
		}

        /// <summary>
        /// Indentation content is reported whenever Indent is set, yet the indent level is fixed at
        /// 0.
        /// </summary>
        public override bool HasIndentContent { get { return this.Indent; } }
        public override int IndentLevel { get { return 0; } }

		private void PreviewButtonClicked()
		{
			var self = this;

			if (this._action != null)
			{
				this._action(self, self.Data);
			}
		}
	}
}
