/*
 * Builds a WPF style for each map shape record, taking the fill and stroke colours from the
 * record's own colour fields and a fixed stroke thickness. Which fill field is used depends on the
 * hover, selection and focus state held in the public fields. Callers set those fields before
 * styles are requested and reset them through ClearFocusedRecord. Brushes are cached by their hex
 * string, so a repeated colour reuses one brush.
 */
using System.Windows;
using System.Collections.Generic;
using Reveal.Sdk.Data.Core;
using Import = Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal;
using System.IO;
using System.Windows.Media;
using Shared.Models;
using Path = System.Windows.Shapes.Path;
using Shape = System.Windows.Shapes.Shape;

namespace Infragistics
{
    public class RevealStyleSelector : System.Windows.Controls.StyleSelector
    {
        public bool IsShapeHovered;
        public bool IsShapeSelected;
        public string FocusedShapefileRecordName;
        public string FieldName = "Name";
        /// <summary>
        /// Cache of brushes keyed by the hex colour string, shared by fill and stroke. A fill and a
        /// stroke with the same text reuse one brush object, and entries are only ever added here.
        /// </summary>
        public Dictionary<string, Brush> brushDictionary = new Dictionary<string, Brush>();

		public override Style SelectStyle(object item, DependencyObject container)
        {
            ShapefileRecord record = (ShapefileRecord)item;
            Style st = new Style(typeof(Path));
            string hexColor = "";
            // The focused record keeps its plain Fill while every other record is lightened, more
            // strongly when a shape is selected than when one is only hovered. The cast requires
            // the field value to be a string or null. A null value matches when no name is
            // focused.
            if (record.Fields.ContainsKey(this.FieldName) && (string)record.Fields[this.FieldName] == this.FocusedShapefileRecordName)
            {
                hexColor = ShapeRecordUtils.GetFieldValue(record, "Fill");
            }
            else if (this.IsShapeSelected)
            {
                hexColor = ShapeRecordUtils.GetFieldValue(record, "FillLightened2");
            }
            else if (this.IsShapeHovered)
            {
                hexColor = ShapeRecordUtils.GetFieldValue(record, "FillLightened1");
            }
            else
            {
                hexColor = ShapeRecordUtils.GetFieldValue(record, "Fill");
            }
            Brush fillBrush;
            if (!this.brushDictionary.ContainsKey(hexColor))
            {
                fillBrush = new SolidColorBrush(ColorUtil.FromHex(hexColor));
                brushDictionary[hexColor] = fillBrush;
            }
            else
            {
                fillBrush = this.brushDictionary[hexColor];
            }
            st.Setters.Add(new System.Windows.Setter(Shape.FillProperty, fillBrush));
            hexColor = ShapeRecordUtils.GetFieldValue(record, "Stroke");
            Brush strokeBrush;
            if (!this.brushDictionary.ContainsKey(hexColor))
            {
                strokeBrush = new SolidColorBrush(ColorUtil.FromHex(hexColor));
                brushDictionary[hexColor] = strokeBrush;
            }
            else
            {
                strokeBrush = this.brushDictionary[hexColor];
            }
            st.Setters.Add(new System.Windows.Setter(Shape.StrokeProperty, strokeBrush));
            st.Setters.Add(new System.Windows.Setter(Shape.StrokeThicknessProperty, 0.3));

            return st;
        }

        public bool ClearFocusedRecord()
        {
            // True when any field differed from its default before the reset below.
            bool ret = this.FocusedShapefileRecordName != null || this.FieldName != "Name" || this.IsShapeHovered || this.IsShapeSelected;
            this.FocusedShapefileRecordName = null;
            this.FieldName = "Name";
            this.IsShapeHovered = false;
            this.IsShapeSelected = false;
            return ret;
        }
    }
}
