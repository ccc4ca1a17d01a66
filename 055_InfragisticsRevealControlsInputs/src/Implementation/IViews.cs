/*
 * Declares the view contracts that sit beside the input models. Each interface holds its model in
 * a settable Model property and offers update and factory methods, while native elements travel as
 * object. All ten share OnInit, Ready, OnContainerProvided, OnAttachedToUI and OnDetachedFromUI.
 * For animation, a view builds an AnimationKeyFrameEffect from a timing the caller passes in and
 * returns it, instead of running anything itself.
 */
using Infragistics.Controls;
using Infragistics.Reveal.Controls.Theming.Implementation;
using System;
using System.Collections.Generic;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    /// <summary>
    /// View for a ButtonGroup. AttachButton and DetachButton take Button models, so how the native
    /// element is added or removed is left to the view.
    /// </summary>
    internal interface IButtonGroupView
    {
        /// <summary>
        /// The setter lets the view keep a reference back to its model; every interface in this
        /// file has the same two-way Model link.
        /// </summary>
        ButtonGroup Model { get; set; }

        void OnInit();
        void ClearButtons();
        void AppendContentChild(object content);
        void UpdateSize();
        void UpdateButtonAlignment(Button button);
        void OnDetachedFromUI();
        void OnAttachedToUI();
        /// <summary>
        /// A plain bool with no matching event, so callers have to ask for readiness; this contract
        /// carries no ready notification.
        /// </summary>
        bool Ready();
        void DetachButton(Button b);
        void AttachButton(Button b);
        void OnContainerProvided(Object container);
    }

    /// <summary>
    /// View for a single Button. The Button and Label properties expose the native elements as
    /// object, and the content methods let the model replace what the button shows.
    /// </summary>
    internal interface IButtonView
    {
        object Button { get; }
        object Label { get; }
        Button Model { get; set; }

        void OnInit();
        void OnIsDisabledChanged();
        void OnDisableRippleChanged();
        void UpdateSize();
        void UpdateContentAlignment();
        void UpdateNativeButton();
        void UpdateMinWidth(double minWidth);
        void UpdateMinHeight(double minHeight);
        /// <summary>
        /// Takes final values rather than theme keys; the contract gives the view no theme or
        /// resolver, so any theme lookup has to be done before this call.
        /// </summary>
        void UpdateShadowElevation(int actualDisabledElevation, ElevationMode actualElevationMode);
        void UpdateRippleColors(Brush actualRippleColor, Brush brush);
        void UpdateTextStyle(FontInfo textStyle);
        /// <summary>
        /// Returns a bare double array, so the meaning of each index is fixed only by agreement
        /// between the caller and the view.
        /// </summary>
        double[] GetTopAndLeft();
        bool Ready();
        void OnContainerProvided(Object container);
        void EnsureAnimationFactory();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        /// <summary>
        /// Content crosses the contract as object, both here and in GetButtonContent, so no element
        /// type is enforced at compile time.
        /// </summary>
        void AppendButtonContent(object content);
        void ClearButtonContent();
        object GetButtonContent();
    }

    /// <summary>
    /// View for a Checkbox. It exposes its ripple as a Ripple model and its border, box and check
    /// shape as native objects.
    /// </summary>
    internal interface ICheckboxView
    {
        Checkbox Model { get; set; }
        /// <summary>
        /// Typed as the Ripple model rather than object, so the checkbox ripple goes through the
        /// same model/view split as IRippleView.
        /// </summary>
        Ripple Ripple { get; }
        object Border { get; }
        object Box { get; }
        object CheckShape { get; }

        void OnInit();
        void UpdateRippleColors(Brush brush1, Brush brush2);
        void EnsureAnimationFactory();
        void RefreshDefaultValues();
        /// <summary>
        /// This and CreateCheckBackgroundEffect take the same timing type, so a single timing value
        /// can feed both effects.
        /// </summary>
        AnimationKeyFrameEffect CreateCheckMarkEffect(AnimationKeyFrameEffectTiming checkAnimationTiming);
        double GetCheckBorderWidth();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        bool Ready();
        AnimationKeyFrameEffect CreateCheckBackgroundEffect(AnimationKeyFrameEffectTiming checkAnimationTiming);
        /// <summary>
        /// Written as System.Windows.Size in full because the file imports only
        /// System.Windows.Media.
        /// </summary>
        System.Windows.Size GetBoxSize();
        void UpdateCheckShape();
        void OnContainerProvided(Object container);
    }

    /// <summary>
    /// View for an Icon. It can be fed from a data URL, a single SVG path, an array of paths or a
    /// whole SVG string, each through its own Update method.
    /// </summary>
    internal interface IIconView
    {
        Icon Model { get; set; }
        bool UseNativePath { get; }
        object NativeIcon { get; }
        object Path { get; }
        object[] Paths { get; }
        /// <summary>
        /// Each tuple links a parsed SVGNode to an object; the lists below use the same pair type.
        /// </summary>
        List<Tuple<SVGNode, object>> IconElements { get; }
        List<Tuple<SVGNode, object>> PrimaryFillElements { get; }
        List<Tuple<SVGNode, object>> PrimaryStrokeElements { get; }
        List<Tuple<SVGNode, object>> SecondaryFillElements { get; }
        List<Tuple<SVGNode, object>> SecondaryStrokeElements { get; }
        /// <summary>
        /// These two group the same node/element pairs under string keys, using
        /// FastIterationDictionary rather than a plain Dictionary.
        /// </summary>
        FastIterationDictionary<string, List<Tuple<SVGNode, object>>> BrushFillElements { get; }
        FastIterationDictionary<string, List<Tuple<SVGNode, object>>> BrushStrokeElements { get; }

        void OnInit();
        void UpdateTextStyle(FontInfo textStyle);
        void UpdateDataURL(string dataURL);
        void UpdateSVGPath(string sVGPath);
        void UpdateSVGPaths(string[] svgPaths);
        void UpdateSVG(string svg);
        void UpdateViewbox();
        void UpdateSize();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        bool Ready();
        System.Windows.Size GetDefaultSize();
        PrimitiveVisualData[] GetShapeVisualData();
        void OnContainerProvided(Object container);
    }

    /// <summary>
    /// View for an InputGroup. It hosts InputGroupItem children through AttachInput and DetachInput
    /// and exposes the main box, border box, underline and underline ripple as objects.
    /// </summary>
    internal interface IInputGroupView
    {
        InputGroup Model { get; set; }
        object MainBox { get; }
        object BorderBox { get; }
        object Underline { get; }
        object UnderlineRipple { get; }

        void OnInit();
        void ClearInputs();
        void AppendContentChild(object content);
        void DetachInput(InputGroupItem b);
        void AttachInput(InputGroupItem b);
        void UpdateSize();
        void RemoveContentChild(object content);
        void EnsureAnimationFactory();
        /// <summary>
        /// The underline, border and ripple factories each take a timing parameter with the same
        /// name and type.
        /// </summary>
        AnimationKeyFrameEffect CreateUnderlineAnimationEffect(AnimationKeyFrameEffectTiming labelShiftAnimationTiming);
        AnimationKeyFrameEffect CreateBorderAnimationEffect(AnimationKeyFrameEffectTiming labelShiftAnimationTiming);
        void OnDetachedFromUI();
        void OnAttachedToUI();
        AnimationKeyFrameEffect CreateRippleAnimationEffect(AnimationKeyFrameEffectTiming labelShiftAnimationTiming);
        bool Ready();
        void OnContainerProvided(Object container);
    }

    /// <summary>
    /// View for an Input. It wraps a native text input exposed as NativeInput.
    /// </summary>
    internal interface IInputView
    {
        Input Model { get; set; }
        object NativeInput { get; }
        /// <summary>
        /// Read-only here, so only the view tracks composition state; a model can query it but
        /// cannot set it.
        /// </summary>
        bool IsCompositionInProgress { get; }

        void OnInit();
        /// <summary>
        /// The value crosses in both directions as a string, through this method and
        /// GetCurrentValue.
        /// </summary>
        void SetCurrentValue(string value);
        void NotifySizeChanged(System.Windows.Size newSize);
        void OnContainerProvided(Object container);
        void UpdateSize();
        void UpdateShiftPosition();
        void SetDisabled(bool isDisabled);
        void SetReadOnly(bool isReadOnly);
        void OnPlaceholderChanged();
        void OnTypeChanged();
        void UpdateTextStyle(FontInfo actualTextStyle);
        void UpdateInput();
        string GetCurrentValue();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        bool Ready();
        /// <summary>
        /// Selection can be set as a range in one call, or one end at a time with SetSelectionStart
        /// and SetSelectionEnd; positions are ints.
        /// </summary>
        void SetSelectionRange(int selectionStart, int selectionEnd);
        void OnBlur();
        void OnSelect();
        int GetSelectionStart();
        int GetSelectionEnd();
        void SetSelectionEnd(int value);
        void EnsureAnimationFactory();
        AnimationKeyFrameEffect CreateLabelShownAnimationEffect(AnimationKeyFrameEffectTiming labelShiftAnimationTiming);
        void SetSelectionStart(int value);
        void OnFocus(bool preventScroll);
        void SetTextAlignment(System.Windows.HorizontalAlignment alignment);
        void SetSpinnerVisibility(bool visibility);
    }

    /// <summary>
    /// View for a Label. Position and height are read back as doubles, and colour and shift changes
    /// are built as effects from the caller's timing.
    /// </summary>
    internal interface ILabelView
    {
        Label Model { get; set; }
        object NativeLabel { get; }

        void OnInit();
        void EnsureAnimationFactory();
        double GetRestPosition();
        double GetCurrentHeight();
        AnimationKeyFrameEffect CreateLabelShiftAnimationEffect(AnimationKeyFrameEffectTiming labelShiftAnimationTiming);
        AnimationKeyFrameEffect CreateLabelColorAnimationEffect(AnimationKeyFrameEffectTiming labelShiftAnimationTiming);
        void UpdateLabelText();
        void UpdateSize();
        void UpdateShiftPosition();
        void UpdateTextStyle(FontInfo actualTextStyle);
        void UpdateLabelColor(Brush actualTextColor);
        void OnDetachedFromUI();
        void OnAttachedToUI();
        bool Ready();
        void OnContainerProvided(Object container);
        void NotifySizeChanged(System.Windows.Size newSize);
    }

    /// <summary>
    /// IPrefixView and ISuffixView declare the same members and differ only in whether Model is a
    /// Prefix or a Suffix.
    /// </summary>
    internal interface IPrefixView
    {
        Prefix Model { get; set; }

        void OnInit();
        void UpdateShiftPosition();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        bool Ready();
        void AppendSubContent(object content);
        void OnContainerProvided(Object container);
    }

    /// <summary>
    /// View for a Ripple. It creates, animates and removes individual ripple elements and manages a
    /// hover colour.
    /// </summary>
    internal interface IRippleView
    {
        Ripple Model { get; set; }

        void OnInit();
        bool Ready();
        void OnEventSourceChanged();
        void RemoveHoverColor();
        void UpdateHoverElement();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        AnimationKeyFrameEffect CreateRippleEffect(object ele, AnimationKeyFrameEffectTiming timing);
        void RemoveRippleElement(object ele);
        /// <summary>
        /// The object returned is the kind of value that CreateRippleEffect and RemoveRippleElement
        /// accept, so one element can be created, animated and then removed.
        /// </summary>
        object CreateRippleElement(double left, double top, double radius);
        void SetHoverColor();
        void OnContainerProvided(Object container);
    }

    internal interface ISuffixView
    {
        Suffix Model { get; set; }

        void OnInit();
        void UpdateShiftPosition();
        void OnDetachedFromUI();
        void OnAttachedToUI();
        bool Ready();
        void AppendSubContent(object content);
        void OnContainerProvided(Object container);
    }
}
