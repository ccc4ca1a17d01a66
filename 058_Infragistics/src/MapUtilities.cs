/*
 * Supplies several map helpers: a palette of lighter and darker shades around a base color, and a
 * choice between two pairs of shape-record field names by how many record values match a mapping.
 * It also provides lookup and focus-clearing over lists of RVMapRecordItem, and ShapeMapping
 * records whose properties live in a key-value backing store. ShapeMapping.AssignFillColor derives
 * fill strings, translucent variants and a readable label color from one color int.
 * NoDataShapeMapping is the entry built for shapes without data. Hover and selection flags on
 * RVMapRecordItem are static, so every record item shares them.
 */
using System;
using Infragistics;
using Infragistics.Controls.Interactions;

namespace Infragistics
{
    public static class MapUtilities
    {
        /// <summary>
        /// Puts baseColor at index numberOfShades &gt;&gt; 1, with lighter shades before it and
        /// darker ones after, each step 0.1 further. Example: 7 shades put the base at 3, lighten
        /// by 0.3, 0.2, 0.1 at 0–2 and darken by 0.1, 0.2, 0.3 at 4–6. numberOfShades must be at
        /// least 1, since the middle slot is written unconditionally.
        /// </summary>
        public static int[] GetColorShades(int baseColor, int numberOfShades)
        {
            int[] colors = new int[numberOfShades];
            double lightenDarkenAmount = 0.1f;
            int middle = numberOfShades >> 1;
            colors[middle] = baseColor;
            for (int i = middle - 1; i >= 0; i--)
            {
                colors[i] = ColorUtility.LightenColor(baseColor, lightenDarkenAmount * (middle - i));
            }
            for (int i = middle + 1; i < numberOfShades; i++)
            {
                colors[i] = ColorUtility.DarkenColor(baseColor, lightenDarkenAmount * (i - middle));
            }
            return colors;
        }

        /// <summary>
        /// Scores each candidate field pair by counting, over all records and both names in the
        /// pair, the fields present whose upper-cased value is a key in mapping. Mapping keys must
        /// therefore be upper case to match. The highest score wins, ties keep the earlier pair,
        /// and all-zero scores return the first pair. Example: a record with RegionCode "ca" and a
        /// mapping key "CA" adds 1 to pair 0.
        /// </summary>
        public static CPList GetShapeRecordCriteria( CPDictionary mapping, CPList mainShapeRecords )
        {
            CPList fieldNames = new CPList () {
                new CPList(){ "RegionCode", "Region" },
                new CPList(){ "Code", "Name" }
            };

            Int32 numFieldOptions = fieldNames.Count;
            CPDictionary scores = new CPDictionary();
            for (Int32 k = 0; k < numFieldOptions; k++)
            {
                scores[k.ToString()] = 0;
            }
            for (Int32 i = 0; i < mainShapeRecords.Count; i++)
            {
                CPDictionary shapeRecord = (CPDictionary) mainShapeRecords[i];
                for (Int32 j = 0; j < numFieldOptions; j++ ) 
                {
                    CPList currentCriteria = (CPList) fieldNames[j];
                    for (Int32 l = 0; l < currentCriteria.Count; l++)
                    {
                        string metadataFieldName = (string) currentCriteria[l];
                        if (NativeDictionaryUtility.ContainsKey(shapeRecord, metadataFieldName) && mapping.ContainsKey(((string)shapeRecord[metadataFieldName]).ToUpper()))
                        {
                            scores[j.ToString()] = ((Int32)scores[j.ToString()] + 1);
                        }
                    }
                }
            }
            Int32 bestCriteriaIndex = 0;
            Int32 bestCriteriaScore = 0;
            for (Int32 m = 0; m < numFieldOptions; m++)
            {
                if ((Int32)scores[m.ToString()] > bestCriteriaScore)
                {
                    bestCriteriaIndex = m;
                    bestCriteriaScore = (Int32)scores[m.ToString()];
                }
            }
            return (CPList)fieldNames[bestCriteriaIndex];			
        }
    }

    public class RVMapRecordItem
    {
        /// <summary>
        /// Static, so hover and selection state is one value for all record items, and any
        /// ClearFocus call clears it.
        /// </summary>
        public static Boolean IsHovered;
        public static Boolean IsSelected;

		public string FieldName { get; set; }

		public Int32 Index { get; set; }

		public Boolean IsFocused { get; set; }

        public string Label { get; set; }

        public Double LabelCenterX { get; set; }

        public Double LabelCenterY { get; set; }

        public Int32 LabelFontSize { get; set; }

        public string MappingKey { get; set; }

        public string MarkerColor { get; set; }

        public Boolean MarkerInside { get; set; }

        public Object[][] MarkerLinePoints { get; set; }

        public string Name { get; set; }

        public string RecordKey { get; set; }

		/// <summary>
		/// Label starts empty and FieldName starts as "Name"; ClearFocus treats any other FieldName
		/// as focused.
		/// </summary>
		public RVMapRecordItem( Int32 recordIndex )
		{
			this.Index = recordIndex;
			this.Label = "";
			this.FieldName = "Name";
		}

        /// <summary>
        /// Reports focus if this item is focused, its FieldName differs from "Name", or a shared
        /// hover or selection flag is set. It clears the focus flag and both shared flags but
        /// leaves FieldName unchanged, so such an item keeps reporting true.
        /// </summary>
        public Boolean ClearFocus()
        {
            Boolean hadFocus = this.IsFocused || !this.FieldName.Equals("Name") || IsHovered || IsSelected;
            this.IsFocused = false;
            IsHovered = false;
            IsSelected = false;
            return hadFocus;
        }

        /// <summary>
        /// Calls ClearFocus on every item without stopping early, so all items are cleared. Returns
        /// false for a null or empty list.
        /// </summary>
        public static Boolean ClearFocusedRecord( CPList recordItems )
		{
			if ((Object)recordItems == null || recordItems.Count == 0)
                return false;
            Boolean hadFocus = false;
            for (Int32 i = 0; i < recordItems.Count; i++)
            {
                if (((RVMapRecordItem) recordItems[i]).ClearFocus())
                {
                    hadFocus = true;
                }
            }
            return hadFocus;
        }

        /// <summary>
        /// Returns the first focused item, or null when none is focused or the list is null or
        /// empty.
        /// </summary>
        public static RVMapRecordItem ResolveFocusedRecord( CPList recordItems )
		{
			if ((Object)recordItems == null || recordItems.Count == 0)
                return null;
            RVMapRecordItem foundRecord = null;
            for (Int32 i = 0; i < recordItems.Count; i++)
            {
                RVMapRecordItem currentRecord = (RVMapRecordItem) recordItems[i];
                if (currentRecord.IsFocused)
                {
                    foundRecord = currentRecord;
                    break;
                }
            }
            return foundRecord;
        }

        /// <summary>
        /// Each item is tested by Name, then by Label, so the earliest item matching either wins.
        /// Every Name visited must be non-null, since Equals is called on it.
        /// </summary>
        public static RVMapRecordItem ResolveRecordByName( CPList recordItems, String name )
		{
            RVMapRecordItem foundRecord = null;
            if (name == null || (Object) recordItems == null || recordItems.Count == 0)
                return foundRecord;
            for (Int32 i = 0; i < recordItems.Count; i++)
            {
                RVMapRecordItem currentRecord = (RVMapRecordItem) recordItems[i];
                if (currentRecord.Name.Equals(name))
                {
                    foundRecord = currentRecord;
                    break;
                }
                if (currentRecord.Label != null && currentRecord.Label.Equals(name))
                {
                    foundRecord = currentRecord;
                    break;
                }
            }
            return foundRecord;
		}

        /// <summary>
        /// Same search as ResolveRecordByName, matching RecordKey and then Label. Every RecordKey
        /// visited must be non-null.
        /// </summary>
        public static RVMapRecordItem ResolveRecordByKey( CPList recordItems, String key )
		{
            RVMapRecordItem foundRecord = null;
            if (key == null || (Object) recordItems == null || recordItems.Count == 0)
                return foundRecord;
            for (Int32 i = 0; i < recordItems.Count; i++)
            {
                RVMapRecordItem currentRecord = (RVMapRecordItem) recordItems[i];
                if (currentRecord.RecordKey.Equals(key))
                {
                    foundRecord = currentRecord;
                    break;
                }
                if (currentRecord.Label != null && currentRecord.Label.Equals(key))
                {
                    foundRecord = currentRecord;
                    break;
                }
            }
            return foundRecord;
        }

        /// <summary>
        /// The result is parallel to recordItems by index. Unlike the other helpers, it has no null
        /// or empty check.
        /// </summary>
        public static String[] ResolveRecordNames( CPList recordItems )
		{
			String[] recordNames = new String[recordItems.Count];
			for (var i = 0; i < recordItems.Count; i++)
			{
				RVMapRecordItem currentRecord = (RVMapRecordItem)recordItems[i];
				recordNames[i] = currentRecord.Name;
			}
			return recordNames;
		}
    }

    /// <summary>
    /// Properties are read and written by key through the backing store, so the JSON constructor
    /// restores a mapping stored under the same keys.
    /// </summary>
    public class ShapeMapping : BackingStoreObjectBase
    {
        public ShapeMapping(CPJSONObject json) : base(json)
        {

        }

        public ShapeMapping(string key, int row, int col, double val)
        {
            this.ShapeKey = key;
            this.RowIndex = row;
            this.PrimaryColumnIndex = col;
            this.ShapeValue = val;
        }

        /// <summary>
        /// The two translucent strings apply alpha 128 and 51, then insert the matching hex alpha
        /// (80 and 33) right after the '#'.
        /// </summary>
        public void AssignFillColor(int fill)
        {
            BaseColor = fill;
            ShapeFill = ColorUtility.ConvertColorIntToRGBHexString(fill);
            ShapeFillLighten1 = NativeStringUtility.Replace(ColorUtility.ConvertColorIntToRGBHexString(ColorUtility.ApplyAlphaToColor(128, fill)), "#", "#80");
            ShapeFillLighten2 = NativeStringUtility.Replace(ColorUtility.ConvertColorIntToRGBHexString(ColorUtility.ApplyAlphaToColor(51, fill)), "#", "#33");

            Stroke = "#000000";
            LabelColor = GetHexLabelColorForFill(fill);
        }

        /// <summary>
        /// A weighted brightness of sqrt(0.241 r² + 0.691 g² + 0.068 b²) below 130 picks white
        /// text, otherwise dark text. Example: pure red gives about 125, so white; pure green gives
        /// about 212, so dark. A fill of 0 returns dark text directly.
        /// </summary>
        string GetHexLabelColorForFill(int fill)
        {
            if (fill == 0)
            {
                return "#222222";
            }

            int red = ColorUtility.getRed(fill);
            int blue = ColorUtility.getBlue(fill);
            int green = ColorUtility.getGreen(fill);

            double differenceFromWhite = Math.Sqrt(red * red * 0.241 + green * green * 0.691 + blue * blue * 0.068);

            return (differenceFromWhite < 130) ? "#FFFFFF" : "#222222";
        }

        /// <summary>
        /// -2 is the tie column index, the same value MapLegendItemData uses for its tie item.
        /// </summary>
        public Boolean IsTie()
        {
            return this.PrimaryColumnIndex == -2;
        }

        public string ShapeKey
        {
            get { return this.ResolveStringForKey("ShapeKey"); }
            set { this.SetValueForKey("ShapeKey", value); }
        }

        public Int32 RowIndex
        {
            get { return this.ResolveIntegerForKey("RowIndex"); }
            set { this.SetValueForKey("RowIndex", value); }
        }

        public Int32 PrimaryColumnIndex
        {
            get { return this.ResolveIntegerForKey("PrimaryColumnIndex"); }
            set { this.SetValueForKey("PrimaryColumnIndex", value); }
        }

        public Double ShapeValue
        {
            get { return this.ResolveDoubleForKey("ShapeValue"); }
            set { this.SetValueForKey("ShapeValue", value); }
        }

        public Int32 BaseColor 
        {
            get { return this.ResolveColorIntForKey("BaseColor"); }
            set { this.SetValueForKey("BaseColor", value); }
        }

        public string ShapeFill 
        {
            get { return this.ResolveStringForKey("ShapeFill"); }
            set { this.SetValueForKey("ShapeFill", value); }
        }

        public string ShapeFillLighten1
        {
            get { return this.ResolveStringForKey("ShapeFillLighten1"); }
            set { this.SetValueForKey("ShapeFillLighten1", value); }
        }

        public string ShapeFillLighten2
        {
            get { return this.ResolveStringForKey("ShapeFillLighten2"); }
            set { this.SetValueForKey("ShapeFillLighten2", value); }
        }

        public string Stroke
        {
            get { return this.ResolveStringForKey("Stroke"); }
            set { this.SetValueForKey("Stroke", value); }
        }

        public string LabelColor
        {
            get { return this.ResolveStringForKey("LabelColor"); }
            set { this.SetValueForKey("LabelColor", value); }
        }
    }

    /// <summary>
    /// Uses the localized no-data caption as key, -1 for row and column (the same -1 that marks
    /// no-data legend items), and NaN as value.
    /// </summary>
    public class NoDataShapeMapping : ShapeMapping
    {
        public NoDataShapeMapping()
            : base(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.LegendNoData), -1, -1, Double.NaN)
        {

        }
    }
}
