/*
 * Holds a chart's base state: size, scale, canvas frame and font settings, shared by the view and
 * subclasses. CopyTo writes these fields into another snapshot. Transition interpolates font color
 * and size settings from this snapshot into a target, so a view animates by copying the end state
 * and then transitioning the start state into that copy. Subclasses extend both methods and call
 * the base versions first.
 */
namespace Infragistics
{
	public class SnapshotBase
	{
		public const int HOVER_FADED_ALPHA = 128;
		public const int CLICK_FADED_ALPHA = 51;
		public float Width;
		public float Height;
		public NativeRect scale;

		protected float density;

		public float canvasFrameX;
		public float canvasFrameY;
		public float canvasFrameWidth;
		public float canvasFrameHeight;

		public bool userInteractionEnabled;

		public float scaleFactor;

		public int fontSize;
		public string fontName;
		public int fontColor;
		public object fontResourceStream;
		public float minFontSize;
		public float maxFontSize;
		public float fontSizePercent;
		public bool treatNullValuesAsZeroes;

		private string _contextId;


		/// <summary>
		/// The context id is always stored and selects the theme. The other defaults, including
		/// screen density and the theme's regular font, are set only when setDefaults is true.
		/// </summary>
		public SnapshotBase(string contextId, bool setDefaults)
		{
			this._contextId = contextId;

			if (setDefaults)
			{
				this.density = NativeUtility.Utility().GetScreenDensity();
				this.userInteractionEnabled = true;
				this.fontSizePercent = 0.12f;
				this.minFontSize = 7;
				this.maxFontSize = 12;
				this.fontName = CurrentTheme.DrawingRegularFont;
				this.fontColor = ColorUtility.CreateColor(255, 0, 0, 0);
				this.treatNullValuesAsZeroes = false;
			}
		}

		public string ContextId
		{
			get { return this._contextId; }
		}

		public CPTheme CurrentTheme
		{
			// Looked up through ThemeManager on every access, so a theme change for the context is
			// seen on the next read.
			get { return ThemeManager.Theme(this._contextId); }
		}

		public virtual bool IsValid()
		{
			return false;
		}

		public virtual int GetValueInterval()
		{
			return 0;
		}

		public virtual NativeRect GetAdornmentBounds()
		{
			return new NativeRect(this.canvasFrameX, this.canvasFrameY, this.canvasFrameWidth, this.canvasFrameHeight);
		}

		/// <summary>
		/// The size scales with the smaller side, is clamped to the min and max, then is multiplied
		/// by density. A 200 by 100 snapshot at 0.12 gives 12, within 7 to 12, which becomes 24 at
		/// density 2; a snapshot 50 high gives 6, raised to 7.
		/// </summary>
		protected virtual void CalculateFontInfo()
		{
			float fSize = (this.Width < this.Height ? this.Width : this.Height) * this.fontSizePercent; // calculate the size of the font, based on the passed in size

			fSize = (fSize > this.minFontSize ? fSize : this.minFontSize);
			fSize = (fSize < this.maxFontSize ? fSize : this.maxFontSize);

			this.fontSize = (int)(fSize * this.density);
		}

		public virtual void Invalidate()
		{
		}

		public virtual int GetSeriesCount()
		{
			return 0;
		}

		/// <summary>
		/// The context id is not copied, so the target keeps the one it was created with.
		/// </summary>
		public virtual void CopyTo(SnapshotBase snapshot)
		{
			snapshot.scale = this.scale;
			snapshot.Width = this.Width;
			snapshot.Height = this.Height;
			snapshot.density = this.density;
			snapshot.userInteractionEnabled = this.userInteractionEnabled;
			snapshot.scaleFactor = this.scaleFactor;
			snapshot.treatNullValuesAsZeroes = this.treatNullValuesAsZeroes;

			snapshot.fontSize = this.fontSize;
			snapshot.fontSizePercent = this.fontSizePercent;
			snapshot.fontName = this.fontName;
			snapshot.fontColor = this.fontColor;
			snapshot.minFontSize = this.minFontSize;
			snapshot.maxFontSize = this.maxFontSize;

			snapshot.canvasFrameX = this.canvasFrameX;
			snapshot.canvasFrameY = this.canvasFrameY;
			snapshot.canvasFrameWidth = this.canvasFrameWidth;
			snapshot.canvasFrameHeight = this.canvasFrameHeight;
		}

		public virtual void Transition(SnapshotBase newSnapshot, double percent)
		{
			newSnapshot.fontColor = ColorUtility.TransitionColor(this.fontColor, newSnapshot.fontColor, percent);
			newSnapshot.fontSizePercent = CPMathUtility.TransitionNativeNumber(this.fontSizePercent, newSnapshot.fontSizePercent, percent);
			newSnapshot.minFontSize = CPMathUtility.TransitionNativeNumber(this.minFontSize, newSnapshot.minFontSize, percent);
			newSnapshot.maxFontSize = CPMathUtility.TransitionNativeNumber(this.maxFontSize, newSnapshot.maxFontSize, percent);
		}
	}
}
