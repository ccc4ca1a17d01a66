/*
 * Turns a tool action into a non-interactive group header: clicks, hover and ripple are off, and
 * colors fall back to the owner's group-header colors. When NeedsBackButton is true,
 * OnUpdatingRowOverride creates an icon button asynchronously. UpdateBackButton places that button
 * in a new first column and wires its click to ask the owner to drill up. The constructor
 * registers the back icon's SVG in the shared icon registry under the name the button's icon later
 * uses. Only the most recently updated button keeps a live click handler.
 */
using System.Windows;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
		internal class ToolActionGroupHeader : ToolAction
		{
				internal override Infragistics.Reveal.Controls.Layouts.ToolAction CreateExternalObject()
				{
						var result = new Infragistics.Reveal.Controls.Layouts.ToolActionGroupHeader(this);
						result.OnImplementation_PropertyChanged("");
						return result;
				}

				internal override Infragistics.Reveal.Controls.Toolbar.ToolActionType ToolActionType
				{
						get { return Toolbar.ToolActionType.GroupHeader; }
				}

				protected override bool IsActionClickable
				{
						get { return false; }
				}

				protected override bool IsActionHoverable
				{
						get { return false; }
				}

				protected override bool IsRippleEnabled
				{
						get { return false; }
				}

				/// <summary>
				/// Bold Verdana at size 13. It is always returned as the desired font, and it
				/// becomes the text style when neither TextStyle nor the owner's cell text style is
				/// set.
				/// </summary>
				private Infragistics.Reveal.FontInfo _defaultFontInfo = new FontInfo()
				{
						FontFamily = new System.Windows.Media.FontFamily("Verdana"),
						FontSize = 13.0,
						FontStyle = FontStyles.Normal,
						FontWeight = FontWeights.Bold,
						FontStretch = FontStretches.Normal
				};

				internal override FontInfo GetDesiredFontInfo(ToolPanel toolPanel)
				{
						return _defaultFontInfo;
				}

				/// <summary>
				/// Reserves a column of 36 units, converted to pixels, for the back button; NaN
				/// means no extra column when no back button is needed.
				/// </summary>
				internal override double GetDesiredAuxiliarySpan(ToolPanel toolPanel, ToolActionMeasurementContext context)
				{
						if (!NeedsBackButton())
								return double.NaN;

						return DeviceUtils.ToPixelUnits(36.0);
				}

				private void UpdateBackButton(NativeUIContent content, NativeUIGrid panel, NativeUIButton button, ToolActionMeasurementContext context)
				{
						var icon = (NativeUIIcon)button.Content;
						if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
						{
								// One-time layout runs only on content not last set up as a group
								// header and only when the panel has exactly two children, so the
								// button is added once. A column is inserted at index 0, the two
								// existing children move to columns 1 and 2, and the button takes
								// column 0.
								if (panel.ChildrenCount == 2)
								{
										panel.AddChild(button);
										panel.InsertColumnDefinition(0, NativeUIGridWidthType.Pixel, GetDesiredAuxiliarySpan(Owner, context));
										panel.SetColumn(panel.GetChildAt(0), 1);
										panel.SetColumn(panel.GetChildAt(1), 2);
										panel.SetColumn(button, 0);
										panel.SetRow(button, 0);
										button.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
										button.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Left;
										// A left margin of -9 with a right margin of 9 shifts the
										// button 9 units left while keeping its total occupied
										// width.
										button.Margin = new Thickness(-9, 0, 9, 0);
										icon.IconName = "ToolbarBackButton";
										icon.CollectionName = "IG_Default";
										icon.Width = DeviceUtils.ToPixelUnits(24.0);
										icon.Height = DeviceUtils.ToPixelUnits(24.0);
								}
						}

						// Color, theme and click handler are applied on every update. When a
						// different button becomes current, the previous button's handler is
						// cleared.
						icon.Stroke = ActualBackIconColor;
						button.BaseTheme = BaseTheme;
						button.Clicked = OnBackButtonClicked;
						if (_iconButton != button)
						{
								if (_iconButton != null)
										_iconButton.Clicked = null;

								_iconButton = button;
						}
				}

				private void OnBackButtonClicked(object sender, NativeUIButtonClickedEventArgs e)
				{
						Owner.RequestDrillUp(this);
				}

				protected override void ClearEventHandlers(NativeUIContent content)
				{
						base.ClearEventHandlers(content);
						// For content not last set up as a group header, the stored button's click
						// handler is detached whenever a back button is in use.
						if (content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
						{
								if (NeedsBackButton() && _iconButton != null)
										_iconButton.Clicked = null;
						}
				}

				internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
				{
						NativeUIContent content = args.InternalContent;
						if (content.Content == null || content.Tag == null || (ToolActionType)content.Tag != this.ToolActionType)
						{
								if (NeedsBackButton())
								{
										// The button is created asynchronously and the Tag is set
										// at once. Inside the callback, the Tag is cleared while
										// UpdateBackButton runs so its one-time layout applies.
										NativeUIComponent.CreateComponent(Owner.View.GetUIContext(), NativeUIComponentBuiltInType.IconButton, UseXPlat() ? NativeUIElementFactoryFlavor.XamDesktop : NativeUIElementFactoryFlavor.XamCSharp, (icon) =>
										{
												var button = (NativeUIButton)icon;
												content.Tag = null;
												UpdateBackButton(content, panel, button, context);
												content.Tag = ToolActionType;
										});
								}

								content.Tag = ToolActionType;
						}
						else
						{
								if (NeedsBackButton())
								{
										// The button is the third child, since it was added after
										// the two existing children.
										var button = (NativeUIButton)panel.GetChildAt(2);
										UpdateBackButton(content, panel, button, context);
								}
						}
				}

				private const string BackButtonSVG = "<svg width=\"24\" height=\"24\" viewBox=\"0 0 24 24\" fill=\"none\" xmlns=\"http://www.w3.org/2000/svg\"><path d=\"M11.0936 18.0748L5.04492 11.9739L11.0936 5.9252\" stroke-linecap=\"round\" stroke-linejoin=\"round\"/><path d=\"M5.65907 12H18.4091\" stroke-linecap=\"round\" stroke-linejoin=\"round\"/></svg>";

				private NativeUIButton _iconButton;

				public ToolActionGroupHeader()
				{
						// Registers the SVG only when the name is absent, so constructing many
						// headers adds it once.
						if (SvgIconRegistry.Instance.GetSvgPathString("IG_Default", "ToolbarBackButton") == null)
								SvgIconRegistry.Instance.AddSvgPathString("IG_Default", "ToolbarBackButton", BackButtonSVG);
				}

				internal const string ActualBackIconColorPropertyName = "ActualBackIconColor";

				private Brush _actualBackIconColor = null;
				/// <summary>
				/// Resolved back icon color: BackIconColor when set, otherwise the resolved text
				/// color. Only UpdateThemeOverride assigns it.
				/// </summary>
				public Brush ActualBackIconColor
				{
						get
						{
								return this._actualBackIconColor;
						}
						private set
						{
								var oldValue = this._actualBackIconColor;
								this._actualBackIconColor = value;
								if (oldValue != this._actualBackIconColor)
								{
										this.OnPropertyChanged(ToolActionGroupHeader.ActualBackIconColorPropertyName, oldValue, this._actualBackIconColor);
								}
						}
				}
				internal const string BackIconColorPropertyName = "BackIconColor";

				private Brush _backIconColor = null;
				public Brush BackIconColor
				{
						get
						{
								return this._backIconColor;
						}
						set
						{
								var oldValue = this._backIconColor;
								this._backIconColor = value;
								if (oldValue != this._backIconColor)
								{
										this.OnPropertyChanged(ToolActionGroupHeader.BackIconColorPropertyName, oldValue, this._backIconColor);
								}
						}
				}

				protected override void UpdateThemeOverride()
				{
						base.UpdateThemeOverride();

						if (_iconButton != null)
								_iconButton.BaseTheme = BaseTheme;

						// Each resolved color uses the explicit value when set and the owner's
						// group-header color otherwise.
						this.ActualBackground = this.Background != null ? this.Background : Owner.ActualGroupHeaderBackgroundColor;
						this.ActualTextColor = this.TextColor != null ? this.TextColor : Owner.ActualGroupHeaderTextColor;
						this.ActualSubtitleTextColor = this.SubtitleTextColor != null ? this.SubtitleTextColor : Owner.ActualGroupHeaderSubtitleTextColor;
						// This line depends on ActualTextColor, so the text color must be resolved
						// first.
						this.ActualBackIconColor = this.BackIconColor != null ? this.BackIconColor : this.ActualTextColor;
						FontInfo textStyle;
						// Font order: TextStyle if set, else the owner's cell text style made
						// bold, else the default font.
						if (this.TextStyle != null)
						{
								textStyle = this.TextStyle.CopyFontInfo();
						}
						else if (Owner.ActualCellTextStyle != null)
						{
								textStyle = Owner.ActualCellTextStyle.CopyFontInfo();
								textStyle.FontWeight = FontWeights.Bold;
						}
						else
						{
								textStyle = _defaultFontInfo;
						}
						this.ActualTextStyle = textStyle;
				}
		}
}
