using System.Drawing;
using Infragistics.Win.UltraWinSpreadsheet.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    /// <summary>
    /// Turns the picker's own color box into an "Automatic" label when the automatic color is
    /// selected.
    /// </summary>
    class ExcelColorPickerCreationFilter : IUIElementCreationFilter
    {
        Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel themeColorPickerControlViewModel;

        internal ExcelColorPickerCreationFilter(Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel themeColorPickerControlViewModel)
        {
            this.themeColorPickerControlViewModel = themeColorPickerControlViewModel;
        }

        /// <summary>
        /// All the work happens before the child elements are created.
        /// </summary>
        void IUIElementCreationFilter.AfterCreateChildElements(UIElement parent)
        {
            return;
        }

        /// <summary>
        /// Returning true keeps the default child elements from being created, which leaves the
        /// Automatic text in place.
        /// </summary>
        bool IUIElementCreationFilter.BeforeCreateChildElements(UIElement parent)
        {
            //first make sure we're dealing with a color box
            ColorBoxUIElement colorBoxUIElement = parent as ColorBoxUIElement;
            // Color boxes inside other hosts, such as the palette, fall through and keep their
            // default children.
            if (colorBoxUIElement != null)
            {
                //make sure we are dealing with the color picker control and not something like the magic color wand
                EmbeddableColorPickerUIElement embeddableColorPickerUIElement = parent.Parent as EmbeddableColorPickerUIElement;
                if (embeddableColorPickerUIElement != null)
                {
                    //get the value of the color picker, to find out if we're dealing with the automatic color
                    object colorBoxValue = embeddableColorPickerUIElement.Owner.GetValue(embeddableColorPickerUIElement.OwnerContext);
                    if (colorBoxValue is Color)
                    {
                        // The automatic color is recognized only by its name, not by its color
                        // value.
                        if (((Color)colorBoxValue).Name == "Automatic")
                        {

                            //if we're dealing with the automatic color, we have to draw some text saying "Automatic"
                            TextUIElement automaticTextUIElement = parent.GetDescendant(typeof(TextUIElement)) as TextUIElement;
                            // The text is added only if it is missing, so repeated layout passes
                            // do not stack duplicate labels.
                            if (automaticTextUIElement == null)
                            {
                                //clear all child elements
                                parent.ChildElements.Clear();

                                //add the text element
                                automaticTextUIElement = new TextUIElement(parent, themeColorPickerControlViewModel.AutomaticLiteral);
                                automaticTextUIElement.Rect = parent.RectInsideBorders;
                                automaticTextUIElement.TextHAlign = HAlign.Center;
                                automaticTextUIElement.TextVAlign = VAlign.Middle;
                                parent.ChildElements.Add(automaticTextUIElement);
                            }

                            // True tells the control the children are already built, so it does
                            // not add a color swatch over the text.
                            return true;
                        }
                    }

                    //if we got here we're not dealing with the automatic color
                    parent.ChildElements.Clear();
                }
            }

            // The control then creates its default children for this parent.
            return false;
        }

    }
}
