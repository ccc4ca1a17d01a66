/*
 * Lays out the horizontal axis labels of the smart label panel in one of three ways: wrapped
 * inside each category's width, unwrapped with vertical staggering, or rotated. Each arrange pass
 * walks GetLabels() by index and fills a bounds rectangle from the model's label positions and
 * viewport. It then applies the model's font to the element's TextBlock, measures it and arranges
 * it. GetLabel turns a label object, a ContentControl or the axis DataTemplate into display text
 * by reading the template's Text binding path and StringFormat. The measuring helpers size text in
 * the model's terms, taking width from FontUtil and height from the model's font-size table.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Charts
{
    internal class HorizontalSmartAxisLabelPanelView : HorizontalAxisLabelPanelBaseView
    {
        protected HorizontalSmartAxisLabelPanel HorizontalSmartAxisModel { get; set; }
        
        public HorizontalSmartAxisLabelPanelView(HorizontalSmartAxisLabelPanel model) : base(model)
        {
            HorizontalSmartAxisModel = model;
        }

        /// <summary>
        /// Gives the rectangle of the series viewer's content area, reached through the axis that
        /// owns this panel.
        /// </summary>
        internal Rect GetSeriesViewerViewContainer()
        {
            return Model.Axis.SeriesViewer.View.GetContentArea();
        }

        /// <summary>
        /// Returns the label text without trimming it.
        /// </summary>
        /// <param name="textblock">holds the label string</param>
        /// <param name="availableWidth">holds the width available to draw the string</param>
        /// <param name="leftMargin">left margin to adjust the position of the string</param>
        /// <param name="rightMargin">right margin to adjust the position of the string</param>
        /// <returns></returns>
        internal override string TrimTextBlock(TextBlock textblock, double availableWidth, double leftMargin, double rightMargin)
        {
            return textblock.Text;
        }

        /// <summary>
        /// Copies the font family, style, stretch, line height and weight from fontInfo. The size
        /// comes from the panel model instead, and only when ActualFontSize is zero or more; a
        /// negative value leaves the TextBlock's current size as it is.
        /// </summary>
        private void SetTextBlockFont(TextBlock tb, FontInfo fontInfo)
        {
            tb.FontFamily = fontInfo.FontFamily;
            if (HorizontalSmartAxisModel.ActualFontSize >= 0)
            {
                tb.FontSize = (double)HorizontalSmartAxisModel.ActualFontSize;
            }
            tb.FontStyle = (FontStyle)fontInfo.FontStyle;
            tb.FontStretch = (FontStretch)fontInfo.FontStretch;
            tb.LineHeight = (double)fontInfo.LineHeight;
            tb.FontWeight = (FontWeight)fontInfo.FontWeight;
        }

        /// <summary>
        /// Resolves display text in three stages. A plain string is returned as is. A
        /// ContentControl whose template loads a TextBlock and whose Content is an
        /// AxisItemDataContext is formatted through that TextBlock's binding. A non-ContentControl
        /// label under an axis DataTemplate is formatted the same way. Anything else, including a
        /// ContentControl that fails the first stage, goes to the axis's own GetLabel.
        /// </summary>
        internal string GetLabel(object label)
        {
            if (label is string)
            {
                return (string)label;
            }
            else if (label is ContentControl)
            {
                ContentControl contentControl = (ContentControl)label;
                if (contentControl.ContentTemplate != null)
                {
                    var labelDataContext = contentControl.Content as AxisItemDataContext;
                    if (labelDataContext != null)
                    {
                        // The template is loaded only to read its Text binding: the binding path
                        // is evaluated against the data context and run through the binding's
                        // StringFormat, so the text matches what the template would show.
                        var textblock = contentControl.ContentTemplate.LoadContent() as TextBlock;
                        if (textblock != null)
                        {
                            var bindingExpression = textblock.GetBindingExpression(TextBlock.TextProperty);
                            if (bindingExpression != null && bindingExpression.ParentBinding != null)
                            {
                                var path = bindingExpression.ParentBinding.Path;
                                var stringFormat = bindingExpression.ParentBinding.StringFormat;

                                // formatting 
                                var formatter = new StringFormatter() { FormatString = stringFormat };
                                var propValue = StringFormatter.GetPropertyValue(labelDataContext, path.Path);
                                return formatter.Format(propValue, null);
                            }
                        }
                    }
                }
            }

            // handle DataTemplate
            if (!(label is ContentControl) && Model.Axis.Label is DataTemplate)
            {
                var template = (DataTemplate)Model.Axis.Label;
                var textblock = template.LoadContent() as TextBlock;
                if (textblock != null)
                {
                    var bindingExpression = textblock.GetBindingExpression(TextBlock.TextProperty);
                    if (bindingExpression != null && bindingExpression.ParentBinding != null)
                    {
                        var path = bindingExpression.ParentBinding.Path.Path;
                        var stringFormat = bindingExpression.ParentBinding.StringFormat;
                        // The label here is the item itself, so a leading "Item." is dropped. For
                        // example, "Item.Name" becomes "Name", which is then read directly from
                        // the label.
                        if (path.StartsWith("Item."))
                        {
                            path = path.Remove(0, 5);
                        }

                        // formatting 
                        var formatter = new StringFormatter() { FormatString = stringFormat };
                        var propValue = StringFormatter.GetPropertyValue(label, path);
                        return formatter.Format(propValue, null);
                    }
                }
            }

            // fallback to default behavior
            object str = Model.Axis.GetLabel(label);

            // When the axis returns something other than a string, the label's own ToString() is
            // used.
            if (str is string)
                return (string)str;
            else
                return label.ToString();
        }

        /// <summary>
        /// Returns the element itself when it is a TextBlock. For a ContentControl under an axis
        /// DataTemplate it returns a freshly loaded template TextBlock, not the one displayed.
        /// Otherwise it returns null.
        /// </summary>
        private TextBlock ConvertToTextBlock(FrameworkElement element)
        {
            if (element is TextBlock)
            {
                return (TextBlock)element;
            }
            else if (element is ContentControl && Model.Axis.Label is DataTemplate)
            {
                return ((DataTemplate)Model.Axis.Label).LoadContent() as TextBlock;
            }
            return null;
        }

        /// <summary>
        /// Wrapping arranges the element into the full bounds so wrapped lines fill the category
        /// width. Without wrapping, the bounds are only the measure limit and the element is
        /// arranged at its desired size from the top-left corner. Any earlier rotation transform is
        /// removed so the label sits exactly at rect.
        /// </summary>
        internal void ArrangeTextblockWithoutRotation(FrameworkElement element, int index, Rect arrangeBounds, bool useWrapping)
        {
            Rect rect;
            TextBlock textblock = ConvertToTextBlock(element);

            SetTextBlockFont(textblock, HorizontalSmartAxisModel.Font);

            if (useWrapping)
            {
                textblock.TextWrapping = TextWrapping.Wrap;
                element.Measure(RectUtil.Size(arrangeBounds));
                rect = new Rect(arrangeBounds.X, arrangeBounds.Y, arrangeBounds.Width, arrangeBounds.Height);
            }
            else
            {
                textblock.TextWrapping = TextWrapping.NoWrap;
                element.Measure(RectUtil.Size(arrangeBounds));
                rect = new Rect(arrangeBounds.X, arrangeBounds.Y, element.DesiredSize.Width, element.DesiredSize.Height);
            }

            element.VerticalAlignment = System.Windows.VerticalAlignment.Top;
            element.Visibility = System.Windows.Visibility.Visible;
            element.RenderTransform = null;
            element.Arrange(rect);
        }

        /// <summary>
        /// Measuring against infinite space gives the single-line natural size. The element is
        /// arranged at (0,0), and the render transform from SetRotationTransform supplies both its
        /// position and its rotation.
        /// </summary>
        internal void ArrangeTextblockWithRotation(FrameworkElement textBlock, int index, double angle, double anchor, FontInfo font, double fontHeight)
        {
            TextBlock textblock = ConvertToTextBlock(textBlock);
            SetTextBlockFont(textblock, HorizontalSmartAxisModel.Font);

            textblock.TextWrapping = TextWrapping.NoWrap;
            textBlock.Measure(new System.Windows.Size(double.PositiveInfinity, double.PositiveInfinity));
            SetRotationTransform(textBlock, angle, index, anchor, font, fontHeight);

            textBlock.Visibility = Visibility.Visible;
            textBlock.Arrange(new Rect(0, 0, textBlock.DesiredSize.Width, textBlock.DesiredSize.Height));
        }

        /// <summary>
        /// Implements rotation of labels
        /// </summary>
        private void SetRotationTransform(FrameworkElement textBlock, double angle, int index, double anchorX, FontInfo font, double fontHeight)
        {
            // The anchor's Y is the model's top margin. The baseline y adds the label viewport's
            // top and the resolved top margin to it.
            Point anchor = new Point(anchorX, HorizontalSmartAxisModel.TopMargin);

            double y = HorizontalSmartAxisModel.LabelViewport.Top + HorizontalSmartAxisModel.ResolveTopMargin() + anchor.Y;

            TransformGroup transformGroup = new TransformGroup();
            TranslateTransform translate = new TranslateTransform();
            RotateTransform rotate = new RotateTransform();

            double rotationValue = angle;

            // Angles in (0, 90] rotate the text clockwise about its left end, shifting it left by
            // half the font height times sin(angle). For example, angle 45, fontHeight 20 and
            // anchor 100 give translate.X = 100 - 10*0.707 = 92.93.
            if (rotationValue > 0 && rotationValue <= 90)
            {
                translate.X = anchor.X - fontHeight / 2.0 * Math.Sin(rotationValue * (Math.PI / 180));
                rotate.Angle = rotationValue;
            }
            else
            {
                // Other angles turn the text a further 180 degrees and shift it left by its full
                // width so that its end sits at the anchor. For example, angle -45, width 60,
                // fontHeight 20 and anchor 100 give translate.X = 100 - 60 + 7.07 = 47.07, with a
                // rotation of 135.
                double stringWidth = textBlock is TextBlock ? FontUtil.MeasureStringWidth(((TextBlock)textBlock).Text, font) : FontUtil.MeasureStringWidth(GetLabel(textBlock), font);
                translate.X = anchor.X - stringWidth + fontHeight / 2.0 * Math.Cos(rotationValue * (Math.PI / 180)); ;
                rotate.Angle = rotationValue + 180;
            }

            translate.Y = y;

            // The rotation centre is the anchor X at the vertical middle of the line. Because the
            // translate is the first child of the group, it is applied before the rotation.
            rotate.CenterX = anchor.X;
            rotate.CenterY = y + fontHeight / 2.0;

            transformGroup.Children.Add(translate);
            transformGroup.Children.Add(rotate);

            textBlock.RenderTransform = transformGroup;
        }

        /// <summary>
        /// Centres a box of availableCategoryWidth on each label position. For example, position
        /// 150 and width 80 give a box from x=110 to x=190. labelBounds must hold at least as many
        /// entries as there are labels, since it is indexed in step with them.
        /// </summary>
        internal void ArrangeTextBlocksForWrapping(List<Rect> labelBounds, System.Windows.Size labelSize, double availableCategoryWidth)
        {
            int index = 0;
            foreach (FrameworkElement element in GetLabels())
            {
                double x = HorizontalSmartAxisModel.GetLabelPosition(index) - availableCategoryWidth / 2.0;
                double y = labelBounds[index].Y;
                double width = availableCategoryWidth;
                double height = labelSize.Height;
                Rect arrangeBounds = new Rect(x, y, width, height);
                ArrangeTextblockWithoutRotation(element, index, arrangeBounds, true);
                index++;
            }
        }

        /// <summary>
        /// Each label moves down by fontHeight times its stagger level, and the level cycles with
        /// the index. With 2 levels and fontHeight 14, labels 0, 1, 2 are offset by 0, 14, 0.
        /// ActualNumberOfStaggerLevels must be at least 1 for the modulo.
        /// </summary>
        internal void ArrangeTextblocskWithoutRotation(List<Rect> labelBounds, double fontHeight)
        {
            int index = 0;
            foreach (FrameworkElement element in GetLabels())
            {
                double xPosition = labelBounds[index].X;
                double yPosition = labelBounds[index].Y + HorizontalSmartAxisModel.LabelViewport.Top + fontHeight * (index % HorizontalSmartAxisModel.ActualNumberOfStaggerLevels);
                double width = Double.PositiveInfinity;
                double height = Double.PositiveInfinity;
                Rect arrangeBounds = new Rect(xPosition, yPosition, width, height);
                ArrangeTextblockWithoutRotation(element, index, arrangeBounds, false);
                index++;
            }
        }

        internal void ArrangeTextblocksWithRotation(FontInfo font, double fontHeight, double availableHeight)
        {
            // When there is exactly zero height, every label is collapsed and none is arranged.
            if (availableHeight == 0)
            {
                HideAllLabels();
                return;
            }
            int index = 0;
            foreach (FrameworkElement element in GetLabels())
            {
                ArrangeTextblockWithRotation(element, index, HorizontalSmartAxisModel.ActualAngle, HorizontalSmartAxisModel.GetLabelPosition(index), font, fontHeight);
                index++;
            }
        }

        internal void HideAllLabels()
        {
            foreach (object o in GetLabels())
            {
                ((FrameworkElement)o).Visibility = System.Windows.Visibility.Collapsed;
            }
        }

        internal List<string> SplitString(string label, char[] delimiters)
        {
            return new List<string>(FontUtil.SplitString(label, delimiters));
        }

        internal System.Windows.Size GetEmptySize()
        {
            return System.Windows.Size.Empty;
        }

        internal double MeasureStringWidth(string text, FontInfo fontInfo)
        {
            return FontUtil.MeasureStringWidth(text, fontInfo);
        }

        /// <summary>
        /// Both overloads ignore the text. The height comes from the model's font-height lookup for
        /// the font size truncated to an integer, so 12.7 is looked up as 12.
        /// </summary>
        internal double MeasureStringHeight(string text, FontInfo fontInfo)
        {
            return HorizontalSmartAxisModel.FetchFontHeightForFontSize((int)fontInfo.FontSize);
        }

        internal double MeasureStringHeight(string text, double fontSize)
        {
            return HorizontalSmartAxisModel.FetchFontHeightForFontSize((int)fontSize);
        }

        /// <summary>
        /// Width from FontUtil and height from the font-size table, combined into a rectangle at
        /// the origin.
        /// </summary>
        internal Rect MeasureString(string text, FontInfo fontInfo)
        {
            double width = FontUtil.MeasureStringWidth(text, fontInfo);
            double height = HorizontalSmartAxisModel.FetchFontHeightForFontSize((int)fontInfo.FontSize);
            return new Rect(0, 0, width, height);
        }
    }
}
