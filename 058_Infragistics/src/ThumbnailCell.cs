/*
 * An abstract base for thumbnail cells with a title label and a checkbox. The constructor builds
 * both views with densified padding and routes every checkbox click to the abstract
 * CheckBoxClicked. Selection and unselection call the abstract ApplySelectedCellStyle, so each
 * subclass decides how selection looks. Subclasses report checkbox changes through
 * CheckBoxStateDelegate.
 */
using System.Windows.Controls;
using System.Windows;
using Infragistics.Controls.Editors;

namespace Infragistics
{
    public abstract class ThumbnailCell : CPGridViewItemCellBase
    {
        protected CPCheckBox _checkBox;
        protected CPOverflowLabel _textLabel;
        protected double _smallPadding;
        protected double _padding;
        protected bool _isSmallScreen;
        /// <summary>
        /// The delegate field carries the [Weak] attribute. The property below only reads and
        /// writes it.
        /// </summary>
        [Weak]
        private ThumbnailCellCheckBoxStateDelegate _checkBoxStateDelegate;

        public ThumbnailCell(string contextId, string identifier, bool isSmallScreen, string checkboxStyleGuide)
            : base(contextId, CPTheme.ItemGuideStyleExtraLarge, identifier)
        {
            // Paddings are the base values 5 and 10 passed through Densify. Subclass layout uses
            // these fields rather than the raw numbers.
            _smallPadding = NativeUIUtility.Utility().Densify(5);
            _padding = NativeUIUtility.Utility().Densify(10);
            _isSmallScreen = isSmallScreen;

            _textLabel = new CPOverflowLabel(ContextId);
            _textLabel.ShouldSteaFocusFromTextEditors = ShouldSteaFocusFromTextEditors;
            _textLabel.SetFont((float)CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
            _textLabel.SetTextAlignment(TextAlignment.Left);
            _textLabel.SetTextWrapping(false);
            _textLabel.ClipToBounds = true;
            _textLabel.SetTextColor(CurrentTheme.ForegroundColor.Native);
            ContentContainer.AddSubview(_textLabel);

            _checkBox = new CPCheckBox(ContextId, checkboxStyleGuide);
            _checkBox.SupportsInteractionOpacity = true;
            _checkBox.IsRadioButton = false;
            _checkBox.ClipToBounds = true;
            // The click coordinates are ignored, and every click is forwarded to the subclass's
            // CheckBoxClicked.
            _checkBox.AddClickHandler((x, y) =>
            {
                CheckBoxClicked();
            });
            ContentContainer.AddSubview(_checkBox);
        }
        
        public ThumbnailCellCheckBoxStateDelegate CheckBoxStateDelegate
        {
            get
            {
                return _checkBoxStateDelegate;
            }
            set
            {
                _checkBoxStateDelegate = value;
            }
        }

        /// <summary>
        /// Edge padding is off, so horizontal spacing comes from IndentPadding, which returns
        /// _padding.
        /// </summary>
        protected override bool SupportsEdgePadding  
        {
            get { return false; }
        }

        protected override double IndentPadding
        {
            get { return _padding; }
        }

        public override bool HasCenterContentArea
        {
            get
            {
                return true;
            }
        }

        /// <summary>
        /// Base handling runs first, and then the subclass restyles the cell for the new selection
        /// state.
        /// </summary>
        public override void OnSelected()
        {
            base.OnSelected();
            ApplySelectedCellStyle();
        }

        public override void OnUnselected()
        {
            base.OnUnselected();
            ApplySelectedCellStyle();
        }

        /// <summary>
        /// This is called from the click handler attached to _checkBox in the constructor.
        /// </summary>
        public abstract void CheckBoxClicked();

        protected abstract void ApplySelectedCellStyle();
    }
}
