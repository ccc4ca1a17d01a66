/*
 * Implements a text-entry view that wraps the control from CreateTextBox together with a hint
 * label, focus coordination and host callbacks. Setup creates the label and the field, hooks the
 * focus, key, input, selection and paste events, and adds the field as a subview; almost every
 * later member relies on _field and _label, so Setup must run first. Text changes flow through
 * TextChanged, which applies optional trimming, fires the registered block, toggles the hint and
 * reports single typed characters. Enter and Escape go to registered blocks. Pastes become text or
 * image events. CalculateSizeToFit measures the field and stores the sizes that the getters
 * return.
 */
using System;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Media;
using Control = System.Windows.Controls.Control;
using TextBox = System.Windows.Controls.TextBox;
using System.Windows;
using System.Runtime.InteropServices;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Resources;
using System.IO;

namespace Infragistics
{
    public class CPTextView : CPTextViewBase
    {
		/// <summary>
		/// The editing control created by CreateTextBox. Most members cast it to TextBox or
		/// TextBoxBase, so an override that returns another control type needs those members
		/// overridden as well.
		/// </summary>
		protected Control _field;
		/// <summary>
		/// The hint label, shown while the field has no text; TextChanged switches its visibility.
		/// </summary>
		protected CPLabel _label;

		private ExecutionBlock _textChangedBlock;
		private ExecutionBlock _enterKeyBlock;
        private ExecutionBlock _escapeKeyBlock;
		private ObjectBlock _pasteEventBlock;
		/// <summary>
		/// Set on every key press that the field's KeyDown handler sees, not by text changes.
		/// IsTextDirty reports this flag, while TextIsDirty is set separately by the TextChanged
		/// event handler.
		/// </summary>
		private bool _isTextDirty;
		/// <summary>
		/// When true, the field's TextChanged event neither runs TextChanged nor sets TextIsDirty,
		/// so subclasses can change the text quietly.
		/// </summary>
		protected bool IgnoreTextChanged;
		protected bool TextIsDirty;

        /// <summary>
        /// Set by TurnOnValueTrimming; it makes TextChanged strip leading and trailing whitespace
        /// from the text.
        /// </summary>
        private bool _valueTrimming;

        /// <summary>
        /// Stored by UpdateCalSizes during CalculateSizeToFit and returned by GetCalculatedWidth
        /// and GetCalculatedHeight.
        /// </summary>
        protected double _calcWidth, _calcHeight;

        /// <summary>
        /// Built once in the static constructor and shared by every instance; SetTextClipping
        /// switches between this template and the trimming one.
        /// </summary>
        static readonly ControlTemplate DefaultTextBoxTemplate;

        static readonly ControlTemplate DefaultTextBoxWithTrimmingTemplate;

        /// <summary>
        /// Both templates put a Border, bound to the TextBox's background, border brush and
        /// thickness, around a ScrollViewer named PART_ContentHost. That is the part a WPF TextBox
        /// uses to host its editable text. Its scroll bars are hidden and it is kept out of focus
        /// itself.
        /// </summary>
        static CPTextView()
        {
            var factory = new FrameworkElementFactory(typeof (Border));
            factory.SetBinding(Border.BackgroundProperty, new System.Windows.Data.Binding
            {
                Path = new PropertyPath(Control.BackgroundProperty),
                RelativeSource = System.Windows.Data.RelativeSource.TemplatedParent,
            });

            factory.SetBinding(Border.BorderBrushProperty, new System.Windows.Data.Binding
            {
                Path = new PropertyPath(Control.BorderBrushProperty),
                RelativeSource = System.Windows.Data.RelativeSource.TemplatedParent,
            });

            factory.SetBinding(Border.BorderThicknessProperty, new System.Windows.Data.Binding
            {
                Path = new PropertyPath(Control.BorderThicknessProperty),
                RelativeSource = System.Windows.Data.RelativeSource.TemplatedParent,
            });

            factory.SetValue(FrameworkElement.SnapsToDevicePixelsProperty, true);

            FrameworkElementFactory contentPresenter = new FrameworkElementFactory(typeof (ScrollViewer), "PART_ContentHost");
            contentPresenter.SetValue(FrameworkElement.FocusableProperty, false);
            contentPresenter.SetValue(ScrollViewer.HorizontalScrollBarVisibilityProperty, ScrollBarVisibility.Hidden);
            contentPresenter.SetValue(ScrollViewer.VerticalScrollBarVisibilityProperty, ScrollBarVisibility.Hidden);
            factory.AppendChild(contentPresenter);
            
            var template = new ControlTemplate(typeof (TextBoxBase))
            {
                VisualTree = factory
            };

            // Sealing makes the template read-only, so one instance can be shared by all text
            // views.
            template.Seal();

            DefaultTextBoxTemplate = template;

            
            // In this template the Focused and Unfocused visual states swap visibility. When the
            // box is unfocused, the editable host is hidden and a non-hit-testable TextBlock shows
            // the text, ending in an ellipsis when it does not fit. When it is focused, the host
            // reappears for editing.
            var templateWithTrimming = (ControlTemplate)XamlReader.Parse(@"                
            <ControlTemplate 
                    xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation""
                    xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml""
                    TargetType=""TextBox"">
                    <Border Name=""border"" 
                        Background=""{TemplateBinding Background}"" 
                        BorderBrush=""{TemplateBinding BorderBrush}"" 
                        BorderThickness=""{TemplateBinding BorderThickness}"" 
                        SnapsToDevicePixels=""True"">
                        <VisualStateManager.VisualStateGroups>
                            <VisualStateGroup x:Name=""FocusedStates"">
                                <VisualState x:Name=""Focused"">
                                    <Storyboard>
                                        <ObjectAnimationUsingKeyFrames Storyboard.TargetName=""tbTrimmedText"" Storyboard.TargetProperty=""(UIElement.Visibility)"">
                                            <DiscreteObjectKeyFrame KeyTime=""00:00:00"" Value=""{x:Static Visibility.Hidden}"" />
                                        </ObjectAnimationUsingKeyFrames>
                                        <ObjectAnimationUsingKeyFrames Storyboard.TargetName=""PART_ContentHost"" Storyboard.TargetProperty=""(UIElement.Visibility)"">
                                            <DiscreteObjectKeyFrame KeyTime=""00:00:00"" Value=""{x:Static Visibility.Visible}"" />
                                        </ObjectAnimationUsingKeyFrames>
                                    </Storyboard>
                                </VisualState>
                                <VisualState x:Name=""Unfocused"">
                                    <Storyboard>
                                        <ObjectAnimationUsingKeyFrames Storyboard.TargetName=""tbTrimmedText"" Storyboard.TargetProperty=""(UIElement.Visibility)"">
                                            <DiscreteObjectKeyFrame KeyTime=""00:00:00"" Value=""{x:Static Visibility.Visible}"" />
                                        </ObjectAnimationUsingKeyFrames>
                                        <ObjectAnimationUsingKeyFrames Storyboard.TargetName=""PART_ContentHost"" Storyboard.TargetProperty=""(UIElement.Visibility)"">
                                            <DiscreteObjectKeyFrame KeyTime=""00:00:00"" Value=""{x:Static Visibility.Hidden}"" />
                                        </ObjectAnimationUsingKeyFrames>
                                    </Storyboard>
                                </VisualState>
                            </VisualStateGroup>
                        </VisualStateManager.VisualStateGroups>
                        <Grid>
                            <ScrollViewer 
                                Name=""PART_ContentHost"" 
                                Visibility=""Hidden""
                                Focusable=""False"" 
                                HorizontalScrollBarVisibility=""Hidden"" 
                                VerticalScrollBarVisibility=""Hidden"" />
                            <TextBlock 
                                Name=""tbTrimmedText""
                                IsHitTestVisible=""False""
                                Margin=""2,0,2,0""
                                TextTrimming=""CharacterEllipsis""
                                TextWrapping=""{TemplateBinding TextWrapping}"" 
                                Text=""{TemplateBinding Text}"" />
                        </Grid>
                    </Border>
                </ControlTemplate>");

            templateWithTrimming.Seal();

            DefaultTextBoxWithTrimmingTemplate = templateWithTrimming;
        }

        public CPTextView(string contextId) :
                base(contextId)
        {
        }

		/// <summary>
		/// The label is created before the field. The field's handlers and properties are set
		/// before it is added as a subview.
		/// </summary>
		public override void Setup()
		{
			base.Setup();

            IsFocusable = true;
			AddChildViews();

			_field = CreateTextBox();
            _field.VerticalContentAlignment = VerticalAlignment.Center;
			_field.Background = new SolidColorBrush(Colors.Transparent);

            // The paste handler is attached only when SupportsCustomPasing is true; otherwise
            // pastes follow the default TextBox behaviour.
            if (SupportsCustomPasing)
            {
    			DataObject.AddPastingHandler(_field, OnPaste);
            }

			_field.GotFocus += TextBox_GotFocus;
			_field.LostFocus += TextBox_LostFocus;
			_field.KeyDown += TextBox_KeyDown;
            _field.BorderThickness = new Thickness(0);
            _field.PreviewTextInput += CPTextView_PreviewTextInput;

		    if (_field is TextBoxBase)
		    {
		        ((TextBoxBase) _field).SelectionChanged += Textbox_SelectionChanged;
		    }

            SetupTextBoxProperties();

            // While a focus manager exists, the field starts out non-focusable. SetFocus turns
            // focusability on and ClearFocus turns it off again, so in that case focus is only
            // given through those calls.
            if (CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager() != null)
            {
                _field.Focusable = false;
            }

            AddSubview(_field);
		}

        protected virtual bool SupportsCustomPasing
        {
            get { return true; }
        }

        public void SetOnLongPressBlock(ExecutionBlock value)
        {
            //This is not quite implemented
        }

        public virtual void UseAutoCorrect(bool val)
        {

        }

        /// <summary>
        /// Text is handled here only when the format to apply is RTF or Unicode text. Images and
        /// image data URLs become image paste events. Anything else falls through to the default
        /// paste.
        /// </summary>
        private void OnPaste(object sender, DataObjectPastingEventArgs e)
        {
            var rtfRequested = false;

            if (e.FormatToApply != null)
            {
                // it is un clear if RTF is actually requested unless e.FormatToApply is set.
                if (e.FormatToApply.Equals(DataFormats.Rtf) || e.FormatToApply.Equals(DataFormats.UnicodeText))
                    rtfRequested = true;
            }

            var dataObject = e.SourceDataObject;
            var dataFormat = (string) null;

            // The first available of Unicode text, string and plain text is chosen, in that order;
            // text stays null when none of them is present.
            if (dataObject.GetDataPresent((DataFormats.UnicodeText)))
                dataFormat = DataFormats.UnicodeText;
            else if (dataObject.GetDataPresent((DataFormats.StringFormat)))
                dataFormat = DataFormats.StringFormat;
            else if (dataObject.GetDataPresent((DataFormats.Text)))
                dataFormat = DataFormats.Text;

            var text = dataFormat != null ? dataObject.GetData(dataFormat) as string : null;

			// The text goes to the registered paste block first. OnPasteText inserts it only when
			// no block is registered or the block leaves Handled false. A COMException from
			// clipboard access is logged instead of propagating.
			if (rtfRequested && (text != null))
			{
				var handled = false;
				var theSelectedText = "";

				try {
                    // Setting FormatToApply to the plain text format makes text pasted
                    // from rich sources (e.g. Word) arrive without its formatting.
                    e.FormatToApply = dataFormat;
                    // To record the selected text prior to pasting
                    // so that we can restore it after pasting
                    theSelectedText = text;

					// If there is a registered pasteblock, then send the event
					if (_pasteEventBlock != null) {

						CPPasteEvent pasteEvent = new CPPasteEvent();
						pasteEvent.EventType = CPPasteEvent.TextEventType;
						pasteEvent.Text = theSelectedText;

						_pasteEventBlock(pasteEvent);

						handled = pasteEvent.Handled;
					}
				} 
				catch (COMException) {
					System.Diagnostics.Debug.WriteLine ("Tried to access clipboard from " +
						"invalid thread");
				}

				if (!handled) {
					OnPasteText (theSelectedText);
				}

				// Cancelling the command stops the TextBox from running its own paste as well, so
				// the text is not inserted twice.
				e.Handled = true;
				e.CancelCommand();

				return;
			}

            // Image data is checked before image data URLs. Its default paste is cancelled even
            // when no paste block is registered.
            var image = NativeImageUtility.GetImageFromDataObject(e.SourceDataObject);

            // Images are handled always
            if (image != null)
            {
                var pasteEvent = new CPPasteEvent();
                pasteEvent.EventType = CPPasteEvent.ImageEventType;
                pasteEvent.Data = NativeImageUtility.GetImageFileData(image);

                if (_pasteEventBlock != null)
                {
                    _pasteEventBlock(pasteEvent);
                }

                e.Handled = true;
                e.CancelCommand();
                return;
            }

            if (text != null)
            {
                var txt = text;
                // Test our base64 support - we don't need to test for commas though in this case
                if (txt.StartsWith("data:image/"))
                {
                    // Everything up to and including the first comma is removed, so a value such
                    // as data:image/png;base64,... leaves only the encoded part. That part is
                    // converted to an image and then to file data for the event.
                    var location = txt.IndexOf(",");
                    txt = txt.Substring(location + 1);
                    var pasteEvent = new CPPasteEvent();
                    pasteEvent.EventType = CPPasteEvent.ImageEventType;
                    var postPasteImage = NativeImageUtility.ConvertBase64StringToImage(txt);
                    pasteEvent.Data = NativeImageUtility.GetImageFileData(postPasteImage);

                    if (_pasteEventBlock != null)
                    {
                        _pasteEventBlock(pasteEvent);
                    }

                    e.Handled = true;
                    e.CancelCommand();
                    return;
                }
            }
        }

        /// <summary>
        /// Replaces the current selection with the text, then collapses the selection to its end so
        /// the caret sits after the inserted text.
        /// </summary>
        protected virtual void OnPasteText(string text)
        {
            //Do Paste
            var textbox = (TextBox) _field;
            textbox.SelectedText = text;
            textbox.SelectionStart = textbox.SelectionStart + textbox.SelectionLength;
            textbox.SelectionLength = 0;
        }

        void CPTextView_PreviewTextInput(object sender, TextCompositionEventArgs e)
        {
            // Kept until the next TextChanged, which reports it as a typed character.
            _lastCharPressed = e.Text;
        }

        void Textbox_SelectionChanged(object sender, RoutedEventArgs e)
        {
            SelectionChanged();
        }

        /// <summary>
        /// Reads the selection start and length from the field and forwards them to
        /// NotifiSelectionChanged. TextChanged also calls this before it reports a typed character.
        /// </summary>
        protected override void SelectionChanged()
        {
            var textbox = ((TextBox)_field);

            var startIndex = textbox.SelectionStart;
            var length = textbox.SelectionLength;

            NotifiSelectionChanged(startIndex, length);
        }

        //This is dependent on the child implementation
        public override void SetReadOnly(bool val)
        {
            ((TextBoxBase)_field).IsReadOnly = val;

            // The field is made read-only before the base call. TextBox_GotFocus checks
            // GetIsReadOnly and skips focus-manager registration for read-only views.
            base.SetReadOnly(val);
        }

        public virtual void TurnOnValueTrimming()
        {
            _valueTrimming = true;
        }

			/// <summary>
			/// The accessibility name is stored as the field's WPF Name property.
			/// </summary>
			public override string AccessibilityName
			{
				get { return _field.Name; }
				set { _field.Name = value; }
			}

        /// <summary>
        /// Creates the wrapping hint label. Overrides must still set _label, because TextChanged,
        /// SizeChanged and SetFont use it.
        /// </summary>
        protected virtual void AddChildViews()
        {
            _label = new CPLabel(ContextId);

            _label.SetTextWrapping(true);

            AddSubview(_label);
        }

        /// <summary>
        /// The caret brush follows the theme's foreground colour. An override must hook TextChanged
        /// itself to keep hint toggling and the text-changed block working.
        /// </summary>
        protected virtual Control CreateTextBox()
        {
            var box = new TextBox {Template = DefaultTextBoxTemplate, CaretBrush = new SolidColorBrush(CurrentTheme.ForegroundColor.Native)};
            box.TextChanged += TextChanged;
            return box;
        }

        protected virtual void SetupTextBoxProperties()
        {
        }

        protected override bool HandlesUIInteraction()
        {
            return true;
        }

        protected override bool HandlePointerDown(
                double x, double y, bool quietly)
        {
            return true; //has to return true for HandleClick to be called
        }


        protected override void HandleClick(double x, double y)
        {
            base.HandleClick(x, y);
            // A click moves keyboard focus into the field.
            SetFocus();
        }

        public bool ShiftEnterMode { get; set; }
        public bool DisableNewLines { get; set; }

        /// <summary>
        /// Runs the block, if there is one, and returns true only when keyboard focus moved while
        /// it ran. A block that leaves focus where it was lets the TextBox process the key too.
        /// </summary>
        bool InvokeBlock(ExecutionBlock block)
        {
            var wasFocused = Keyboard.FocusedElement;

            if (block != null)
            {
                block();
            }

            return (wasFocused != Keyboard.FocusedElement);
        }

        /// <summary>
        /// Enter runs the enter-key block when ShiftEnterMode is off, or when no Shift key is held.
        /// With ShiftEnterMode on and Shift held, nothing is called and the key is left to the
        /// TextBox. Escape runs the escape-key block.
        /// </summary>
        void TextBox_KeyDown(object sender, KeyEventArgs e)
        {
            _isTextDirty = true;

            if (e.Key == Key.Return || e.Key == Key.Return)
            {
                if (!ShiftEnterMode
                    || (!Keyboard.IsKeyDown(Key.LeftShift)
                    && !Keyboard.IsKeyDown(Key.RightShift)))
                {
                    if (InvokeBlock(_enterKeyBlock))
                    {
                        e.Handled = true;
                    }
                    
                    return;
                }
            }
            else if (e.Key == Key.Escape
                     && InvokeBlock(_escapeKeyBlock))
            {
                e.Handled = true;
            }
        }

        public bool IsTextDirty()
        {
            return _isTextDirty;
        }

        /// <summary>
        /// Makes the field focusable before focusing it, because Setup or ClearFocus may have
        /// turned that off. The GotFocus hook can also run from TextBox_GotFocus, so one SetFocus
        /// may call it twice.
        /// </summary>
        public override void SetFocus()
        {
            _field.Focusable = true;
            _field.Focus(); //Sets the keyboard focusable and moves focus to the control			
            GotFocus();
        }


        public override void ElementGotFocus()
        {
            SetFocus();
        }

        public override void ElementLostFocus()
        {
            ClearFocus();
        }

        /// <summary>
        /// Turning focusability off keeps the field from taking focus again until SetFocus. The
        /// native focus clear is requested only when focus is actually in this view or its field.
        /// </summary>
        public override void ClearFocus()
        {
            _field.Focusable = false;
            //This is now necessary because the parent is even more disconnected from the mouse/key events
            if (IsKeyboardFocusWithin || IsFocused || _field.IsFocused)
            {
                NativeUIUtility.Utility().ClearFocus();
            }
        }

        public void RegisterTextChanged(ExecutionBlock block)
        {
            _textChangedBlock = block;
        }

        public void RegisterEnterKeyPressed(ExecutionBlock block)
        {
            _enterKeyBlock = block;
        }

        public void RegisterEscapeKeyPressed(ExecutionBlock block)
        {
            _escapeKeyBlock = block;
        }

        public void RegisterPasteEvent(ObjectBlock block)
        {
            _pasteEventBlock = block;
        }

        protected virtual bool HasText()
        {
            return ((TextBox) _field).Text.Length > 0;
        }

        string _lastCharPressed;
        string _focusTextboxRegId;

		/// <summary>
		/// Runs the lost-focus block, removes the registration made in TextBox_GotFocus when
		/// HasUserFocus is true, then calls the LostFocus hook.
		/// </summary>
		public void TextBox_LostFocus(object sender, RoutedEventArgs e)
		{
			if (_lostFocusBlock != null) {
				_lostFocusBlock ();
			}

		    if (HasUserFocus())
		    {
		        CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager().UnregisterFocusedTextbox(_focusTextboxRegId);
		    }

            LostFocus();
		}

        public void TextBox_GotFocus(object sender, RoutedEventArgs e)
        {
            if (_gotFocusBlock != null)
            {
                _gotFocusBlock();
            }

            // Only editable views register with the focus manager. The returned id is kept so the
            // registration can be removed on lost focus.
            var focusManager = CPKeyboardEventManager.Manager(ContextId).GetCurrentFocusManager();
            if (!GetIsReadOnly() && focusManager != null)
            {
                focusManager.SetCurrentActiveElement(this, false);
                _focusTextboxRegId = focusManager.RegisterFocusedTextbox(this);
            }

            GotFocus();
        }

		/// <summary>
		/// With trimming on, text that differs from its trimmed form is replaced and this call
		/// returns early. The replacement re-enters TextChanged, which then fires the block and
		/// updates the hint. For example, "  abc " is set to "abc", and the nested call finds
		/// nothing to trim.
		/// </summary>
		protected virtual void TextChanged()
		{
            if (_valueTrimming)
            {
                var text = GetText();

                if (text != null)
                {
                    var trimmedText = text.Trim();

                    if (text != trimmedText)
                    {
                        SetText(trimmedText);
                        return;
                    }
                }
            }

			if (_textChangedBlock != null) {
				_textChangedBlock ();
			}

			// Hidden keeps the label's layout space but stops it being drawn.
			if (HasText ()) {
                _label.Visibility = Visibility.Hidden;
			}
			else {
                _label.Visibility = Visibility.Visible;
			}

            // The pending character is cleared before use, so it is reported at most once.
            // Multi-character input is dropped. The selection is refreshed first so listeners see
            // the caret after the insertion.
            if (_lastCharPressed != null)
            {
                var charPressed = _lastCharPressed;
                _lastCharPressed = null;
                if (HasCharacterListener && charPressed.Length == 1)
                {
                    SelectionChanged();
                    CharacterPressed(charPressed);
                }
            }
		}

        /// <summary>
        /// On the preview pass, Enter is marked handled so the TextBox inserts no line break, and
        /// the enter-key block runs. This happens for every Enter under DisableNewLines, and for
        /// Enter without Shift under ShiftEnterMode.
        /// </summary>
        protected override void OnPreviewKeyDown(KeyEventArgs e)
        {
            base.OnPreviewKeyDown(e);

            if (DisableNewLines && e.Key == Key.Return)
            {
                e.Handled = true;

                if (_enterKeyBlock != null)
                    _enterKeyBlock();
            }
            else if (ShiftEnterMode && e.Key == Key.Return && !Keyboard.IsKeyDown(Key.LeftShift) && !Keyboard.IsKeyDown(Key.RightShift))
            {
                e.Handled = true;

                if (_enterKeyBlock != null)
                    _enterKeyBlock();
            }
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
        }

        /// <summary>
        /// Handler for the field's text-change event. IgnoreTextChanged suppresses both the
        /// TextChanged logic and the TextIsDirty flag.
        /// </summary>
        protected void TextChanged(object sender, TextChangedEventArgs e)
        {
            if (!IgnoreTextChanged)
            {
                TextChanged();
                TextIsDirty = true;
            }
        }

        /// <summary>
        /// Leaves TextBoxPadding on each side. The label is measured and centred vertically, and
        /// the field takes the full height. Example: w 200, h 40, padding 4 and label height 16
        /// give the label y 12, and both get width 192.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            var padding = TextBoxPadding;
            var width = w - padding * 2;

            _label.CalculateSizeToFit();
            var height = _label.GetCalculatedHeight();
            LayoutHintText(_label, TextBoxPadding, h / 2 - height / 2, w - TextBoxPadding * 2, height);

            LayoutTextBox(_field, padding, 0, width, h);
        }

        protected virtual void LayoutHintText(CPLabel label, double x, double y, double w, double h)
        {
            MeasureView(label, x, y, w, h);
        }

        protected virtual void LayoutTextBox(Control textbox, double x, double y, double w, double h)
        {
            MeasureView(textbox, x, y, w, h);
        }

		public override void SetFont(float fontSize, FontFamily font)
		{
			_label.FontFamily = font;
			SetFontFamilyOnField(font);
            // The label and the field always share one font size.
            _label.FontSize = _field.FontSize = fontSize;
		}

        protected virtual void SetFontFamilyOnField(FontFamily font)
        {
            _field.FontFamily = font;
        }

		public override void SetTextColor(Color textColor)
		{
            _field.Foreground = new SolidColorBrush(textColor);
		}

		public override void SetBackgroundColor(Color background)
		{
			Background = new SolidColorBrush (background);
		}

		public override void SetHintTextColor(Color color)
		{			
            _label.SetTextColor(color);
		}

		/// <summary>
		/// When the text differs, setting Text raises the field's text-change event, which runs
		/// TextChanged unless IgnoreTextChanged is set. The explicit call then runs it again, even
		/// if the text was unchanged.
		/// </summary>
		public virtual void SetText(string text)
		{
            ((TextBox)_field).Text = text;
			TextChanged();
		}

        public virtual void SetTextAlignment(TextAlignment align)
        {
            ((TextBox) _field).TextAlignment = align;
            _label.TextAlignment = align;
        }

        public virtual void SetTextClipping(bool clip)
        {
            // With clipping on, the field uses the template that shows an ellipsised copy of the
            // text while it is unfocused.
            _field.Template = clip ? DefaultTextBoxWithTrimmingTemplate : DefaultTextBoxTemplate;
        }

        public virtual void MoveCaretToTheEnd()
        {
            ((TextBox) _field).CaretIndex = ((TextBox) _field).Text.Length;
        }

		public override void SetHintText(string text)
		{
			_label.Text = text;
		}

		public virtual string GetText()
		{
			return ((TextBox) _field).Text;
		}

		/// <summary>
		/// Returns the hint text while the field is empty.
		/// </summary>
		public virtual string GetDisplayedText()
		{
			if (HasText ()) {
				return GetText ();
			} else {
				return _label.Text;
			}
		}

        /// <summary>
        /// With no width limit, no padding is subtracted from the width or added to the height.
        /// </summary>
        public override void CalculateSizeToFit()
        {
            CalculateSizeToFit(Double.PositiveInfinity);
        }

        protected virtual double AdditionalOffsetPadding { get { return 0; } }

        /// <summary>
        /// Clearing the explicit Width and Height lets measuring report the content's size. With a
        /// finite limit, padding comes off both sides and twice AdditionalOffsetPadding is allowed
        /// back while measuring. Example: limit 300, padding 5 and no extra offset measure at 290,
        /// store a width of at most 290, and add 10 to the measured height.
        /// </summary>
        public virtual void CalculateSizeToFit(double limitWidth)
        {
            _field.Height = _field.Width = double.NaN;

            var padding = TextBoxPadding;
            var additionalPadding = 0d;

            if (!double.IsPositiveInfinity(limitWidth))
            {
                limitWidth -= padding * 2;
                additionalPadding = AdditionalOffsetPadding * 2;
            }
            else
            {
                padding = 0;
            }

            CalcLimitedSize(limitWidth, additionalPadding, padding);
        }

        protected virtual void CalcLimitedSize(double limitWidth, double additionalPadding, double padding)
        {
            // Hack: We need to measure the textbox twice to get the correct reading first time around you apparently get some sort of estimate
            _field.Measure(new Size(1, double.PositiveInfinity));

            _field.Measure(new Size(double.PositiveInfinity, double.PositiveInfinity));
            _field.Measure(new Size(limitWidth + additionalPadding, double.PositiveInfinity)); //We need the height value to grow, but limit the width

            // Only the DesiredSize from the last, width-limited pass is stored.
            UpdateCalSizes(_field.DesiredSize.Width, _field.DesiredSize.Height, limitWidth, padding);
            MarkSizeDirty();
        }

        /// <summary>
        /// Width is clamped to the limit, which leaves it unchanged when the limit is infinite.
        /// Height gets padding above and below.
        /// </summary>
        protected void UpdateCalSizes(double w, double h, double limitWidth, double padding)
        {
            _calcWidth = Math.Min(w, limitWidth);
            _calcHeight = h + padding * 2;
        }

        public override double GetCalculatedWidth()
        {
            return _calcWidth;
        }

        public override double GetCalculatedHeight()
        {
            return _calcHeight;
        }

        public void TurnOffAutoCapitalization()
        {
            //Not implemented
        }

        /// <summary>
        /// The field's enabled state follows the view's.
        /// </summary>
        public override void Enable()
        {
            base.Enable();
            _field.IsEnabled = true;
        }

        /// <summary>
        /// Disabling the view also disables the field.
        /// </summary>
        public override void Disable()
        {
            base.Disable();
            _field.IsEnabled = false;
        }

        public virtual void GotFocus()
        {
        }

        public virtual void LostFocus()
        {

        }

        public void SetKeyboardType(KeyboardType type)
        {
            //After some exploration, it appears that WPF always has a keyboard built into the app (there is no UX way to turn it off)
            //Therefore this method is null-op on WPF
        }

        public virtual void SelectAllText()
        {
            ((TextBoxBase)_field).SelectAll();
        }

        /// <summary>
        /// Focuses the field first, which also restores its focusability, and then selects the
        /// range.
        /// </summary>
        public override void SelectText(int startIndex, int length)
        {
            SetFocus();
            ((TextBox)_field).Select(startIndex, length);
        }

        public bool DisableCloseButtonOnPhoneKeyboards { get; set; }

        /// <summary>
        /// Ignores ranges that end past the text. Example: in "hello" (length 5), offset 1 and
        /// length 3 with "ipp" give "hippo", while offset 3 and length 3 reach 6 and change
        /// nothing. TextChanged is run explicitly afterwards.
        /// </summary>
        public virtual void ReplaceText(string replacementText, int replacementOffset, int replacementLength)
        {
            var currentLength = GetText().Length;
            if (replacementOffset + replacementLength > currentLength)
                return;

            ((TextBox)_field).Select(replacementOffset, replacementLength);

            ((TextBox)_field).SelectedText = replacementText;

            TextChanged();
        }

        /// <summary>
        /// Takes the rectangle WPF reports for the character index and translates its midpoint from
        /// the field into the given view's coordinates.
        /// </summary>
        public override Point TranslatePointOfCursorToView(int cursorPosition, CPViewBase view)
        {
            var text = (TextBox) _field;
            var rect = text.GetRectFromCharacterIndex(cursorPosition);
            return text.TranslatePoint(new Point(rect.X + rect.Width/2, rect.Y + rect.Height/2), view);
        }

        /// <summary>
        /// The rectangle stays in the field's own coordinates, converted to single precision.
        /// </summary>
        public override NativeRect GetCaretRect()
        {
			var text = (TextBox)_field;
			var rect = text.GetRectFromCharacterIndex(text.CaretIndex);
			return new NativeRect((float)rect.X, (float)rect.Y, (float)rect.Width, (float)rect.Height);
        }

        public override Point TranslatePointOfCurrentCurrsorToView(CPViewBase view)
        {
            return TranslatePointOfCursorToView(((TextBox)_field).CaretIndex, view);
        }

        /// <summary>
        /// True when the scrollable content is larger than the visible viewport in either
        /// direction.
        /// </summary>
        public virtual bool IsTextClipped
        {
            get
            {
                var textbox = (TextBoxBase) _field;
                return textbox.ExtentWidth > textbox.ViewportWidth || textbox.ExtentHeight > textbox.ViewportHeight;
            }
        }

        public override double ExtraTextBoxPadding
        {
            get { return 4; }
        }

    }
}
