/*
 * Wraps a manually controlled MediaElement as a view, passing load, end and failure to callbacks
 * and reporting playback position once a second. The constructor wires the media events and starts
 * a DispatcherTimer. On each tick the timer calls positionUpdated with the current and total
 * seconds, but only while playback is not paused and the duration is known. Play and Pause toggle
 * the paused flag that gates those reports. Ending, failure and Dismiss each stop the timer and
 * invoke the finished-playing callback.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;

namespace Infragistics {
public class CPVideoPlayer : CPViewBase {

  MediaElement _player;
    bool _paused;
    DispatcherTimer _timer;
    ExecutionBlock _finishedPlaying;

  public CPVideoPlayer(string contextId, string uriString, ExecutionBlock finishedLoading, DoubleObjectBlock positionUpdated, ExecutionBlock finishedPlaying) : base(contextId) {
        _finishedPlaying = finishedPlaying;
        _timer = new DispatcherTimer();
	// https is loaded as http since Revit still doesn't support https
	if (uriString.StartsWith("https:")) {
	  uriString = uriString.Replace("https:","http:");
	}
	_player = new MediaElement();
        _player.Source = new Uri(uriString);
        // With manual loaded behaviour, nothing plays until Play is called.
        _player.LoadedBehavior = MediaState.Manual;
	_player.ScrubbingEnabled = true;

	_player.MediaOpened += (o, e) => {
	  if (finishedLoading != null) {
	    finishedLoading();
	  }
	};
	_player.MediaEnded += (o, e) => {
	    _timer.Stop();
	  if (finishedPlaying != null) {
	    finishedPlaying();
	  }
	};
	_player.MediaFailed += (o, e) => {
	    _timer.Stop();
	    if (finishedPlaying != null) {
	    finishedPlaying();
	  }
	};

        _timer.Interval = TimeSpan.FromSeconds(1);
        _timer.Tick += (o, args) => {
            if (_player.NaturalDuration.HasTimeSpan && !_paused && positionUpdated != null) {
                positionUpdated(_player.Position.TotalSeconds, _player.NaturalDuration.TimeSpan.TotalSeconds);
            }
        };
        _timer.Start();

	AddSubview(_player);
  }

  public void Play() {
      _paused = false;
      _player.Play();
  }

  public void Pause() {
      _paused = true;
      _player.Pause();
  }

  /// <summary>
  /// Stop leaves _paused unchanged, so the timer keeps reporting positions after a stop.
  /// </summary>
  public void Stop() {
      _player.Stop();
  }

    public void Dismiss() {
        _timer.Stop();
        _timer = null;
        _player.Stop();
        _player = null;

        if (_finishedPlaying != null)
        {
            _finishedPlaying();
        }
    }

    public void SetPosition(double percent) {
        // The value is used as a fraction of the duration: 0.25 of a 200-second video seeks to 50
        // seconds, and zero or negative values seek to the start.
        var d = percent > 0 ? Duration*percent : 0;
        _player.Position = TimeSpan.FromSeconds(d);
    }

    public double CurrentPosition {
        get { return _player.Position.TotalSeconds; }
    }

    public double Duration {
        get { return _player.NaturalDuration.HasTimeSpan ? _player.NaturalDuration.TimeSpan.TotalSeconds : 0; }
    }

    public override void SizeChanged(double w, double h) {
        base.SizeChanged(w, h);
        MeasureView(_player, 0, 0, w, h);
    }

}
}
