/*
 * Holds the settable state of a checkbox tool action as plain properties. Each setter stores its
 * value and then passes its own property name to MarkDirty, and those names match the keys that
 * ToolActionCheckboxDescriptionMetadata lists for this type. The colors come in pairs, a plain
 * value and an Actual value, for the checked and unchecked background and border. All of them are
 * held as strings and stay null until set.
 */
using Infragistics.Reveal.Framework.Common.Description;

namespace Infragistics.Reveal.Controls.Description
{
    [global::System.Runtime.CompilerServices.DontHide]
    [global::System.Runtime.CompilerServices.DontObfuscate]
    public class ToolActionCheckboxDescription : ToolActionDescription
    {

        public ToolActionCheckboxDescription()
        {
        }

        /// <summary>
        /// Must stay equal to "ToolActionCheckbox", the name under which
        /// ToolActionCheckboxDescriptionMetadata registers the constructor and the metadata.
        /// </summary>
        public override string Type
        {
            get { return "ToolActionCheckbox"; }
        }

        /// <summary>
        /// This field has no initializer, so it starts false until assigned.
        /// </summary>
        private bool _isChecked;

        [global::System.Runtime.CompilerServices.ClientName("isChecked")]
        public bool IsChecked
        {
            get { return _isChecked; }
            // Every assignment calls MarkDirty, even when the new value equals the old one,
            // because nothing compares the values before storing.
            set
            {
                _isChecked = value;
                this.MarkDirty("IsChecked");
            }
        }

        private string _uncheckedBackgroundColor = null;

        /// <summary>
        /// A null value is stored and marked dirty the same as any color string, since the setter
        /// does no parsing or validation.
        /// </summary>
        [global::System.Runtime.CompilerServices.ClientName("uncheckedBackgroundColor")]
        public string UncheckedBackgroundColor
        {
            get { return _uncheckedBackgroundColor; }
            set
            {
                _uncheckedBackgroundColor = value;
                this.MarkDirty("UncheckedBackgroundColor");
            }
        }

        private string _actualUncheckedBackgroundColor = null;

        /// <summary>
        /// This is a separate value from UncheckedBackgroundColor: setting one never changes the
        /// other, so each must be assigned on its own.
        /// </summary>
        [global::System.Runtime.CompilerServices.ClientName("actualUncheckedBackgroundColor")]
        public string ActualUncheckedBackgroundColor
        {
            get { return _actualUncheckedBackgroundColor; }
            set
            {
                _actualUncheckedBackgroundColor = value;
                this.MarkDirty("ActualUncheckedBackgroundColor");
            }
        }

        private string _checkedBackgroundColor = null;

        [global::System.Runtime.CompilerServices.ClientName("checkedBackgroundColor")]
        public string CheckedBackgroundColor
        {
            get { return _checkedBackgroundColor; }
            set
            {
                _checkedBackgroundColor = value;
                this.MarkDirty("CheckedBackgroundColor");
            }
        }

        private string _actualCheckedBackgroundColor = null;

        [global::System.Runtime.CompilerServices.ClientName("actualCheckedBackgroundColor")]
        public string ActualCheckedBackgroundColor
        {
            get { return _actualCheckedBackgroundColor; }
            set
            {
                _actualCheckedBackgroundColor = value;
                this.MarkDirty("ActualCheckedBackgroundColor");
            }
        }

        private string _uncheckedBorderColor = null;

        [global::System.Runtime.CompilerServices.ClientName("uncheckedBorderColor")]
        public string UncheckedBorderColor
        {
            get { return _uncheckedBorderColor; }
            set
            {
                _uncheckedBorderColor = value;
                this.MarkDirty("UncheckedBorderColor");
            }
        }

        private string _actualUncheckedBorderColor = null;

        [global::System.Runtime.CompilerServices.ClientName("actualUncheckedBorderColor")]
        public string ActualUncheckedBorderColor
        {
            get { return _actualUncheckedBorderColor; }
            set
            {
                _actualUncheckedBorderColor = value;
                this.MarkDirty("ActualUncheckedBorderColor");
            }
        }

        private string _checkedBorderColor = null;

        /// <summary>
        /// The string passed to MarkDirty must match the metadata key "CheckedBorderColor" exactly,
        /// so renaming the property means updating both.
        /// </summary>
        [global::System.Runtime.CompilerServices.ClientName("checkedBorderColor")]
        public string CheckedBorderColor
        {
            get { return _checkedBorderColor; }
            set
            {
                _checkedBorderColor = value;
                this.MarkDirty("CheckedBorderColor");
            }
        }

        private string _actualCheckedBorderColor = null;

        [global::System.Runtime.CompilerServices.ClientName("actualCheckedBorderColor")]
        public string ActualCheckedBorderColor
        {
            get { return _actualCheckedBorderColor; }
            set
            {
                _actualCheckedBorderColor = value;
                this.MarkDirty("ActualCheckedBorderColor");
            }
        }
    }
}
