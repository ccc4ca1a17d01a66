/*
 * Holds the WPF visuals that a data legend model draws with: pools of TextBlocks and
 * ContentControls, a Canvas host taken from the control template, and lazily built default fonts
 * plus shared default brushes. Each pool's create callback makes a new element, adds it to the
 * current Canvas if one exists, and, for the four text pools, records it in a matching list.
 * Activate and deactivate only switch Visibility between Visible and Collapsed, and destroy takes
 * the element back out of the Canvas and its list. When a template arrives, the elements already
 * on the old Canvas move to the new one. Elements created while no Canvas was set are kept in
 * their lists but are not added to the Canvas that arrives later. Refresh requests go back to the
 * model, either queued on its Dispatcher or run at once.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Ink;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
	internal class DataLegendView
	{
		/// <summary>
		/// Canvas found under the name PART_CONTENT in the template. It is null until
		/// OnTemplateProvided runs, which is why every create and destroy callback checks it before
		/// touching Children.
		/// </summary>
		private Canvas _content;
		/// <summary>
		/// One cached default font per text role. Each field stays null until its GetDefault getter
		/// first runs; after that the getter returns the same instance.
		/// </summary>
		private FontInfo _DefaultTitleTextFont;
		private FontInfo _DefaultValueTextFont;
		private FontInfo _DefaultUnitsTextFont;
		private FontInfo _DefaultLabelTextFont;
		private FontInfo _DefaultHeaderTextFont;
		private FontInfo _DefaultSummaryTextFont;
		private FontInfo _DefaultGroupTextFont;

		/// <summary>
		/// The pool callbacks are lambdas that capture this. They therefore always reach the
		/// current _content and lists, including a Canvas supplied by a later template.
		/// </summary>
		public DataLegendView(XamDataLegend model)
		{
			this.Model = model;
			this.TitleTextBlocks = new Pool<TextBlock>()
			{
				Create = () => this.TitleTextCreate(), Activate = t => this.TitleTextActivate(t), Disactivate = t => this.TitleTextDisactivate(t), Destroy = t => this.TitleTextDestroy(t)
			};
			this.ValueTextBlocks = new Pool<TextBlock>()
			{
				Create = () => this.ValueTextCreate(), Activate = t => this.ValueTextActivate(t), Disactivate = t => this.ValueTextDisactivate(t), Destroy = t => this.ValueTextDestroy(t)
			};
			this.UnitsTextBlocks = new Pool<TextBlock>()
			{
				Create = () => this.UnitsTextCreate(), Activate = t => this.UnitsTextActivate(t), Disactivate = t => this.UnitsTextDisactivate(t), Destroy = t => this.UnitsTextDestroy(t)
			};
			this.LegendBadges = new Pool<ContentControl>()
			{
				Create = () => this.LegendBadgeCreate(), Activate = t => this.LegendBadgeActivate(t), Disactivate = t => this.LegendBadgeDisactivate(t), Destroy = t => this.LegendBadgeDestroy(t)
			};
			this.LabelTextBlocks = new Pool<TextBlock>()
			{
				Create = () => this.LabelTextCreate(), Activate = t => this.LabelTextActivate(t), Disactivate = t => this.LabelTextDisactivate(t), Destroy = t => this.LabelTextDestroy(t)
			};
			this.LabelTextBlocksList = new List<TextBlock>();
			this.TitleTextBlocksList = new List<TextBlock>();
			this.ValueTextBlocksList = new List<TextBlock>();
			this.UnitsTextBlocksList = new List<TextBlock>();
			this.LegendBadgesList = new List<ContentControl>();
		}

		#region Visual Structures

		/// <summary>
		/// Each TextBlock list holds every block its pool has created and not yet destroyed,
		/// whether visible or collapsed. A list can therefore be longer than the number of blocks
		/// in use for one render.
		/// </summary>
		internal List<TextBlock> LabelTextBlocksList { get; set; }
		internal List<TextBlock> TitleTextBlocksList { get; set; }
		internal List<TextBlock> ValueTextBlocksList { get; set; }
		internal List<TextBlock> UnitsTextBlocksList { get; set; }
		internal List<ContentControl> LegendBadgesList { get; set; }
		/// <summary>
		/// Inactive pooled elements stay in the Canvas, only collapsed. Reusing one is a Visibility
		/// change, not an add or remove on the visual tree.
		/// </summary>
		internal Pool<TextBlock> LabelTextBlocks { get; set; }
		internal Pool<TextBlock> TitleTextBlocks { get; set; }
		internal Pool<TextBlock> ValueTextBlocks { get; set; }
		internal Pool<TextBlock> UnitsTextBlocks { get; set; }
		internal Pool<ContentControl> LegendBadges { get; set; }

		#endregion

		/// <summary>
		/// The list entry is made even when no Canvas exists yet. The Canvas add is skipped in that
		/// case.
		/// </summary>
		internal TextBlock TitleTextCreate()
		{
			var result = new TextBlock();
			if (this._content != null) this._content.Children.Add(result);
			this.TitleTextBlocksList.Add(result);
			return result;
		}

		/// <summary>
		/// A Collapsed element is left out of layout and rendering, so a parked pool element draws
		/// nothing and still keeps its Canvas position.
		/// </summary>
		internal void TitleTextActivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Visible;
		}

		internal void TitleTextDisactivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Collapsed;
		}

		/// <summary>
		/// Undoes both steps of TitleTextCreate, so the block leaves the Canvas and no longer
		/// counts in TitleTextBlocksList.
		/// </summary>
		internal void TitleTextDestroy(TextBlock t)
		{
			if (this._content != null) this._content.Children.Remove(t);
			this.TitleTextBlocksList.Remove(t);
		}

		/// <summary>
		/// Follows the same pattern as TitleTextCreate: the block is added to the Canvas only if
		/// one exists and is always recorded in its own list.
		/// </summary>
		internal TextBlock ValueTextCreate()
		{
			var result = new TextBlock();
			if (this._content != null) this._content.Children.Add(result);
			this.ValueTextBlocksList.Add(result);
			return result;
		}

		internal TextBlock UnitsTextCreate()
		{
			var result = new TextBlock();
			if (this._content != null) this._content.Children.Add(result);
			this.UnitsTextBlocksList.Add(result);
			return result;
		}

		internal TextBlock LabelTextCreate()
		{
			var result = new TextBlock();
			if (this._content != null) this._content.Children.Add(result);
			this.LabelTextBlocksList.Add(result);
			return result;
		}

		internal void ValueTextActivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Visible;
		}

		internal void ValueTextDisactivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Collapsed;
		}

		internal void UnitsTextActivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Visible;
		}

		internal void UnitsTextDisactivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Collapsed;
		}

		internal void LabelTextActivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Visible;
		}

		internal void LabelTextDisactivate(TextBlock t)
		{
			t.Visibility = System.Windows.Visibility.Collapsed;
		}

		internal void ValueTextDestroy(TextBlock t)
		{
			if (this._content != null) this._content.Children.Remove(t);
			this.ValueTextBlocksList.Remove(t);
		}

		internal void UnitsTextDestroy(TextBlock t)
		{
			if (this._content != null) this._content.Children.Remove(t);
			this.UnitsTextBlocksList.Remove(t);
		}

		internal void LabelTextDestroy(TextBlock t)
		{
			if (this._content != null) this._content.Children.Remove(t);
			this.LabelTextBlocksList.Remove(t);
		}

		/// <summary>
		/// Badges are tracked only through the Canvas. This creator records the control in no list,
		/// and LegendBadgeDestroy only removes it from the Canvas.
		/// </summary>
		internal ContentControl LegendBadgeCreate()
		{
			var result = new ContentControl();
			if (this._content != null) this._content.Children.Add(result);
			return result;
		}

		internal void LegendBadgeActivate(ContentControl t)
		{
			t.Visibility = System.Windows.Visibility.Visible;
		}

		internal void LegendBadgeDisactivate(ContentControl t)
		{
			t.Visibility = System.Windows.Visibility.Collapsed;
		}

		internal void LegendBadgeDestroy(ContentControl t)
		{
			if (this._content != null) this._content.Children.Remove(t);
		}

		public XamDataLegend Model { get; private set; }

		/// <summary>
		/// A resize does not draw here. It asks the model to queue a refresh, so several resizes
		/// close together can be handled by later refresh passes.
		/// </summary>
		internal void OnContainerResized()
		{
			this.Model.QueueRefresh();
		}

		public bool IsValid { get { return true; } }

		/// <summary>
		/// The old children are copied into a temporary list and the old Canvas is cleared before
		/// the new Canvas is set. A WPF element can have only one visual parent, so adding it to
		/// the new Canvas while it still sits in the old one would throw. For example, 3 title
		/// blocks and 2 badges on the old Canvas all move, in their original order. A template part
		/// that is not a Canvas makes the cast throw. A missing part leaves _content null, and
		/// later creates then skip the Canvas.
		/// </summary>
		internal void OnTemplateProvided(Func<string, DependencyObject> getTemplateChild)
		{
			var oldContent = this._content;
			var list = new List<UIElement>();
			if (oldContent != null)
			{
				foreach (var x in oldContent.Children)
				{
					list.Add((UIElement)x);
				}

				oldContent.Children.Clear();
			}

			this._content = (Canvas)getTemplateChild("PART_CONTENT");

			foreach (var item in list)
			{
				this._content.Children.Add((UIElement)item);
			}
		}

		/// <summary>
		/// Posts the model's DoRefresh to its Dispatcher at Normal priority and returns at once
		/// with true. The refresh runs later on the Dispatcher thread, whereas Flush runs DoRefresh
		/// synchronously.
		/// </summary>
		internal bool QueueRefresh()
		{
			this.Model.Dispatcher.BeginInvoke(new Action(this.Model.DoRefresh), System.Windows.Threading.DispatcherPriority.Normal);
			return true;
		}

		/// <summary>
		/// Returns only the Size part of FontUtil's measurement of the string in the given font.
		/// </summary>
		internal System.Windows.Size MeasureText(string titleText, FontInfo TitleTextFont)
		{
			return FontUtil.MeasureString(titleText, TitleTextFont).Size;
		}

		/// <summary>
		/// Sets the Canvas.Left and Canvas.Top attached properties. These take effect only when the
		/// element's parent is a Canvas, as _content is.
		/// </summary>
		internal void SetPosition(UIElement element, double left, double top)
		{
			Canvas.SetLeft(element, left);
			Canvas.SetTop(element, top);
		}

		internal void FinishRender(DataLegendContent context)
		{
		}

		/// <summary>
		/// Applies the font to the block through FontInfo.Apply, so the font's settings are written
		/// onto that TextBlock.
		/// </summary>
		internal void EnsureFont(TextBlock tb, FontInfo fontInfo)
		{
			fontInfo.Apply(tb);
		}

		public void Flush()
		{
			this.Model.DoRefresh();
		}

		/// <summary>
		/// Builds the font from the FontDefaults data legend values on the first call and caches
		/// it. Every later call returns the same object, so a change made to it by one caller is
		/// seen by every other caller.
		/// </summary>
		internal FontInfo GetDefaultTitleTextFont()
		{
			if (this._DefaultTitleTextFont != null) return this._DefaultTitleTextFont;

			this._DefaultTitleTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultTitleTextFont;
		}

		internal FontInfo GetDefaultValueTextFont()
		{
			if (this._DefaultValueTextFont != null) return this._DefaultValueTextFont;

			this._DefaultValueTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultValueTextFont;
		}

		internal FontInfo GetDefaultUnitsTextFont()
		{
			if (this._DefaultUnitsTextFont != null) return this._DefaultUnitsTextFont;

			this._DefaultUnitsTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultUnitsTextFont;
		}

		internal FontInfo GetDefaultLabelTextFont()
		{
			if (this._DefaultLabelTextFont != null) return this._DefaultLabelTextFont;

			this._DefaultLabelTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultLabelTextFont;
		}

		/// <summary>
		/// The header font differs from the other defaults only in its weight, which comes from
		/// DataLegendHeaderFontWeight.
		/// </summary>
		internal FontInfo GetDefaultHeaderTextFont()
		{
			if (this._DefaultHeaderTextFont != null) return this._DefaultHeaderTextFont;

			this._DefaultHeaderTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendHeaderFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultHeaderTextFont;
		}

		internal FontInfo GetDefaultSummaryTextFont()
		{
			if (this._DefaultSummaryTextFont != null) return this._DefaultSummaryTextFont;

			this._DefaultSummaryTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultSummaryTextFont;
		}

		internal FontInfo GetDefaultGroupTextFont()
		{
			if (this._DefaultGroupTextFont != null) return this._DefaultGroupTextFont;

			this._DefaultGroupTextFont = new FontInfo()
			{
				FontFamily = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontFamily,
				FontSize = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontSize,
				FontStyle = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStyle,
				FontWeight = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontWeight,
				FontStretch = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontStretch,
				FontVariant = Infragistics.Reveal.Controls.FontDefaults.DataLegendFontVariant
			};

			return this._DefaultGroupTextFont;
		}

		/// <summary>
		/// The brush getters cache nothing. All seven return the one shared
		/// FontDefaults.DataLegendFontBrush.
		/// </summary>
		internal System.Windows.Media.Brush GetDefaultValueTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		internal System.Windows.Media.Brush GetDefaultUnitsTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		internal System.Windows.Media.Brush GetDefaultLabelTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		internal System.Windows.Media.Brush GetDefaultTitleTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		internal System.Windows.Media.Brush GetDefaultHeaderTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		internal System.Windows.Media.Brush GetDefaultSummaryTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		internal System.Windows.Media.Brush GetDefaultGroupTextBrush()
		{
			return Infragistics.Reveal.Controls.FontDefaults.DataLegendFontBrush;
		}

		/// <summary>
		/// Ignores the width and height passed in. It only invalidates the model's measure, so WPF
		/// layout asks the model again for its desired size.
		/// </summary>
		internal void DesiredSizeChanged(double width, double height)
		{
			this.Model.InvalidateMeasure();
		}

		public void EnsureMetrics(TextBlock txtBlock, FontInfo font)
		{
		}

		public void StartRenderRow()
		{
		}

		public void EndRenderRow()
		{
		}
	}
}
