/*
 * Model side of a suffix item in an input group, built the same way as the prefix item. It stores
 * shift type, hover and disabled state and passes all visual work to an ISuffixView. The
 * constructor creates a SuffixView, gives it a back-reference and calls OnInit, so View is never
 * null afterwards. Each setter notifies through OnPropertyChanged only on a real change.
 * PropertyUpdatedOverride then asks the view to reposition when the item's input group or shift
 * type changes. Export copies the current state into a SuffixVisualModelExport, and
 * ExportSerializedVisualModel serialises that copy.
 */
namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
    using System.Windows;
    using System.Windows.Controls;
    using Infragistics.Reveal.Controls.Inputs.ExportData;
    using System.Runtime.CompilerServices;

    [WpfWidget("XamSuffix")]
    [UwpWidget("XamSuffix")]
    [Widget("Suffix")]
    [WidgetElement]
    [WidgetDependencyProperty]
    [XamWrapper]
    [MainWidget("Suffix")]
    [TSWidget("XSuffix")]
    [JsonAPIWidget("Suffix")]
    [TSClientName("XSuffix", AllowObfuscation = true)]
    [BlazorIgnore]
    internal class Suffix : InputGroupItem
    {
        /// <summary>
        /// The same string is used to raise the change and to match it in PropertyUpdatedOverride.
        /// </summary>
        internal const string ShiftTypePropertyName = "ShiftType";
        private SuffixShiftType _shiftType;

        internal const string IsHoverPropertyName = "IsHover";
        private bool _isHover = false;

        internal const string IsDisabledPropertyName = "IsDisabled";
        private bool _isDisabled = false;

        private bool _suffixChanging = false;

        /// <summary>
        /// The external XamSuffix wraps this model and gets one OnImplementation_PropertyChanged
        /// call before it is returned.
        /// </summary>
        internal override XamInputGroupItem CreateExternalObject()
        {
            var suffix = new XamSuffix(this);
            suffix.OnImplementation_PropertyChanged(string.Empty);
            return suffix;
        }

        public Suffix()
        {
            // Model is assigned before OnInit, so the view can already use its model while
            // initialising.
            SuffixView view = new SuffixView();
            view.Model = this;
            this.View = view;
            this.View.OnInit();
        }

        [DontObfuscate]
        protected internal ISuffixView View { get; set; }

        internal SuffixShiftType ShiftType
        {
            get { return _shiftType; }
            set
            {
                // Stores first, then compares against the previous value, so assigning the same
                // shift type again causes no repositioning.
                SuffixShiftType oldValue = _shiftType;
                _shiftType = value;
                if (oldValue != _shiftType)
                {
                    OnPropertyChanged(ShiftTypePropertyName, oldValue, value);
                }
            }
        }

        protected override void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            // After the base handling, only InputGroup and ShiftType changes reach the view; both
            // end in UpdateShiftPosition.
            base.PropertyUpdatedOverride(propertyName, oldValue, newValue);
            if (propertyName == InputGroupPropertyName)
            {
                OnInputGroupChanged();
            }
            else if (propertyName == ShiftTypePropertyName)
            {
                this.OnShiftTypeChanged();
            }
        }

        private void OnShiftTypeChanged()
        {
            this.View.UpdateShiftPosition();
        }

        private void OnInputGroupChanged()
        {
            this.View.UpdateShiftPosition();
        }

        private void UpdateSuffixTheme()
        {
        }

        private void UpdateSuffix()
        {
        }

        /// <summary>
        /// SuffixView calls this from its container's MouseEnter handler. A repeat while already
        /// hovered raises nothing.
        /// </summary>
        internal void OnMouseEnter()
        {
            this.IsHover = true;
        }

        internal void OnMouseLeave()
        {
            this.IsHover = false;
        }

        public bool IsHover
        {
            get { return _isHover; }
            set
            {
                bool oldValue = _isHover;
                _isHover = value;
                if (oldValue != _isHover)
                {
                    OnPropertyChanged(IsHoverPropertyName, oldValue, value);
                }
            }
        }

        /// <summary>
        /// Exposed to TypeScript and JavaScript clients as "disabled".
        /// </summary>
        [TSClientName("disabled")]
        [JSClientName("disabled")]
        public bool IsDisabled
        {
            get { return _isDisabled; }
            set
            {
                bool oldValue = _isDisabled;
                _isDisabled = value;
                if (oldValue != _isDisabled)
                {
                    OnPropertyChanged(IsDisabledPropertyName, oldValue, value);
                }
            }
        }

        internal void OnViewReady()
        {
        }

        [DontObfuscate]
        public void OnDetachedFromUI()
        {
            this.View.OnDetachedFromUI();
        }

        [DontObfuscate]
        public void OnAttachedToUI()
        {
            this.View.OnAttachedToUI();
        }

        /// <summary>
        /// Validity is whatever the view's Ready reports.
        /// </summary>
        protected virtual bool IsValid()
        {
            return this.View.Ready();
        }

        [JAVASuppressWidgetMember]
        public SuffixVisualModelExport ExportVisualModel()
        {
            return Export();
        }

        public string ExportSerializedVisualModel()
        {
            return Export().Serialize();
        }

        /// <summary>
        /// Returns a fresh snapshot on each call. The enum cast goes by underlying value, so the
        /// implementation and Inputs enums must keep matching values.
        /// </summary>
        internal SuffixVisualModelExport Export()
        {
            return new SuffixVisualModelExport
            {
                ShiftType = (Inputs.SuffixShiftType)ShiftType,
                IsHover = IsHover,
                IsDisabled = IsDisabled,
                Name = Name
            };
        }

        [DontObfuscate]
        internal void AppendContentChild(object content)
        {
            this.View.AppendSubContent(content);
        }

        /// <summary>
        /// SuffixView requires a Grid here; passing null makes it unhook its mouse handlers and
        /// forget the container.
        /// </summary>
        public void ProvideContainer(object container)
        {
            this.View.OnContainerProvided(container);
        }
    }
}
