/*
 * Tracks one element's frame (x, y, width, height) and opacity, and interpolates them during an
 * animation. The caller first runs PrepareForAnimation, which copies the current frame into both
 * the "from" and "to" sets. Set then moves only the targets, and each Get call with a progress
 * fraction works out and stores the in-between value. FinishedAnimating ends the run and can
 * commit the targets. The Store methods are separate change detectors: each keeps the last values
 * it was given and returns true only when new values differ.
 */
namespace Infragistics
{
	public class CPLayoutParams : CPLayoutParamsBase
	{
		double _x;
		double _y;
		double _w;
		double _h;
		double _fx;
		double _fy;
		double _fw;
		double _fh;
		double _tx;
		double _ty;
		double _tw;
		double _th;
		double _ox;
		double _oy;
		double _ow;
		double _oh;
		double _opacity;
		double _toOpacity;
		double _fromOpacity;
		bool _isAnimating;
		double _percent;

		public CPLayoutParams(double width, double height) : base(width, height)
		{
			_opacity = 1;
		}

		public CPLayoutParams() : base(0, 0)
		{
			_opacity = 1;
		}

		/// <summary>
		/// While animating, only the targets and override values change. An override (_ox and the
		/// like) is set only when the new target differs from the current target and the current
		/// target has already moved away from its start. Example: from x=0, Set(50) moves _tx to 50
		/// with no override. A second Set(80) in the same run sets _ox=80, so GetX then returns 80
		/// without interpolating.
		/// </summary>
		public void Set(double x, double y, double w, double h, double opacity)
		{
			if (_isAnimating) {
				// only reset "to" values
				// to allow in-animation-alerations
				if (_tx != x && _tx != _fx) {
					_ox = x;
				}
				if (_ty != y && _ty != _fy) {
					_oy = y;
				}
				if (_tw != w && _tw != _fw) {
					_ow = w;
				}
				if (_th != h && _th != _fh) {
					_oh = h;
				}
				_tx = x;
				_ty = y;
				_tw = w;
				_th = h;
				_toOpacity = opacity;
			} else {
				_x = x;
				_y = y;
				_w = w;
				_h = h;
				_opacity = opacity;
			}
		}

		public void SetPercent(double p)
		{
			_percent = p;
		}

		public double Percent {
			get {
				return _percent;
			}
		}

		/// <summary>
		/// Clears progress and all overrides and snapshots the present frame as both start and
		/// target. This makes getters return the unchanged frame until Set moves a target.
		/// </summary>
		public void PrepareForAnimation()
		{
			_percent = 0;
			_oh = _ox = _oy = _ow = 0;
			_fx = _tx = _x;
			_fy = _ty = _y;
			_fw = _tw = _w;
			_fh = _th = _h;
			_fromOpacity = _toOpacity = _opacity;
			_isAnimating = true;
		}

		/// <summary>
		/// Does nothing unless an animation is running. With updateFrame false, the frame keeps
		/// whatever the last getter call interpolated, not the target.
		/// </summary>
		public void FinishedAnimating(bool updateFrame)
		{
			if (_isAnimating) {
				_percent = 1;
				_isAnimating = false;
				if (updateFrame) {
					_x = _tx;
					_y = _ty;
					_w = _tw;
					_h = _th;
					_opacity = _toOpacity;
				}
			}
		}

		public bool IsAnimating {
			get {
				return _isAnimating;
			}
		}

		/// <summary>
		/// A positive override skips interpolation. Otherwise the interpolated value is written
		/// back into _x, so later calls made outside the animation see it. Example: from 0 to 100
		/// at 0.25 stores and returns 25.
		/// </summary>
		public double GetX(double percent)
		{
			if (_isAnimating) {
				// ox overridden, no animation
				if (_ox > 0) {
					return _ox;
				}
				_x = Transition(_fx, _tx, percent);
			}
			return _x;
		}

		/// <summary>
		/// Stores the interpolated value like GetX and returns the same value, computed by
		/// TransitionDouble.
		/// </summary>
		public double GetXAsDouble(double percent)
		{
			if (_isAnimating) {
				// ox overridden, no animation
				if (_ox > 0) {
					return _ox;
				}
				_x = Transition(_fx, _tx, percent);

				return TransitionDouble(_fx, _tx, percent);
			}
			return _x;
		}

		public double GetY(double percent)
		{
			if (_isAnimating) {
				// oy overridden, no animation
				if (_oy > 0) {
					return _oy;
				}
				_y = Transition(_fy, _ty, percent);
			}
			return _y;
		}

		public double GetYAsDouble(double percent)
		{
			if (_isAnimating) {
				// oy overridden, no animation
				if (_oy > 0) {
					return _oy;
				}
				_y = Transition(_fy, _ty, percent);

				return TransitionDouble(_fy, _ty, percent);
			}
			return _y;
		}

		public double GetW(double percent)
		{
			if (_isAnimating) {
				// ow overridden, no animation
				if (_ow > 0) {
					return _ow;
				}
				_w = Transition(_fw, _tw, percent);
			}
			return _w;
		}

		public double GetWAsDouble(double percent)
		{
			if (_isAnimating) {
				// ow overridden, no animation
				if (_ow > 0) {
					return _ow;
				}
				_w = Transition(_fw, _tw, percent);

				return TransitionDouble(_fw, _tw, percent);
			}
			return _w;
		}

		public double GetH(double percent)
		{
			if (_isAnimating) {
				// oh overridden, no animation
				if (_oh > 0) {
					return _oh;
				}
				_h = Transition(_fh, _th, percent);
			}
			return _h;
		}

		public double GetHAsDouble(double percent)
		{
			if (_isAnimating) {
				// oh overridden, no animation
				if (_oh > 0) {
					return _oh;
				}
				_h = Transition(_fh, _th, percent);

				return TransitionDouble(_fh, _th, percent);
			}
			return _h;
		}

		/// <summary>
		/// Opacity has no override path; it always interpolates between the start and target
		/// opacity.
		/// </summary>
		public double GetOpacity(double percent)
		{
			if (_isAnimating) {
				_opacity = TransitionDouble(_fromOpacity, _toOpacity, percent);
			}
			return _opacity;
		}

		public double TransitionDouble(double from, double to, double percent)
		{
			return from + (to - from) * percent;
		}


		public double Transition(double from, double to, double percent)
		{
			return from + (to - from) * percent;
		}

		/// <summary>
		/// Starts at -1, so the first call with any opacity from 0 to 1 reports a change.
		/// </summary>
		double _co = -1;

		public bool StoreCurrentOpacity(double o)
		{
			if (o != _co) {
				_co = o;
				return true;
			}

			return false;
		}

		/// <summary>
		/// The width starts at -1, so the first call with a non-negative width reports a change.
		/// </summary>
		double _cw = -1;
		double _ch = 0;

		public bool StoreMeasureSize(double w, double h)
		{
			if (w != _cw || h != _ch) {
				_cw = w;
				_ch = h;

				return true;
			}

			return false;
		}

		double _lx;
		double _ly;
		double _lw;
		double _lh;

		/// <summary>
		/// These fields start at 0, so a first call with all zeros reports no change.
		/// </summary>
		public bool StoreLayout(double x, double y, double w, double h)
		{
			if (x != _lx || y != _ly || _lw != w || _lh != h) {
				_lx = x;
				_ly = y;
				_lh = h;
				_lw = w;

				return true;
			}
			return false;
		}
	}
}
