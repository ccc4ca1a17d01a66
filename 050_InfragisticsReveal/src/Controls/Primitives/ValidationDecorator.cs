/*
 * Mirrors the validation error state of the element whose template hosts this control, and decides
 * when the error tooltip should be open. OnApplyTemplate attaches to the templated parent with two
 * property trackers (keyboard focus within, Validation.HasError) and a Validation.Error handler,
 * then picks up any errors already present. HasError and ErrorContent come from the last entry of
 * the parent's Validation.GetErrors collection. IsToolTipOpen is recomputed from keyboard focus
 * and HasError, and UpdateVisualStates turns both properties into the Error/NoError and
 * Open/Closed states.
 */
namespace Infragistics.Reveal.Controls.Primitives {
    using System;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Media;

    /// <summary>
    /// A content control that displays the validation error state of its templated parent.
    /// </summary>
    /// <remarks>
    /// <para class="body">
    /// The control goes to the "Error" or "NoError" visual state depending on whether the templated parent has validation errors,
    /// and to the "Open" or "Closed" visual state depending on whether the error tooltip should be shown.
    /// </para>
    /// </remarks>
    [DesignTimeVisible(false)]
    [TemplateVisualState(Name = "Error", GroupName = "ErrorStates")]
    [TemplateVisualState(Name = "NoError", GroupName = "ErrorStates")]
    [TemplateVisualState(Name = "Open", GroupName = "OpenStates")]
    [TemplateVisualState(Name = "Closed", GroupName = "OpenStates")]
    public class ValidationDecorator : ContentControl {

        #region Fields

        /// <summary>
        /// The key stays private so only this class can set or clear ErrorContent; other code reads
        /// it through ErrorContentProperty.
        /// </summary>
        private static readonly DependencyPropertyKey ErrorContentPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ErrorContent", typeof(Object), 
            typeof(ValidationDecorator), null, null);

        /// <summary>
        /// Identifies the <see cref="ErrorContent"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty ErrorContentProperty = ErrorContentPropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="ErrorForeground"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty ErrorForegroundProperty = DependencyPropertyUtilities.Register("ErrorForeground", typeof(Brush), typeof(ValidationDecorator), null, null);
            
        /// <summary>
        /// UpdateVisualStates reads HasError after it is cleared, so the value given here decides
        /// the NoError state.
        /// </summary>
        private static readonly DependencyPropertyKey HasErrorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("HasError", typeof(Boolean), typeof(ValidationDecorator), KnownBoxes.FalseBox, null);

        /// <summary>
        /// Identifies the <see cref="HasError"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty HasErrorProperty = HasErrorPropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="IsToolTipOpen"/> dependency property. 
        /// </summary>
        public static readonly DependencyProperty IsToolTipOpenProperty = DependencyPropertyUtilities.Register("IsToolTipOpen", typeof(Boolean), typeof(ValidationDecorator),
            DependencyPropertyUtilities.CreateMetadata(KnownBoxes.FalseBox, OnIsToolTipOpenChanged));
            
        /// <summary>
        /// The parent this instance is currently attached to, compared in OnApplyTemplate to tell
        /// whether the template owner changed.
        /// </summary>
        FrameworkElement _templatedParent;
        /// <summary>
        /// Wraps the Validation.Error subscription; its Detach runs the removal lambda supplied in
        /// OnApplyTemplate.
        /// </summary>
        WeakEventHandler<ValidationDecorator, FrameworkElement, ValidationErrorEventArgs> _errorEventHandler;
        /// <summary>
        /// Calls OnFocusChanged when IsKeyboardFocusWithin changes on the templated parent.
        /// </summary>
        Windows.Internal.PropertyValueTracker _focusTracker;
        /// <summary>
        /// Calls OnHasValidationErrorChanged when Validation.HasError changes on the templated
        /// parent.
        /// </summary>
        Windows.Internal.PropertyValueTracker _hasValidationErrorTracker;

        #endregion // Fields

        #region Constructors

        /// <summary>
        /// Points the default style key at this type so its own theme style applies, and makes the
        /// control non-focusable by default.
        /// </summary>
        static ValidationDecorator() {
            DefaultStyleKeyProperty.OverrideMetadata(typeof(ValidationDecorator), new FrameworkPropertyMetadata(typeof(ValidationDecorator)));
            FocusableProperty.OverrideMetadata(typeof(ValidationDecorator), new FrameworkPropertyMetadata(KnownBoxes.FalseBox));
        }
        
        /// <summary>
        /// Initializes a new instance of the <see cref="ValidationDecorator"/> class.
        /// </summary>
        public ValidationDecorator() {
        }

        #endregion // Constructors

        #region Base Class Overrides

        /// <summary>
        /// When overridden in a derived class, is invoked whenever application code or internal processes (such as a rebuilding layout pass) call <see cref="M:System.Windows.Controls.Control.ApplyTemplate"/>. In simplest terms, this means the method is called just before a UI element displays in an application. For more information, see Remarks.
        /// </summary>
        public override void OnApplyTemplate() {
            base.OnApplyTemplate();

            // The attach and detach work below runs only when the parent changed, so reapplying a
            // template under the same parent keeps the existing subscriptions.
            FrameworkElement templatedParent = PresentationUtilities.GetTemplatedParent(this) as FrameworkElement;
            if (templatedParent != _templatedParent) {
                // detach from the current elements
                if (_errorEventHandler != null) {
                    // Unsubscribes from the previous parent before switching, so its errors no
                    // longer reach this instance.
                    _errorEventHandler.Detach();
                    _errorEventHandler = null;
                }

                // Drops the error and tooltip state taken from the previous parent before
                // attaching to the new one.
                ClearErrorState();

                _hasValidationErrorTracker = null;
                _focusTracker = null;

                _templatedParent = templatedParent;
                if (_templatedParent != null) {
                    // Focus moving into or out of the parent changes whether the tooltip should be
                    // open.
                    _focusTracker = new Windows.Internal.PropertyValueTracker(_templatedParent, UIElement.IsKeyboardFocusWithinProperty, OnFocusChanged);

                    _hasValidationErrorTracker = new Windows.Internal.PropertyValueTracker(_templatedParent, Validation.HasErrorProperty, OnHasValidationErrorChanged);

                    // The first lambda forwards events to the instance; the second is how Detach
                    // removes the handler from the parent.
                    _errorEventHandler = new WeakEventHandler<ValidationDecorator, FrameworkElement, ValidationErrorEventArgs>(
                        this,
                        _templatedParent,
                        (instance, s, e) => instance.OnBindingValidationError(s, e),
                        (weakHandler, eventSource) => Validation.RemoveErrorHandler(eventSource, weakHandler.OnEvent));

                    Validation.AddErrorHandler(_templatedParent, _errorEventHandler.OnEvent);
                }

                // handle the case for existing invalid state
                ReadOnlyObservableCollection<ValidationError> errors = _templatedParent != null ? Validation.GetErrors(_templatedParent) : null;
                // Errors that existed before attaching raised no Added event, so the current
                // collection is read here. For example, with errors [A, B], ErrorContent becomes
                // B's content.
                if (errors != null && errors.Count > 0) {
                    UpdateForValidationError(errors[errors.Count - 1]);
                }
            }

            // Runs even when the parent is unchanged, without transitions, so a freshly applied
            // template starts in the right states.
            UpdateVisualStates(false);
        }

        #endregion // Base Class Overrides

        #region Properties

        #region ErrorContent

        /// <summary>
        /// Gets the content of the current ValidationError associated with the control.
        /// </summary>
        /// <seealso cref="ErrorContentProperty"/>
        public Object ErrorContent {
            get { return this.GetValue(ErrorContentProperty); }
            internal set { this.SetValue(ErrorContentPropertyKey, value); }
        }

        #endregion  //ErrorContent

        #region ErrorForeground

        /// <summary>
        /// Gets or sets the error foreground.
        /// </summary>
        /// <seealso cref="ErrorForegroundProperty"/>
        public Brush ErrorForeground {
            get { return (Brush)this.GetValue(ErrorForegroundProperty); }
            set { this.SetValue(ErrorForegroundProperty, value); }
        }

        #endregion  //ErrorForeground

        #region HasError

        /// <summary>
        /// Gets whether the value of the attached TemplatedParent has ErrorContent set.
        /// </summary>
        /// <seealso cref="HasErrorProperty"/>
        public bool HasError {
            get { return (Boolean)this.GetValue(HasErrorProperty); }
            internal set { this.SetValue(HasErrorPropertyKey, value); }
        }

        #endregion  //HasError

        #region IsToolTipOpen
        /// <summary>
        /// Passes true for the second argument, so a recomputation from this path can only force
        /// the tooltip open. A false result leaves the value that was just set in place.
        /// </summary>
        private static void OnIsToolTipOpenChanged(DependencyObject target, DependencyPropertyChangedEventArgs e) {
            ValidationDecorator instance = target as ValidationDecorator;
            if (instance != null) {
                instance.VerifyIsTooltipOpen(true, true);
            }
        }

        /// <summary>
        /// Gets or sets whether the error tooltip is currently open.
        /// </summary>
        /// <seealso cref="IsToolTipOpenProperty"/>
        public bool IsToolTipOpen {
            get { return (Boolean)this.GetValue(IsToolTipOpenProperty); }
            set { this.SetValue(IsToolTipOpenProperty, value); }
        }

        #endregion  //IsToolTipOpen

        #endregion // Properties

        #region Methods

        #region ClearErrorState

        /// <summary>
        /// HasError is cleared before IsToolTipOpen is set to false. If that set fires
        /// OnIsToolTipOpenChanged, its recomputation then sees no error and does not reopen the
        /// tooltip.
        /// </summary>
        private void ClearErrorState() {
            this.ClearValue(ErrorContentPropertyKey);
            this.ClearValue(HasErrorPropertyKey);
            this.SetValue(IsToolTipOpenProperty, KnownBoxes.FalseBox);
            UpdateVisualStates(false);
        }

        #endregion //ClearErrorState

        #region OnBindingValidationError

        /// <summary>
        /// Added shows the new error. Removed falls back to the last remaining error, or to null
        /// when none remain. For example, if errors are [A, B] and B is removed, A is shown; if A
        /// is then removed, the state clears.
        /// </summary>
        private void OnBindingValidationError(object sender, ValidationErrorEventArgs e) {
            ValidationError newError = null;
            switch (e.Action) {
                case ValidationErrorEventAction.Added:
                    newError = e.Error;
                    break;
                case ValidationErrorEventAction.Removed:
                    ReadOnlyObservableCollection<ValidationError> errors = Validation.GetErrors(_templatedParent);
                    if (errors != null && errors.Count > 0) {
                        newError = errors[errors.Count - 1];
                    }
                    break;
            }
            UpdateForValidationError(newError);
            // Transitions are animated because this reacts to a live validation change.
            UpdateVisualStates(true);
        }

        #endregion //OnBindingValidationError

        #region OnFocusChanged

        private void OnFocusChanged() {
            VerifyIsTooltipOpen(true, false);
        }

        #endregion //OnFocusChanged

        #region OnHasValidationErrorChanged

        private void OnHasValidationErrorChanged() {
            // Covers both a detached decorator and a parent whose errors are all gone.
            if (_templatedParent == null || Validation.GetHasError(_templatedParent) == false) {
                ClearErrorState();
            }
            else {
                ReadOnlyObservableCollection<ValidationError> errors = Validation.GetErrors(_templatedParent);
                // Indexing assumes that Validation.HasError being true means the collection holds
                // at least one error.
                UpdateForValidationError(errors[errors.Count - 1]);
                UpdateVisualStates(false);
            }
        }

        #endregion //OnHasValidationErrorChanged

        #region UpdateForValidationError

        /// <summary>
        /// A null error clears both properties. Either way the tooltip is recomputed, but visual
        /// states are left for the caller to update.
        /// </summary>
        private void UpdateForValidationError(ValidationError error) {
            if (error != null) {
                this.HasError = true;
                this.ErrorContent = error.ErrorContent;
            }
            else {
                this.ClearValue(HasErrorPropertyKey);
                this.ClearValue(ErrorContentPropertyKey);
            }

            // The second argument is false, so the computed tooltip value is always written,
            // whether it opens or closes the tooltip.
            VerifyIsTooltipOpen(false, false);
        }

        #endregion //UpdateForValidationError

        #region UpdateVisualStates

        /// <summary>
        /// The two state groups are independent, so each call sets one state in each group.
        /// </summary>
        private void UpdateVisualStates(bool transition) {
            if (HasError) {
                VisualStateUtilities.GoToState(this, transition, "Error");
            }
            else {
                VisualStateUtilities.GoToState(this, transition, "NoError");
            }

            if (IsToolTipOpen) {
                VisualStateUtilities.GoToState(this, transition, "Open");
            }
            else {
                VisualStateUtilities.GoToState(this, transition, "Closed");
            }
        }

        #endregion //UpdateVisualStates
        #region VerifyIsTooltipOpen

        /// <summary>
        /// The tooltip should be open only when the focused element is the templated parent, or is
        /// reported by IsAncestorOf as under it, and HasError is true. Focus on an unrelated
        /// element or on no FrameworkElement yields false.
        /// </summary>
        private void VerifyIsTooltipOpen(bool updateVisualStates, bool calledFronIsOpneChanged) {
            bool newValue = false;
            IInputElement focusedControl = PresentationUtilities.GetElementWithKeyboardFocus();
            FrameworkElement focusedElement = focusedControl as FrameworkElement;
            if (focusedElement != null) {
                if (_templatedParent == focusedElement || PresentationUtilities.IsAncestorOf(_templatedParent, focusedElement)) {
                    newValue = HasError;
                }
            }

            // When called from the IsToolTipOpen change callback, only a true result is written.
            // For example, if a caller opens the tooltip while focus is elsewhere, it stays open
            // until the next focus or error change recomputes it.
            if (newValue || !calledFronIsOpneChanged) {
                this.IsToolTipOpen = newValue;
            }

            // Callers that update states themselves afterwards pass false here to avoid a second
            // visual state pass.
            if (updateVisualStates) {
                UpdateVisualStates(true);
            }
        }

        #endregion //VerifyIsTooltipOpen

        #endregion // Methods
    }
}
