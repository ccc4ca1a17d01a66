using System;
using System.Linq;

namespace Infragistics
{
    /// <summary>
    /// A class for rendering a Circle Indicator to show relative progress and currentness. This is used in the tutorial bubble.
    /// </summary>
    public class CPProgressIndexIndicator : DrawingViewBase
    {
        /// <summary>
        /// The int ARGB Color of the circle that represents the active index.
        /// </summary>
        public int ActiveIndexColor;

        /// <summary>
        /// The int ARGB Color of the circle that represents an inactive index.
        /// </summary>
        public int InactiveIndexColor;

        /// <summary>
        /// The radius of the circle that represents the active index.
        /// </summary>
        public double ActiveIndexBubbleRadius;

        /// <summary>
        /// The radius of the circle that represents an inactive index.
        /// </summary>
        public double InactiveIndexBubbleRadius;

        /// <summary>
        /// An int representing the maximum value this indicator represents.
        /// </summary>
        public int MaxValue { get; set; }

        /// <summary>
        /// An int represnting the current value of this indicator.
        /// </summary>
        public int Value { get; set; }


        /// <summary>
        /// Constructs a new CPProgressIndexIndicator.
        /// </summary>
        /// <param name="contextId">The context id of the view.</param>
        public CPProgressIndexIndicator(string contextId)
            : base(contextId)
        {
            // Dots are spaced between 20 and 40 density-scaled units apart.
            MaxStepSize = NativeUIUtility.Utility().Densify(40);
            MinStepSize = NativeUIUtility.Utility().Densify(20);
        }

        /// <summary>
        /// A double representing the maximum step size between each circle indicator. Defaults to 40 densified pixels.
        /// </summary>
        public double MaxStepSize { get; set; }

        /// <summary>
        /// A double representing the minimum step size between each circle indicator. Defaults to 20 densified pixels.
        /// </summary>
        public double MinStepSize { get; set; }

        /// <summary>
        /// Returns the calculated width of the view.
        /// </summary>
        /// <returns></returns>
        public override double GetCalculatedWidth()
        {
            // Minimum width needed to show all dots; with 5 steps at step 20 this is 100.
            return MinStepSize * MaxValue;
        }

        /// <summary>
        /// Draws the view.
        /// </summary>
        /// <param name="canvas"></param>
        /// <param name="w"></param>
        /// <param name="h"></param>
        /// <param name="info"></param>
        public override void Draw(CanvasContext canvas, double w, double h, object info)
        {
            base.Draw(canvas, w, h, info);

            // The step is w / MaxValue clamped to the min and max; MaxValue of 0 divides to
            // infinity and the loop draws nothing.
            double step = Math.Min(MaxStepSize, Math.Max(MinStepSize, w / MaxValue));
            // Centers the whole row; at w 300, 5 dots and step 40 the row is 200 wide and starts
            // at x 50.
            double x0 = w / 2 - (step * MaxValue) / 2;

            double x = 0;
            double y = h / 2;

            double radius = 0;

            int color = 0;

            for (int i = 0; i < MaxValue; i++)
            {
                // Only the dot whose index equals Value is drawn larger; a Value outside 0 to
                // MaxValue-1 leaves all dots small.
                bool active = Value == i;

                x = x0 + step / 2 + step * i;

                radius = active ? ActiveIndexBubbleRadius : InactiveIndexBubbleRadius;
                color = active ? ActiveIndexColor : InactiveIndexColor;

                DrawCircle(canvas, (float)x, (float)y, (float)radius, color, 0, 0f);
            }

        }
    }
}
