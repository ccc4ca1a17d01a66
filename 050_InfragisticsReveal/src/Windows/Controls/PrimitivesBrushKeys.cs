/*
 * Defines a set of shared WPF resource keys, one per named fill, stroke, foreground or text color
 * for tab controls and tab items, pager buttons, tool windows and their caption buttons, drop
 * targets, carousel items and resizer bars. Each field is built once by the type's static
 * initializer from a StaticPropertyResourceKey, which comes from the Themes namespace imported
 * below. The constructor is given this class as the owner and a string equal to the field's own
 * name. Callers read the fields, for example through x:Static in XAML or FindResource and
 * SetResourceReference in code, and WPF resolves each key against the resource dictionaries in
 * scope at that element. The class holds no mutable state and has no methods; because every field
 * is public, static and readonly, it hands every caller the same key instances.
 */
using System.Windows;
using Infragistics.Reveal.Windows.Themes;

namespace Infragistics.Reveal.Windows.Controls
{
    /// <summary>
    /// A collection of resource keys for all brushes defined in primitives
    /// </summary>
    public static class PrimitivesBrushKeys
    {
        /// <summary>
        /// This is the only field whose name does not end in Key. Its string argument is spelled
        /// exactly like the field name, as in every entry below. Any rename should change both the
        /// name and the string together so that pattern holds. The field is typed as the WPF base
        /// class ResourceKey, so callers depend only on that base type and never on
        /// StaticPropertyResourceKey itself.
        /// </summary>
        public static readonly ResourceKey ComparisonOperatorSelectorDrawingImagesFill = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ComparisonOperatorSelectorDrawingImagesFill");

        /// <summary>
        /// Background key for the tab content area. It is kept apart from the tab strip and the
        /// four edge keys that follow, so the content and the surrounding frame can resolve to
        /// different resources.
        /// </summary>
        public static readonly ResourceKey TabContentBackgroundFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabContentBackgroundFillKey");

        /// <summary>
        /// The tab control frame is split into a strip center plus four edge centers: top, bottom,
        /// left and right. This gives each side its own key. Adding a side means adding a field
        /// here in the same pattern and supplying a resource under it in the dictionaries that
        /// resolve these keys.
        /// </summary>
        public static readonly ResourceKey TabControlTabStripCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabControlTabStripCenterFillKey");

        public static readonly ResourceKey TabControlTopCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabControlTopCenterFillKey");

        public static readonly ResourceKey TabControlBottomCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabControlBottomCenterFillKey");

        public static readonly ResourceKey TabControlLeftCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabControlLeftCenterFillKey");

        public static readonly ResourceKey TabControlRightCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabControlRightCenterFillKey");

        /// <summary>
        /// Starts the Normal tab item group: an outer border, four edge centers, a dark and light
        /// highlight pair, and a text fill. The Hottrack and IsSelected groups below reuse most of
        /// these suffixes, so each visual piece has one key per state.
        /// </summary>
        public static readonly ResourceKey TabItemNormalOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalOuterBorderFillKey");

        public static readonly ResourceKey TabItemNormalBottomCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalBottomCenterFillKey");

        public static readonly ResourceKey TabItemNormalTopCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalTopCenterFillKey");

        public static readonly ResourceKey TabItemNormalLeftCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalLeftCenterFillKey");

        /// <summary>
        /// Right edge of the Normal group. The highlight pair directly under it has no blank line
        /// before it; the spacing has no effect on the keys.
        /// </summary>
        public static readonly ResourceKey TabItemNormalRightCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalRightCenterFillKey");
        /// <summary>
        /// Dark half of the Normal highlight pair. Its light partner follows, and both appear again
        /// under the Hottrack and IsSelected prefixes.
        /// </summary>
        public static readonly ResourceKey TabItemNormalHighlightDarkFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalHighlightDarkFillKey");
        public static readonly ResourceKey TabItemNormalHighlightLightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalHighlightLightFillKey");

        /// <summary>
        /// The text fill has its own key, separate from the background pieces. A theme can
        /// therefore change text color per state without touching border or center resources.
        /// </summary>
        public static readonly ResourceKey TabItemNormalTextFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemNormalTextFillKey");

        /// <summary>
        /// Starts the Hottrack tab item group. It repeats the Normal suffixes and adds
        /// MiddleCenter, which the Normal group does not have.
        /// </summary>
        public static readonly ResourceKey TabItemHottrackOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackOuterBorderFillKey");

        /// <summary>
        /// MiddleCenter exists only under the Hottrack prefix in this class. A template that looks
        /// it up for another state would need a new field here first.
        /// </summary>
        public static readonly ResourceKey TabItemHottrackMiddleCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackMiddleCenterFillKey");

        public static readonly ResourceKey TabItemHottrackBottomCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackBottomCenterFillKey");

        public static readonly ResourceKey TabItemHottrackTopCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackTopCenterFillKey");

        public static readonly ResourceKey TabItemHottrackLeftCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackLeftCenterFillKey");

        public static readonly ResourceKey TabItemHottrackRightCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackRightCenterFillKey");
        /// <summary>
        /// Hottrack highlight pair, named exactly like the Normal pair except for the state word.
        /// </summary>
        public static readonly ResourceKey TabItemHottrackHighlightDarkFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackHighlightDarkFillKey");
        public static readonly ResourceKey TabItemHottrackHighlightLightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackHighlightLightFillKey");

        /// <summary>
        /// Hottrack text fill, the counterpart of the Normal and IsSelected text keys.
        /// </summary>
        public static readonly ResourceKey TabItemHottrackTextFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackTextFillKey");

        /// <summary>
        /// Starts the IsSelected tab item group. It has the same core suffixes as Normal, plus a
        /// close button foreground and left and right highlights.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedOuterBorderFillKey");

        public static readonly ResourceKey TabItemIsSelectedBottomCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedBottomCenterFillKey");

        /// <summary>
        /// This key ends in ForegroundKey rather than FillKey, and no other state group in this
        /// class has a close button key. Lookups must use this exact field.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedCloseButtonForegroundKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedCloseButtonForegroundKey");

        public static readonly ResourceKey TabItemIsSelectedTopCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedTopCenterFillKey");

        public static readonly ResourceKey TabItemIsSelectedLeftCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedLeftCenterFillKey");

        public static readonly ResourceKey TabItemIsSelectedRightCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedRightCenterFillKey");
        /// <summary>
        /// IsSelected dark and light highlight pair, matching the other two state groups.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedHighlightDarkFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedHighlightDarkFillKey");
        public static readonly ResourceKey TabItemIsSelectedHighlightLightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedHighlightLightFillKey");
        /// <summary>
        /// Left and right highlight keys appear only in the IsSelected group. They sit beside, not
        /// in place of, the dark and light pair above.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedLeftHighlightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedLeftHighlightFillKey");
        public static readonly ResourceKey TabItemIsSelectedRightHighlightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedRightHighlightFillKey");

        /// <summary>
        /// IsSelected text fill, which completes the trio of per-state text keys.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedTextFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedTextFillKey");

        /// <summary>
        /// The combined IsSelectedHottrack prefix has its own four keys: outer border, outer glow,
        /// side highlight and top highlight. It has no edge center or text keys of its own.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedHottrackOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedHottrackOuterBorderFillKey");

        public static readonly ResourceKey TabItemIsSelectedHottrackOuterGlowFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedHottrackOuterGlowFillKey");

        /// <summary>
        /// Side and top highlights for the combined state are two separate keys, so each edge can
        /// resolve independently.
        /// </summary>
        public static readonly ResourceKey TabItemIsSelectedHottrackSideHighlightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedHottrackSideHighlightFillKey");
        public static readonly ResourceKey TabItemIsSelectedHottrackTopHighlightFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemIsSelectedHottrackTopHighlightFillKey");

        /// <summary>
        /// The Disabled group uses one CenterFillKey instead of four edge centers, so a single
        /// resource covers the whole center for that state.
        /// </summary>
        public static readonly ResourceKey TabItemDisabledOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemDisabledOuterBorderFillKey");

        public static readonly ResourceKey TabItemDisabledCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemDisabledCenterFillKey");

        /// <summary>
        /// This Hottrack glow key sits after the Disabled keys rather than with the Hottrack group.
        /// Field order affects only the order of static initialization, not how a key is found,
        /// since callers reference the field directly.
        /// </summary>
        public static readonly ResourceKey TabItemHottrackCenterGlowFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "TabItemHottrackCenterGlowFillKey");

        /// <summary>
        /// Starts the XamPagerButton group: glyph, gradient and border pieces, then hottrack and
        /// pressed variants. All the names are used as they stand.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonGlyphFillKey");

        public static readonly ResourceKey XamPagerButtonBlueGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonBlueGradientFillKey");

        public static readonly ResourceKey XamPagerButtonLeftInnerBorderGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonLeftInnerBorderGradientFillKey");

        /// <summary>
        /// Outer border for the pager button's resting look. Hottrack and pressed each have their
        /// own border key further down.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonOuterBorderFillKey");

        public static readonly ResourceKey XamPagerButtonCenterGrayGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonCenterGrayGradientFillKey");

        public static readonly ResourceKey XamPagerButtonLeftOuterBorderGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonLeftOuterBorderGradientFillKey");

        /// <summary>
        /// Hottrack for the pager button splits into a fill and a border key. There is no separate
        /// hottrack glyph key.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonHottrackFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHottrackFillKey");

        public static readonly ResourceKey XamPagerButtonHottrackBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHottrackBorderFillKey");

        /// <summary>
        /// The pressed state has a border key and a center key. This matches the center naming of
        /// the hottrack pair's fill only in purpose, not in spelling.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonPressedBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonPressedBorderFillKey");

        public static readonly ResourceKey XamPagerButtonPressedCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonPressedCenterFillKey");

        /// <summary>
        /// Starts the XamPagerButtonH group. It repeats the ten XamPagerButton names one for one,
        /// with H inserted after Button. Each name is its own field, so resources must be supplied
        /// under both groups wherever both are used.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonHGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHGlyphFillKey");

        public static readonly ResourceKey XamPagerButtonHBlueGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHBlueGradientFillKey");

        public static readonly ResourceKey XamPagerButtonHLeftInnerBorderGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHLeftInnerBorderGradientFillKey");

        /// <summary>
        /// Outer border key of the H group, the counterpart of XamPagerButtonOuterBorderFillKey
        /// above.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonHOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHOuterBorderFillKey");

        public static readonly ResourceKey XamPagerButtonHCenterGrayGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHCenterGrayGradientFillKey");

        public static readonly ResourceKey XamPagerButtonHLeftOuterBorderGradientFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHLeftOuterBorderGradientFillKey");

        /// <summary>
        /// Hottrack fill and border for the H group, matching the pair in the first pager group.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonHHottrackFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHHottrackFillKey");

        public static readonly ResourceKey XamPagerButtonHHottrackBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHHottrackBorderFillKey");

        /// <summary>
        /// Pressed border and center for the H group. These are the last two keys of its ten-key
        /// set.
        /// </summary>
        public static readonly ResourceKey XamPagerButtonHPressedBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHPressedBorderFillKey");

        public static readonly ResourceKey XamPagerButtonHPressedCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "XamPagerButtonHPressedCenterFillKey");

        /// <summary>
        /// Tool window background key. It is kept apart from the active and inactive frame keys
        /// that follow, so the background does not change with activation unless a theme maps it
        /// that way.
        /// </summary>
        public static readonly ResourceKey ToolWindowBackgroundFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowBackgroundFillKey");

        /// <summary>
        /// The active frame has outer border, inner border, center and caption keys. The inactive
        /// frame repeats these four from ToolWindowInactiveOuterBorderFillKey on.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCenterFillKey");

        public static readonly ResourceKey ToolWindowActiveCaptionFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCaptionFillKey");

        /// <summary>
        /// Inactive frame group, name for name with the active group above.
        /// </summary>
        public static readonly ResourceKey ToolWindowInactiveOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowInactiveInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowInactiveCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveCenterFillKey");

        public static readonly ResourceKey ToolWindowInactiveCaptionFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveCaptionFillKey");

        /// <summary>
        /// Caption text has one key for the active state and one for the inactive state. These are
        /// separate from the caption background keys.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveCaptionTextFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCaptionTextFillKey");

        public static readonly ResourceKey ToolWindowInactiveCaptionTextFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveCaptionTextFillKey");

        /// <summary>
        /// The active caption is split into outer border, inner border and center. The inactive
        /// caption has the same split further down.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveCaptionOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCaptionOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCaptionInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCaptionInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCaptionCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCaptionCenterFillKey");

        /// <summary>
        /// Numbered outer border keys 1 through 4 for the active window. The inactive window has
        /// its own 1 through 4 set below. The numbers are part of the names only; the code does
        /// nothing with them.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveOuterBorder1FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveOuterBorder1FillKey");

        public static readonly ResourceKey ToolWindowActiveOuterBorder2FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveOuterBorder2FillKey");

        public static readonly ResourceKey ToolWindowActiveOuterBorder3FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveOuterBorder3FillKey");

        public static readonly ResourceKey ToolWindowActiveOuterBorder4FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveOuterBorder4FillKey");

        /// <summary>
        /// Inactive caption border and center keys, which mirror the active caption split.
        /// </summary>
        public static readonly ResourceKey ToolWindowInactiveCaptionOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveCaptionOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowInactiveCaptionInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveCaptionInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowInactiveCaptionCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveCaptionCenterFillKey");

        /// <summary>
        /// Inactive counterparts of the numbered outer border keys, again 1 through 4.
        /// </summary>
        public static readonly ResourceKey ToolWindowInactiveOuterBorder1FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveOuterBorder1FillKey");

        public static readonly ResourceKey ToolWindowInactiveOuterBorder2FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveOuterBorder2FillKey");

        public static readonly ResourceKey ToolWindowInactiveOuterBorder3FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveOuterBorder3FillKey");

        public static readonly ResourceKey ToolWindowInactiveOuterBorder4FillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowInactiveOuterBorder4FillKey");

        /// <summary>
        /// The active min/max button has Normal, Hottrack and Pressed states, each with outer
        /// border, inner border and center, for nine keys in all.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveMinMaxButtonNormalOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonNormalOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonNormalInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonNormalInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonNormalCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonNormalCenterFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonHottrackOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonHottrackOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonHottrackInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonHottrackInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonHottrackCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonHottrackCenterFillKey");

        /// <summary>
        /// Pressed keys for the active min/max button, the last of its three states.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveMinMaxButtonPressedOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonPressedOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonPressedInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonPressedInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveMinMaxButtonPressedCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveMinMaxButtonPressedCenterFillKey");

        /// <summary>
        /// The not-active min/max button uses the prefix ToolWindowNotActive, not
        /// ToolWindowInactive, and has only a Normal state. A lookup written with the Inactive
        /// spelling would need a different field.
        /// </summary>
        public static readonly ResourceKey ToolWindowNotActiveMinMaxButtonNormalOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowNotActiveMinMaxButtonNormalOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowNotActiveMinMaxButtonNormalInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowNotActiveMinMaxButtonNormalInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowNotActiveMinMaxButtonNormalCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowNotActiveMinMaxButtonNormalCenterFillKey");

        /// <summary>
        /// The active close button follows the same Normal, Hottrack and Pressed layout as the
        /// min/max button, each with outer border, inner border and center.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveCloseButtonNormalOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonNormalOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonNormalInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonNormalInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonNormalCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonNormalCenterFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonHottrackOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonHottrackOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonHottrackInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonHottrackInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonHottrackCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonHottrackCenterFillKey");

        /// <summary>
        /// Pressed keys for the active close button, matching the min/max pressed trio.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveCloseButtonPressedOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonPressedOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonPressedInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonPressedInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonPressedCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonPressedCenterFillKey");

        /// <summary>
        /// The not-active close button, like the not-active min/max button, has only Normal keys
        /// and uses the NotActive spelling.
        /// </summary>
        public static readonly ResourceKey ToolWindowNotActiveCloseButtonNormalOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowNotActiveCloseButtonNormalOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowNotActiveCloseButtonNormalInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowNotActiveCloseButtonNormalInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowNotActiveCloseButtonNormalCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowNotActiveCloseButtonNormalCenterFillKey");

        /// <summary>
        /// Only the active Normal close button glyph has a stroke key. The glyph fill keys cover
        /// Normal, Hottrack and Pressed.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveCloseButtonNormalGlyphStrokeKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonNormalGlyphStrokeKey");
        public static readonly ResourceKey ToolWindowActiveCloseButtonNormalGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonNormalGlyphFillKey");

        /// <summary>
        /// Glyph fill keys for the active close button in the Hottrack and Pressed states. There is
        /// no matching stroke key for these states.
        /// </summary>
        public static readonly ResourceKey ToolWindowActiveCloseButtonHottrackGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonHottrackGlyphFillKey");

        public static readonly ResourceKey ToolWindowActiveCloseButtonPressedGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowActiveCloseButtonPressedGlyphFillKey");

        /// <summary>
        /// The disabled close button has no Active or NotActive split. Its four keys are outer
        /// border, inner border, center and glyph fill.
        /// </summary>
        public static readonly ResourceKey ToolWindowDisabledCloseButtonOuterBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowDisabledCloseButtonOuterBorderFillKey");

        public static readonly ResourceKey ToolWindowDisabledCloseButtonInnerBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowDisabledCloseButtonInnerBorderFillKey");

        public static readonly ResourceKey ToolWindowDisabledCloseButtonCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowDisabledCloseButtonCenterFillKey");

        public static readonly ResourceKey ToolWindowDisabledCloseButtonGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ToolWindowDisabledCloseButtonGlyphFillKey");

        /// <summary>
        /// Drag-and-drop keys: the drop target is named as a stroke and the drop indicator as a
        /// fill.
        /// </summary>
        public static readonly ResourceKey DropTargetStrokeKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "DropTargetStrokeKey");

        public static readonly ResourceKey DropIndicatorFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "DropIndicatorFillKey");

        /// <summary>
        /// This field belongs to this class and is a different field from the one of the same name
        /// on SystemColors. Which resource is found depends on which key object the caller passes.
        /// </summary>
        public static readonly ResourceKey GrayTextBrushKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "GrayTextBrushKey");

        /// <summary>
        /// Carousel item keys come in center and border sets. Each set has an unprefixed base key
        /// plus Hottrack and Pressed variants, for six keys in all.
        /// </summary>
        public static readonly ResourceKey CarouselPanelItemCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "CarouselPanelItemCenterFillKey");

        public static readonly ResourceKey CarouselPanelItemHottrackCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "CarouselPanelItemHottrackCenterFillKey");

        public static readonly ResourceKey CarouselPanelItemPressedCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "CarouselPanelItemPressedCenterFillKey");

        /// <summary>
        /// Border set for carousel items, matching the three center keys above state for state.
        /// </summary>
        public static readonly ResourceKey CarouselPanelItemBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "CarouselPanelItemBorderFillKey");

        public static readonly ResourceKey CarouselPanelItemHottrackBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "CarouselPanelItemHottrackBorderFillKey");

        public static readonly ResourceKey CarouselPanelItemPressedBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "CarouselPanelItemPressedBorderFillKey");

        /// <summary>
        /// The popup resizer bar has glyph, center and border keys, in a separate group from the
        /// single ResizerBarFillKey below.
        /// </summary>
        public static readonly ResourceKey PopupResizerBarGlyphFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "PopupResizerBarGlyphFillKey");

        public static readonly ResourceKey PopupResizerBarCenterFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "PopupResizerBarCenterFillKey");

        public static readonly ResourceKey PopupResizerBarBorderFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "PopupResizerBarBorderFillKey");

        /// <summary>
        /// Last field in the class. It is one standalone key for the resizer bar, with no state
        /// variants and no link to the PopupResizerBar keys.
        /// </summary>
        public static readonly ResourceKey ResizerBarFillKey = new StaticPropertyResourceKey(typeof(PrimitivesBrushKeys), "ResizerBarFillKey");
    }
}
