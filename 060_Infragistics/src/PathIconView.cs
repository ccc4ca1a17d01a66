/*
 * Draws a vector icon described by a PathIcon onto a canvas, with optional rotation, color
 * fallback, lightening or darkening, desaturation and frame-by-frame animation. ResolveDrawingInfo
 * captures the view state (color, angle, outline flag, desaturation, and either the icon or its
 * current frame) in a PathIconRenderInfo. Draw unpacks that object and hands it to DrawIcon.
 * DrawIcon rotates the canvas about the drawing's center and passes each part to DrawPath, which
 * replays the part's parsed commands scaled to the drawing width. Rotation is animated through
 * Tick and AnimationComplete, and multi-frame icons are stepped by a CPTimer that re-renders only
 * when the frame object changes.
 */
using System;
using System.Collections.Generic;
using System.Windows.Media;

namespace Infragistics
{
	public class PathIconView : AnimatableDrawingView
	{
		/// <summary>
		/// Packed integer drawing color. DrawIcon treats 0 as unset and falls back to the icon's
		/// own color.
		/// </summary>
		private int _color;

		public bool HasIcon;

		/// <summary>
		/// Current rotation angle, read by ResolveDrawingInfo on each render and moved by Tick
		/// while a rotation animation runs.
		/// </summary>
		private float _degrees = 0f;

		/// <summary>
		/// Stored so DrawIcon can apply it again to the color of every part that is not
		/// FillAndOutline. Values of 0 or less switch that step off.
		/// </summary>
		private double _modifyColorPercentage = 0.0;

		private bool _modifyColorByLighten = false;

		/// <summary>
		/// True only between SetRotation with animate and AnimationComplete. Tick ignores progress
		/// otherwise.
		/// </summary>
		private bool _animatingRotation;

		private float _targetDegrees;

		/// <summary>
		/// Angle captured when the animation starts, so every Tick interpolates from a fixed origin
		/// rather than from the moving current angle.
		/// </summary>
		private float _startDegrees;

		public double DesaturatePercent = 0.0;

		public bool OutlineOnly = false;

		private PathIcon _icon;

		/// <summary>
		/// Created on first use by StartAnimation and reused on later restarts.
		/// </summary>
		private CPTimer _animationTimer;

		/// <summary>
		/// Index into _icon.Frames of the frame currently shown. SetIcon resets it to 0.
		/// </summary>
		private int _currentIconFrame;

		/// <summary>
		/// Converts between the native color and the packed integer through ColorUtility on every
		/// access.
		/// </summary>
		public System.Windows.Media.Color IconColor
		{
			get
			{
				return ColorUtility.ConvertToNative(this._color);
			}
			set
			{
				this._color = ColorUtility.ConvertToInt(value);
			}
		}

		public PathIconView(string contextId) : base(contextId)
		{
		}

		/// <summary>
		/// With animate, the angle is not changed here: start and target are recorded and Tick
		/// moves _degrees between them. Without it, the angle jumps at once and the view
		/// re-renders.
		/// </summary>
		public void SetRotation(float degrees, bool animate)
		{
			if (animate)
			{
				this._startDegrees = this._degrees;
				this._targetDegrees = degrees;
				this.StartWhereWeLeftOff();
				this._animatingRotation = true;
				return;
			}
			this._degrees = degrees;
			this.Render(false);
		}

		/// <summary>
		/// Sets the angle without rendering, leaving the redraw to the caller.
		/// </summary>
		protected void Rotate(float degrees)
		{
			this._degrees = degrees;
		}

		/// <summary>
		/// Stores the direction and amount for DrawIcon and also rewrites the base color. A
		/// positive percentage lightens or darkens the current _color, so repeated calls compound
		/// because each one starts from the already modified color. A value of 0 or less restores
		/// the theme foreground color.
		/// </summary>
		public void LightenOrDarkenIconColorByPercentage(bool lighten, double percentage)
		{
			this._modifyColorPercentage = percentage;
			this._modifyColorByLighten = lighten;
			if (percentage > 0.0)
			{
				if (this._modifyColorByLighten)
				{
					this.SetIntColor(ColorUtility.LightenColor(this._color, this._modifyColorPercentage));
					return;
				}
				this.SetIntColor(ColorUtility.DarkenColor(this._color, this._modifyColorPercentage));
				return;
			}
			this.SetIntColor(ThemeManager.Theme(base.ContextId).ForegroundColor.Color);
		}

		/// <summary>
		/// Passes percent, together with the recorded start and target angles, to
		/// CPMathUtility.TransitionDouble. It does this only while a rotation animation is active,
		/// and it does not render.
		/// </summary>
		public override void Tick(double percent)
		{
			if (this._animatingRotation)
			{
				this._degrees = (float)CPMathUtility.TransitionDouble((double)this._startDegrees, (double)this._targetDegrees, percent);
			}
		}

		public override void AnimationComplete()
		{
			this._animatingRotation = false;
		}

		public void SetIntColor(int color)
		{
			this._color = color;
		}

		/// <summary>
		/// Runs the base setup first, then makes icons outline-only by default and takes the theme
		/// foreground color. Turning clipping off lets drawing extend past the view bounds, such as
		/// a rotated icon's corners.
		/// </summary>
		public override void Setup()
		{
			base.Setup();
			this.OutlineOnly = true;
			this._color = ThemeManager.Theme(base.ContextId).ForegroundColor.Color;
			this.ClipToBounds = false;
		}

		/// <summary>
		/// info is cast to PathIconRenderInfo as built by ResolveDrawingInfo. A null info, or one
		/// without an icon, draws nothing.
		/// </summary>
		public override void Draw(CanvasContext canvas, double w, double h, object info)
		{
			PathIconRenderInfo pathIconRenderInfo = (PathIconRenderInfo)info;
			if (pathIconRenderInfo != null && pathIconRenderInfo.Icon != null)
			{
				this.DrawIcon(canvas, pathIconRenderInfo.Icon, pathIconRenderInfo.Color, 0f, 0f, (float)w, (float)h, pathIconRenderInfo.OutlineOnly, pathIconRenderInfo.rotationDegrees, pathIconRenderInfo.DesaturatePercent);
			}
		}

		/// <summary>
		/// Scale comes from the width alone: multiplier = w / Divider. With w = 48 and Divider =
		/// 24, an icon coordinate of 10 lands at x + 20. h is used only for the rotation center and
		/// is passed to DrawPath for gradient fills.
		/// </summary>
		public void DrawIcon(CanvasContext canvas, PathIcon icon, int color, float x, float y, float w, float h, bool shouldOutline, float rotationDegrees, double desaturatePercentage)
		{
			float multiplier = (float)w / (float)icon.Divider;
			// A color of 0 means none was given, so the icon's own color is used.
			if (color == 0)
			{
				color = icon.Color;
			}
			float centerX = w / 2f;
			float centerY = h / 2f;
			// The translate, rotate, translate sequence turns the canvas about the drawing's
			// center rather than its origin. Without the surrounding translations, the icon would
			// swing around the top-left corner.
			this.TranslateCanvas(canvas, centerX, centerY);
			this.RotateCanvas(canvas, UIUtility.ConvertDegreesToRadians(rotationDegrees));
			this.TranslateCanvas(canvas, -centerX, -centerY);
			CPList parts = icon.Parts;
			int i = 0;
			int count = ((List<object>)parts).Count;
			while (i < count)
			{
				PathIconPart pathIconPart = (PathIconPart)((List<object>)parts)[i];
				// FillAndOutline parts draw twice, fill first so the outline ends on top, using
				// the part's own colors. The fallback, desaturation and lighten or darken steps
				// below are not applied to them.
				if (pathIconPart.FillAndOutline)
				{
					this.DrawPath(canvas, x, y, w, h, multiplier, pathIconPart, false, pathIconPart.FillColor, pathIconPart.Gradient);
					this.DrawPath(canvas, x, y, w, h, multiplier, pathIconPart, true, pathIconPart.Color, pathIconPart.Gradient);
				}
				else
				{
					int partColor = pathIconPart.Color;
					// Per-part fallback: a part color of 0 inherits the color resolved for the
					// whole icon.
					if (partColor == 0)
					{
						partColor = color;
					}
					// Desaturation runs before lighten or darken, so the brightness change applies
					// to the already desaturated color.
					if (desaturatePercentage > 0.0)
					{
						partColor = ColorUtility.DesaturateColor(partColor, desaturatePercentage);
					}
					if (this._modifyColorPercentage > 0.0)
					{
						if (this._modifyColorByLighten)
						{
							partColor = ColorUtility.LightenColor(partColor, this._modifyColorPercentage);
						}
						else
						{
							partColor = ColorUtility.DarkenColor(partColor, this._modifyColorPercentage);
						}
					}
					// A part marked OutlineOnly is always stroked; otherwise the caller's outline
					// flag decides.
					bool outlinePart = pathIconPart.OutlineOnly ? true : shouldOutline;
					this.DrawPath(canvas, x, y, w, h, multiplier, pathIconPart, outlinePart, partColor, pathIconPart.Gradient);
				}
				i++;
			}
		}

		/// <summary>
		/// Stops the frame timer first so it no longer calls UpdateIconFrame against the replaced
		/// icon, then starts again from frame 0.
		/// </summary>
		public virtual void SetIcon(PathIcon icon)
		{
			this.StopAnimation();
			this._icon = icon;
			this.HasIcon = (this._icon != null);
			this._currentIconFrame = 0;
		}

		/// <summary>
		/// True only while a timer exists and reports itself active. ResolveDrawingInfo uses this
		/// to pick the current frame instead of the base icon.
		/// </summary>
		public bool IsAnimating
		{
			get
			{
				return this._animationTimer != null && this._animationTimer.IsActive;
			}
		}

		/// <summary>
		/// Does nothing for an unloaded view or an icon without frames. Otherwise it restarts the
		/// timer with one step per frame and the icon's FrameDelay, calling UpdateIconFrame on each
		/// step; the completion block is empty.
		/// </summary>
		public void StartAnimation()
		{
			if (base.IsUnloaded || this._icon == null || this._icon.Frames == null)
			{
				return;
			}
			this.StopAnimation();
			if (this._animationTimer == null)
			{
				this._animationTimer = new CPTimer(base.ContextId);
			}
			this._animationTimer.StartUsingFrames(((List<object>)this._icon.Frames).Count, true, new IntBlock(delegate(int i)
			{
				this.UpdateIconFrame(i);
			}), new ExecutionBlock(delegate
			{
			}), this._icon.FrameDelay);
		}

		/// <summary>
		/// Compares the outgoing and incoming frame objects by reference and re-renders only when
		/// they differ. The same frame object repeated in the list therefore costs no redraw.
		/// </summary>
		private void UpdateIconFrame(int idx)
		{
			// The old frame must be read before _currentIconFrame is overwritten.
			object obj = ((List<object>)this._icon.Frames)[this._currentIconFrame];
			object obj2 = ((List<object>)this._icon.Frames)[idx];
			this._currentIconFrame = idx;
			if (obj2 != obj)
			{
				this.Render(false);
			}
		}

		public void StopAnimation()
		{
			if (this._animationTimer != null)
			{
				this._animationTimer.Stop();
			}
		}

		/// <summary>
		/// Stops the frame timer so it no longer triggers renders on an unloaded view.
		/// </summary>
		public override void Unload()
		{
			base.Unload();
			this.StopAnimation();
		}

		/// <summary>
		/// Used as the stroke width when positive; 0 or a negative value falls back to
		/// StrokeWidth's density-based default.
		/// </summary>
		public int OverrideStrokeWidth
		{
			get;
			set;
		}

		protected int StrokeWidth
		{
			get
			{
				if (this.OverrideStrokeWidth > 0)
				{
					return this.OverrideStrokeWidth;
				}
				// The default is one unit passed through DensifyDontScale and truncated to int.
				return (int)NativeUIUtility.Utility().DensifyDontScale(1.0);
			}
		}

		/// <summary>
		/// Replays a part's commands between SaveCanvas and RestoreCanvas, so state set here, such
		/// as a shadow, is undone before the next part. Move, line, curve and close commands only
		/// build a path, which is filled or stroked once at the end. Rect, Circle and Ellipse draw
		/// themselves immediately and set drewShape. Coordinates are icon units times multiplier,
		/// offset by x and y.
		/// </summary>
		public void DrawPath(CanvasContext canvas, float x, float y, float w, float h, float multiplier, PathIconPart part, bool stroke, int color, CPLinearGradientBrush brush)
		{
			this.SaveCanvas(canvas);
			this.ResetPath(canvas);
			bool drewShape = false;
			// The current point is kept in unscaled icon units because H and V supply only one
			// coordinate and take the other from here. For example, after M 4,6 a H 10 draws to
			// (10, 6) before scaling.
			float currentX = 0f;
			float currentY = 0f;
			CPList commands = part.Commands;
			int i = 0;
			int count = ((List<object>)commands).Count;
			while (i < count)
			{
				PathCommand pathCommand = (PathCommand)((List<object>)commands)[i];
				switch (pathCommand.CommandType)
				{
				case PathCommandType.Move:
					this.MoveTo(canvas, x + pathCommand.Values[0] * multiplier, y + pathCommand.Values[1] * multiplier);
					currentX = pathCommand.Values[0];
					currentY = pathCommand.Values[1];
					break;
				case PathCommandType.Line:
					this.LineTo(canvas, x + pathCommand.Values[0] * multiplier, y + pathCommand.Values[1] * multiplier);
					currentX = pathCommand.Values[0];
					currentY = pathCommand.Values[1];
					break;
				case PathCommandType.HorizontalLine:
					this.LineTo(canvas, x + pathCommand.Values[0] * multiplier, y + currentY * multiplier);
					currentX = pathCommand.Values[0];
					break;
				case PathCommandType.VertricalLine:
					this.LineTo(canvas, x + currentX * multiplier, y + pathCommand.Values[0] * multiplier);
					currentY = pathCommand.Values[0];
					break;
				case PathCommandType.Curve:
					this.CubicTo(canvas, x + pathCommand.Values[0] * multiplier, y + pathCommand.Values[1] * multiplier, x + pathCommand.Values[2] * multiplier, y + pathCommand.Values[3] * multiplier, x + pathCommand.Values[4] * multiplier, y + pathCommand.Values[5] * multiplier);
					currentX = pathCommand.Values[4];
					currentY = pathCommand.Values[5];
					break;
				case PathCommandType.Rect:
				{
					drewShape = true;
					// Values are x, y, width, height and two radii, but only one corner radius is
					// used: the larger of the two. For example, radii 2 and 3 give 3 * multiplier.
					float cornerRadius = Math.Max(pathCommand.Values[4], pathCommand.Values[5]);
					int fillColor = 0;
					int strokeColor = 0;
					int strokeWidth = 0;
					// Shapes honour stroke by passing a zero fill color with the stroke color and
					// width, or the reverse for a fill.
					if (stroke)
					{
						strokeWidth = this.StrokeWidth;
						strokeColor = color;
					}
					else
					{
						fillColor = color;
					}
					this.DrawRoundedRect(canvas, x + pathCommand.Values[0] * multiplier, y + pathCommand.Values[1] * multiplier, pathCommand.Values[2] * multiplier, pathCommand.Values[3] * multiplier, cornerRadius * multiplier, fillColor, strokeColor, strokeWidth);
					currentX = pathCommand.Values[0];
					currentY = pathCommand.Values[1];
					break;
				}
				case PathCommandType.Circle:
				{
					drewShape = true;
					int fillColor = 0;
					int strokeColor = 0;
					int strokeWidth = 0;
					if (stroke)
					{
						strokeWidth = this.StrokeWidth;
						strokeColor = color;
					}
					else
					{
						fillColor = color;
					}
					this.DrawCircle(canvas, x + pathCommand.Values[0] * multiplier, y + pathCommand.Values[1] * multiplier, pathCommand.Values[2] * multiplier, fillColor, strokeColor, strokeWidth);
					currentX = pathCommand.Values[0];
					currentY = pathCommand.Values[1];
					break;
				}
				case PathCommandType.Ellipse:
				{
					drewShape = true;
					int fillColor = 0;
					int strokeColor = 0;
					int strokeWidth = 0;
					if (stroke)
					{
						strokeWidth = this.StrokeWidth;
						strokeColor = color;
					}
					else
					{
						fillColor = color;
					}
					this.DrawEllipse(canvas, x + pathCommand.Values[0] * multiplier, y + pathCommand.Values[1] * multiplier, pathCommand.Values[2] * multiplier, pathCommand.Values[3] * multiplier, fillColor, strokeColor, strokeWidth);
					currentX = pathCommand.Values[0];
					currentY = pathCommand.Values[1];
					break;
				}
				case PathCommandType.End:
					this.ClosePath(canvas);
					break;
				}
				i++;
			}
			// The final fill or stroke applies only to parts built purely from path commands. A
			// part containing any shape has already drawn itself, and its shadow and alpha are
			// skipped.
			if (!drewShape)
			{
				if (part.HasShadow)
				{
					this.AddShadow(canvas, part.ShadowColor, x + part.ShadowX, y + part.ShadowY, part.Blur);
				}
				// A ColorAlpha of 0 leaves the color untouched. Any other value is scaled to the
				// 0–255 range; for example, 0.5 gives (int)127.5 = 127.
				if (part.ColorAlpha != 0.0)
				{
					color = ColorUtility.ApplyAlphaToColor((int)(255.0 * part.ColorAlpha), color);
				}
				// A gradient takes precedence over both stroke and fill and receives the full w
				// and h.
				if (brush != null)
				{
					this.FillGradientShape(canvas, brush, w, h);
				}
				else if (stroke)
				{
					this.FillShape(canvas, 0, color, (float)this.StrokeWidth, part.StrokeCap, part.StrokeJoin);
				}
				else
				{
					this.FillShape(canvas, color, 0, 0f, part.FillRule, part.StrokeCap, part.StrokeJoin);
				}
			}
			this.RestoreCanvas(canvas);
		}

		/// <summary>
		/// Snapshots the view state for Draw; while animating, the current frame replaces the base
		/// icon. _color is passed as stored, so 0 still triggers DrawIcon's fallback.
		/// </summary>
		public override object ResolveDrawingInfo()
		{
			return new PathIconRenderInfo
			{
				Icon = (this.IsAnimating ? ((PathIcon)((List<object>)this._icon.Frames)[this._currentIconFrame]) : this._icon),
				Color = this._color,
				rotationDegrees = this._degrees,
				OutlineOnly = this.OutlineOnly,
				DesaturatePercent = this.DesaturatePercent
			};
		}

		/// <summary>
		/// Returns the theme's AnimationDuration multiplied by 1000.
		/// </summary>
		public override double AnimationDuration()
		{
			return ThemeManager.Theme(base.ContextId).AnimationDuration * 1000.0;
		}
	}
	/// <summary>
	/// Plain data carried from ResolveDrawingInfo to Draw. A Color of 0 means the icon's own color
	/// is used.
	/// </summary>
	public class PathIconRenderInfo
	{
		public PathIcon Icon;

		public int Color;

		public bool OutlineOnly;

		public float rotationDegrees;

		public double DesaturatePercent;
	}
}
