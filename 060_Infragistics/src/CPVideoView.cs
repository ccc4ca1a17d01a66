/*
 * Shows a full-size video player with a close button, a play/pause button and a position slider
 * laid over it. The constructor starts playback behind a progress spinner. The player's position
 * callback reveals the controls and hides the spinner, its finish callback moves the slider, and
 * the dismissed block goes to the player. The slider runs from 0 to 20 and is mapped to and from a
 * 0..1 playback fraction. _paused records which state the play button switches to next.
 */
using System;
using Uri = System.Uri;
using Duration = System.Windows.Duration;
using VerticalAlignment = System.Windows.VerticalAlignment;
namespace Infragistics
{
	/**
	 @class CPVideoView
	 A video player view.
	 */
	public class CPVideoView : CPViewBase
	{
		private CPSlider _slider;
		private CPIconButton _closeButton;
		private CPIconButton _playButton;
		private CPVideoPlayer _player;

		private bool _paused;

		public CPVideoView(string contextId, string uriString, ExecutionBlock dismissed) : base(contextId)
		{
			SetBackgroundColor(ColorUtility.CreateNativeColor(255, 0, 0, 0));

			_paused = false;

			// _slider / _closeButton / _playButton are hidden until the playback starts
			_player = new CPVideoPlayer(contextId, uriString, 
				new ExecutionBlock(() =>
				{
					PlayerPositionUpdated();
				}), 
				new DoubleObjectBlock((object position, object duration) =>
				{
					PlayerFinishedPlaying((double)position, (double)duration);
				}), 
				dismissed);
			AddSubview(_player);

			// setup close button
			_closeButton = new CPIconButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Minimal);
			_closeButton.SetIcon(UIPathIcons.Icons().GetEMCloseIcon());
			_closeButton.SetIconColor(CurrentTheme.ItemBackgroundColor.Native);
			_closeButton.IsHidden = true;
			_closeButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				PlayerDismissed();
			}));
			AddSubview(_closeButton);


			// setup play/pause button
			_playButton = new CPIconButton(contextId, CPTheme.ButtonGuideStyleMedium, CPIconButtonStyle.Minimal);
			_playButton.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());
			_playButton.SetIconColor(CurrentTheme.ItemBackgroundColor.Native);
			_playButton.IsHidden = true;
			_playButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
			{
				PlayButtonClicked();
			}));
			AddSubview(_playButton);


			_slider = new CPSlider(contextId, false);
			_slider.IsHidden = true;
			_slider.value = 0;
			_slider.maxValue = 20;
			_slider.minValue = 0;
			// The slider value is scaled from 0..20 to a 0..1 fraction for SetPosition, and
			// returning true accepts the change.
			_slider.valueChanged = new CancellableObjectBlock((object val) =>
			{
				return SliderUpdated((float)(double)val);
			});
			AddSubview(_slider);

			// setup progress spinner
			ProgressHelper.ShowProgress(this, null, 
				new ExecutionBlock(() =>
				{
					// Dismissing the spinner also dismisses the player.
					this.PlayerDismissed();
				})
                , false, true);

			// play the video
			_player.Play();

            UIUtility.SetAccessibilityName(_closeButton,"closeButton");
            UIUtility.SetAccessibilityName(_playButton, "playButton");
            UIUtility.SetAccessibilityName(_slider, "slider");
		}

        /// <summary>
        /// Runs whenever the player reports a position update, so the controls are shown and the
        /// spinner hidden again on each call. The icon view is re-rendered after SetIcon.
        /// </summary>
        private void PlayerPositionUpdated()
        {
	        // after we've started playing, we can show the slider and close button
			_playButton.SetIcon(UIPathIcons.Icons().GetChevronUpIcon());
			_closeButton.IsHidden = false;
			_playButton.IsHidden = false;
			_slider.IsHidden = false;

			// render icon views
			_playButton.IconView.Render(false);

			ProgressHelper.HideProgress(this, false);
        }

        /// <summary>
        /// Maps position over duration onto the slider range: pos 30 and dur 120 with max 20 give
        /// 5. A duration of zero or less leaves the slider unchanged.
        /// </summary>
        private void PlayerFinishedPlaying(double pos, double dur)
        {
			// check to make sure this isn't a bad value
			if (dur > 0)
			{
				_slider.value = (float)((pos / dur) * _slider.maxValue);
				_slider.TriggerSizeChanged();
			}
        }

        private void PlayerDismissed()
        {
	        _player.Dismiss();
        }

        private void PlayButtonClicked()
        {
			// The flag flips first, then the icon is swapped and re-rendered before play or pause
			// is requested.
			if (_paused)
			{
				_paused = false;
				_playButton.SetIcon(UIPathIcons.Icons().GetRightArrowIcon());
				_playButton.IconView.Render(false);
				_player.Play();
			}
			else
			{
				_paused = true;
				_playButton.SetIcon(UIPathIcons.Icons().GetChevronUpIcon());
				_playButton.IconView.Render(false);
				_player.Pause();
			}
        }

        private bool SliderUpdated(float val)
        {
	        // A slider value of 5 out of 20 seeks to 0.25 of the video.
	        _player.SetPosition(val / _slider.maxValue);
	        return true;
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

			MeasureView(_player, 0, 0, w, h);

            // The close button sits top-right, the play button one button in from the bottom-left,
            // and the slider spans from 2 to w minus 2 button widths; w 400 with 40 gives x 80 and
            // width 240.
            double buttonSize = (double)CurrentTheme.SmallHitSize;
			MeasureView(_closeButton, w - buttonSize, 0, buttonSize, buttonSize);

			MeasureView(_playButton, buttonSize, h - buttonSize, buttonSize, buttonSize);

			MeasureView(_slider, (buttonSize * 2), h - buttonSize, w - (buttonSize * 4), buttonSize);
        }
    }
}
