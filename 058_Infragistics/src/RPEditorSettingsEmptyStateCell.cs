/*
 * Non-interactive settings row whose centre is filled by an empty-state view built from the row's
 * icon, title and subtitle. The cell is disabled without dimming, excluded from tab focus and has
 * square corners. On each bind, SetupCellAction runs first, then any previous view is replaced,
 * and the cell and view are painted with the info's background color.
 */
using System;
using Infragistics.Controls.Layouts.Primitives;
using Infragistics.Reveal.Framework;

namespace Infragistics 
{
	public class RPEditorSettingsEmptyStateCell : CPGridViewItemIconCell
	{
        #region Constructors
		public RPEditorSettingsEmptyStateCell(String contextId, String cellId)
            : base(contextId, CPTheme.ItemGuideStyleLarge, cellId)
        {
			this.CapturesTabFocus = false;
			this.Disable();
			this.IgnoreDisabledOpacity = true;
			this.SetCornerRadius(0);

        }
		#endregion Constructors

		#region Private Methods

		#endregion Private Methods

		#region CPGridViewItemIconCell

		/// <summary>
		/// With no text area, the whole width goes to the centre content area.
		/// </summary>
		public override Boolean HasTextArea
		{
			get
			{
				return false;
			}
		}


		protected override void DataSet()
		{
			base.DataSet();

			RPEditorSettingsInfo info = (RPEditorSettingsInfo)this.Data;

			// The setup action runs before the info's fields are read, so it can still change the
			// icon, strings or background color.
			if ( info.SetupCellAction != null )
			{
				info.SetupCellAction( info );
			}

			// Recycled cells already hold a view from an earlier row, so it is removed to avoid
			// stacking views.
			if ( _emptyState != null )
			{
				this.ContentContainer.RemoveSubview(_emptyState);
			}

			_emptyState = new CPEmptyStateView( this.ContextId, info.DisplayIcon, info.DisplayString, info.DisplaySubString );
			
			this.SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(info.BackgroundColor));
			_emptyState.SetBackgroundColor(NativeColorUtility.ConvertIntToNativeColor(info.BackgroundColor));

			this.ContentContainer.AddSubview(_emptyState);
			UIUtility.SetAccessibilityName(_emptyState, "emptyState_" + this.Identifier);
		}

		public override Boolean HasCenterContentArea
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// The empty-state view fills the entire centre area, starting at the top.
		/// </summary>
		protected override void LayoutCenterContentArea(Double x, Double w, Double h, CPItemLayoutGuide guide)
		{
			double myPadding = this.CurrentTheme.MediumHitSize;


			this.ContentContainer.MeasureView(_emptyState, x, 0, w, h);

		}

		#endregion CPGridViewItemIconCell

		#region Private Data

		private CPEmptyStateView _emptyState;

		#endregion Private Data
	}
}
