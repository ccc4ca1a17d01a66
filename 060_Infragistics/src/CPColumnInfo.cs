namespace Infragistics
{
    /// <summary>
    /// A class that describes the column heights/ etc.
    /// </summary>
    public class CPColumnInfo
    {
        /// <summary>
        /// The index of the column.
        /// </summary>
        public int Index = 0;

        /// <summary>
        /// The offset (x) for the column.
        /// </summary>
        public double Offset = 0.0;

        /// <summary>
        /// The actual width of the column.
        /// </summary>
        public double ActualWidth = 0.0;

        /// <summary>
        /// The width specification for the column.
        /// </summary>
        public CPColumnWidth Width = null;

        /// <summary>
        /// The physical spacing between right edge of this column and the left edge of the following column.
        /// </summary>
        public double Spacing = 0.0;
    }

    /// <summary>
    /// A class that describes a width specifiation for a column or other item.
    /// </summary>
    public class CPColumnWidth
    {
        /// <summary>
        /// Indicates whether the columns should fill empty space.
        /// </summary>
        public bool FillEmptySpace;

        /// <summary>
        /// The minimum width for the column.
        /// </summary>
        public double MinimumWidth;

        /// <summary>
        /// The value of the width specification. Depends on the unit.
        /// </summary>
        public double Value;

        /// <summary>
        /// When the column is resized if it fills empty space, then this is the minimum width 
        /// it can have before it needs to start taking space from other columns.
        /// </summary>
        public double FillEmptySpaceResizeMinWidth;

        /// <summary>
        /// The constructor is private so that instances are only made through the factory methods,
        /// which always set FillEmptySpace.
        /// </summary>
        private CPColumnWidth()
        { }

        /// <summary>
        /// Creates a new column width definition with a fixed width.
        /// </summary>
        /// <param name="width">The width for the column in fixed width.</param>
        public static CPColumnWidth CreateWithFixedWidth(double width)
        {
            return CreateWithFixedWidth(width, 0);
        }

        /// <summary>
        /// Creates a new column width definition with a fixed width and a minimum width
        /// </summary>
        /// <param name="width">The width for the column in fixed width.</param>
        /// <param name="minWidth">The minimum width for the column</param>
        /// <returns></returns>
        public static CPColumnWidth CreateWithFixedWidth(double width, double minWidth)
        {
            // A fixed width does not fill empty space; Value is taken as the width itself.
            return new CPColumnWidth() { FillEmptySpace = false, Value = width, MinimumWidth = minWidth };
        }

        /// <summary>
        /// Creates a new column with percentage width.
        /// </summary>
        /// <param name="val">The value for the percent width.</param>
        public static CPColumnWidth CreateWithPercentWidth(double val)
        {
            return CreateWithPercentWidth(val, 0);
        }

        /// <summary>
        /// Creates a new column with percentage width.
        /// </summary>
        /// <param name="val">The value for the percent width.</param>
        /// <param name="minWidth">The minimum width for the column</param>
        public static CPColumnWidth CreateWithPercentWidth(double val, double minWidth)
        {
            // A percentage width fills empty space, and Value holds the percentage.
            return new CPColumnWidth() { FillEmptySpace = true, Value = val, MinimumWidth = minWidth };
        }

        /// <summary>
        /// Clones the column width specification.
        /// </summary>
        /// <returns>The cloned object.</returns>
        public CPColumnWidth Clone()
        {
            return new CPColumnWidth()
            {
                FillEmptySpace = FillEmptySpace,
                MinimumWidth = MinimumWidth,
                Value = Value,
                FillEmptySpaceResizeMinWidth = FillEmptySpaceResizeMinWidth
            };
        }

        /// <summary>
        /// Creates a <see cref="CPJSONObject"/> object with the serializable contents of the column.
        /// </summary>
        /// <returns>The serialized column.</returns>
        public CPJSONObject ResolveJSON()
        {
            var json = new CPJSONObject();
            // FillEmptySpaceResizeMinWidth is not written, so it reads back as 0 after a JSON
            // round trip.
            json.SetValueForKey("v", Value);
            json.SetValueForKey("mw", MinimumWidth);
            json.SetValueForKey("fes", FillEmptySpace);
            return json;
        }

        /// <summary>
        /// Creates a <see cref="CPColumnWidth"/> from serialized json.
        /// </summary>
        /// <param name="json">The serialized json.</param>
        /// <returns>The created <see cref="CPColumnWidth"/>.</returns>
        public static CPColumnWidth LoadFromJson(CPJSONObject json)
        {
            // Values are read back through ResolveIntegerForKey, so a fractional width such as
            // 12.5 may not survive the round trip exactly.
            return new CPColumnWidth()
            {
                Value = json.ResolveIntegerForKey("v"),
                MinimumWidth = json.ResolveIntegerForKey("mw"),
                FillEmptySpace = json.ResolveBoolForKey("fes")
            };
        }
    }
}
