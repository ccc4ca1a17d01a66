/*
 * Supplies the pixel size of small pivot grid elements such as indicators, buttons and the
 * drop-area scroll strip. Each size is taken from the static values in Metrics, or from the
 * triangular indicator's ideal size, and is touch-scaled when the grid has touch metrics enabled.
 * The result is the element size plus its padding, with both parts also available separately
 * through out parameters. Metrics creates one instance lazily per grid and discards it on
 * DirtyTouchElementSizes.
 */
using Infragistics.Win.UltraWinPivotGrid.UIElements;
using WinFormsControl = System.Windows.Forms.Control;
using System.Windows.Forms;
using System.Drawing;
using Infragistics.Win.Touch;
using Infragistics.Win.UltraWinPivotGrid.Internal;

namespace Infragistics.Win.UltraWinPivotGrid.Internal
{
    internal class TouchElementSizes
    {
        #region Constructor
        internal TouchElementSizes(UltraPivotGrid pivotGrid)
        {
            this.PivotGrid = pivotGrid;
        }
        #endregion Constructor

        #region Properties

        private UltraPivotGrid PivotGrid { get; set; }

        #endregion Properties

        #region Methods

        #region Public

        #region GetElementSize

        /// <summary>
        /// Returns the size of the specified element including its padding.
        /// </summary>
        public Size GetElementSize(TouchElement element)
        {
            // Delegates to the overload below and discards the separate size and padding.
            Size size = Size.Empty;
            Padding padding = Padding.Empty;
            return this.GetElementSize(element, out size, out padding);
        }

        /// <summary>
        /// Returns the size of the specified element including its padding, and outputs the size and padding separately.
        /// </summary>
        public Size GetElementSize(TouchElement element, out Size size, out Padding padding)
        {
            // Elements not handled below keep these empty values and yield Size.Empty.
            size = Size.Empty;
            padding = Padding.Empty;

            bool isTouchManagerEnabled = this.PivotGrid.AreTouchMetricsEnabled;

            switch (element)
            {
                case TouchElement.DropAreaItemRemoveButton:
                    {
                        size = Metrics.DropAreaItemRemoveButtonSize;
                        padding = Metrics.DropAreaItemRemoveButtonPadding;

                        break;
                    }
                case TouchElement.DropAreaScrollButtonAreaWidth:
                    {
                        int width = Metrics._DropAreaScrollButtonAreaWidth;

                        size = new System.Drawing.Size(width, 0);
                        padding = Padding.Empty;
                        break;
                    }
                case TouchElement.DropAreaScrollButton:
                    {
                        // The scroll button takes the ideal size of a left-pointing triangular
                        // indicator and has no padding.
                        size = TriangularIndicatorUIElement.GetIdealSize(ArrowDirection.Left);
                        padding = Padding.Empty;

                        break;
                    }
                case TouchElement.ExpansionIndicator:
                    {
                        size = Metrics.ExpansionIndicatorSize;
                        padding = Metrics.ExpansionIndicatorPadding;
                        break;
                    }
                case TouchElement.FilterButton:
                    {
                        size = Metrics.DropAreaItemFilterButtonSize;
                        padding = Metrics.DropAreaItemFilterButtonPadding;
                        break;
                    }

                case TouchElement.SortIndicator:
                    {
                        size = Metrics.SortIndicatorSize;
                        padding = Metrics.SortIndicatorPadding;
                        break;
                    }
            }

            // Only the element size is touch-scaled. Padding keeps its normal value in touch mode.
            if (isTouchManagerEnabled)
            {
                switch (element)
                {
                    case TouchElement.DropAreaScrollButton:
                    case TouchElement.DropAreaItemRemoveButton:
                    case TouchElement.SortIndicator:
                    case TouchElement.ExpansionIndicator:
                    case TouchElement.FilterButton:
                        {
                            size = TouchUtilities.AdjustForTouchMode(this.PivotGrid, true, size);
                            break;
                        }
                    case TouchElement.DropAreaScrollButtonAreaWidth:
                        {
                            // For the scroll strip only the width is scaled, since its height is
                            // always 0.
                            size.Width = TouchUtilities.AdjustForTouchMode(this.PivotGrid, true, size.Width, true, 0);
                            break;
                        }
                }


            }

            // Example: a sort indicator of 11×7 with padding 3,1,3,1 returns 17×9 when touch
            // metrics are off.
            return new Size(size.Width + padding.Size.Width, size.Height + padding.Size.Height);
        }

        #endregion //GetElementSize

        #endregion Public

        #endregion Methods
    }
}
