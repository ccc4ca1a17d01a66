/*
 * Reads, writes and filters the named fields and point lists of shapefile records, and moves whole
 * records across the map. Field access goes through GetFieldValue, which turns a missing or null
 * value into an empty string, and the Contains overloads build on it for Filter and
 * IncludeInFilter. Shift wraps each record's polygons through ShapeUtils and moves its CodePos and
 * ShapePos anchor fields by the same offsets, so the anchors follow their shapes. GetPoints and
 * GetLabelLine read those same anchor fields. Records keep a FieldsNames list beside the Fields
 * map, and SetField and AddField update both.
 */
using System;
using System.Windows;
using System.Collections.Generic;
using Reveal.Sdk.Data.Core;
using System.Linq;
using Import = Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal.Controls.Maps;
using Infragistics.Reveal;
using System.IO;
using Shared.Models;
using Path = System.Windows.Shapes.Path;
using Shape = System.Windows.Shapes.Shape;

namespace Infragistics
{
    public static class ShapeRecordUtils
    {
        #region Record
        /// <summary>
        /// Builds a line from the ShapePos anchor toward the CodePos anchor, returned as a one-ring
        /// list. It is empty when any of the four fields is missing or when the anchors lie within
        /// 1 unit of each other on both axes. Values are parsed with double.Parse under the current
        /// culture.
        /// </summary>
        public static List<List<Point>> GetLabelLine(ShapefileRecord record)
        {
            List<List<Point>> ret = new List<List<Point>>();

            if (!record.FieldsNames.Contains("ShapePosX") || !record.FieldsNames.Contains("ShapePosY") || !record.FieldsNames.Contains("CodePosX") || !record.FieldsNames.Contains("CodePosY"))
            {
                return ret;
            }

            double textX = double.Parse(record.Fields["ShapePosX"].ToString());
            double textY = double.Parse(record.Fields["ShapePosY"].ToString());
            double lineX = double.Parse(record.Fields["CodePosX"].ToString());
            double lineY = double.Parse(record.Fields["CodePosY"].ToString());
            if (Math.Abs(textX  - lineX) <= 1 && Math.Abs(textY - lineY) <= 1)
            {
                return ret;
            }

            List<Point> retPoints = new List<Point>();

            retPoints.Add(new Point(textX, textY));
            // The end stops 0.95 short of CodePos on the side facing ShapePos. ShapePos (10, 5)
            // and CodePos (20, 8) give the line (10, 5) to (19.05, 8).
            if (textX < lineX)
            {
                retPoints.Add(new  Point(lineX - 0.95, lineY));
            }
            else
            {
                retPoints.Add(new Point(lineX + 0.95, lineY));
            }
            ret.Add(retPoints);
            return ret;
        }

        /// <summary>
        /// Picks the record whose Bounds diagonal is longest. Ties keep the earlier record, and an
        /// empty list or bounds that are all zero-sized return null.
        /// </summary>
        public static ShapefileRecord GetLargestShape(IList<ShapefileRecord> records)
        {
            double largestDistance = 0;
            ShapefileRecord ret = null;

            foreach (var record in records)
            {
                var shapeBounds = record.Bounds;
                var recordDistance = Math.Sqrt(Math.Pow(shapeBounds.Height, 2) + Math.Pow(shapeBounds.Width, 2));
                if(recordDistance > largestDistance)
                {
                    largestDistance = recordDistance;
                    ret = record;
                }
            }
            return ret;
        }

        /// <summary>
        /// Unions the point bounds of every record. With no records the extremes never move and the
        /// size clamps to 0, giving a zero-size rectangle at double.MaxValue.
        /// </summary>
        public static Rect GetShapesBounds(IList<ShapefileRecord> records)
        {
            double minLongitude = double.MaxValue;
            double maxLongitude = double.MinValue;
            double minLatitude = double.MaxValue;
            double maxLatitude = double.MinValue;
            foreach (var shape in records)
            {
                var recordBound = ShapeUtils.GetShapesBounds(shape.Points);
                minLatitude = Math.Min(minLatitude, recordBound.Top);
                minLatitude = Math.Min(minLatitude, recordBound.Bottom);
                maxLatitude = Math.Max(maxLatitude, recordBound.Top);
                maxLatitude = Math.Max(maxLatitude, recordBound.Bottom);

                minLongitude = Math.Min(minLongitude, recordBound.Left);
                minLongitude = Math.Min(minLongitude, recordBound.Right);
                maxLongitude = Math.Max(maxLongitude, recordBound.Left);
                maxLongitude = Math.Max(maxLongitude, recordBound.Right);
            }

            double retWidth = Math.Max(0, maxLongitude - minLongitude);
            double retHeight = Math.Max(0, maxLatitude - minLatitude);
            // X holds longitude and Y latitude, so Top is the smallest latitude.
            return new Rect(minLongitude, minLatitude, retWidth, retHeight);
        }

        /// <summary>
        /// Overwrites an existing field or appends a new one, keeping FieldsNames and Fields in
        /// step.
        /// </summary>
        public static void SetField(ShapefileRecord record, string fieldName, object fieldValue)
        {
            if (record.FieldsNames.Contains(fieldName))
            {
                record.Fields[fieldName] = fieldValue;
            }
            else
            {
                record.FieldsNames.Add(fieldName);
                record.Fields.Add(fieldName, fieldValue);
            }
        }

        /// <summary>
        /// Adds the field only to records that lack it and leaves existing values untouched. Every
        /// record that gets the field shares the same fieldValue object.
        /// </summary>
        public static void AddField(IList<ShapefileRecord> records, string fieldName, object fieldValue)
        {
            foreach (var record in records)
            {
                if (record.FieldsNames.Contains(fieldName))
                    continue;
                record.FieldsNames.Add(fieldName);
                record.Fields.Add(fieldName, fieldValue);
            }
        }

        /// <summary>
        /// Presence is judged by FieldsNames rather than Fields, so both must hold the same names.
        /// Because nothing null comes back, callers can compare or search the result without null
        /// checks.
        /// </summary>
        public static string GetFieldValue(ShapefileRecord record, string fieldName)
        {
            if (record == null)
                return "";
            if (!record.FieldsNames.Contains(fieldName))
                return "";
            if (record.Fields[fieldName] == null)
                return "";
            return record.Fields[fieldName].ToString();
        }

        /// <summary>
        /// Copies the field map and the point rings into new collections. Field values are shared
        /// by reference, while each Point, being a struct, is copied. Field names come from
        /// Fields.Keys.
        /// </summary>
        public static ShapefileRecord Clone(ShapefileRecord record)
        {
            ShapefileRecord ret = new ShapefileRecord();
            ret.Fields = new ShapefileRecordFields();
            foreach (var field in record.Fields.Keys)
            {
                ret.FieldsNames.Add(field);
                ret.Fields.Add(field, record.Fields[field]);
            }
            ret.Points = new List<List<Point>>();
            foreach (var pointsList in record.Points)
            {
                var newPointList = new List<Point>();
                foreach (var point in pointsList)
                {
                    newPointList.Add(point);
                }
                ret.Points.Add(newPointList);
            }
            return ret;
        }

        /// <summary>
        /// An empty field name or value means no constraint and matches anything, even a null
        /// record, because those checks come before the null check.
        /// </summary>
        public static bool Contains(ShapefileRecord record, string fieldName, string fieldValue)
        {
            if (string.IsNullOrEmpty(fieldName))
                return true;
            if (string.IsNullOrEmpty(fieldValue))
                return true;
            if (record == null)
                return false;
            if(GetFieldValue(record, fieldName) == fieldValue)
                return true;
            return false;
        }

        /// <summary>
        /// Code, State, RegionCode and Type must equal the value exactly. Name, NameAbbr,
        /// Continent, Country, CountryIso and Region match on a case-sensitive substring. Missing
        /// fields read as empty strings, so they never match a non-empty value.
        /// </summary>
        public static bool Contains(ShapefileRecord record, string fieldValue)
        {
            if (string.IsNullOrEmpty(fieldValue))
                return true;
            if (record == null)
                return false;
            if (GetFieldValue(record, "Code") == fieldValue)
                return true;
            if (GetFieldValue(record, "Name").Contains(fieldValue))
                return true;
            if (GetFieldValue(record, "NameAbbr").Contains(fieldValue))
                return true;
            if (GetFieldValue(record, "Continent").Contains(fieldValue))
                return true;
            if (GetFieldValue(record, "Country").Contains(fieldValue))
                return true;
            if (GetFieldValue(record, "CountryIso").Contains(fieldValue))
                return true;
            if (GetFieldValue(record, "State") == fieldValue)
                return true;
            if (GetFieldValue(record, "RegionCode") == fieldValue)
                return true;
            if (GetFieldValue(record, "Region").Contains(fieldValue))
                return true;
            if (GetFieldValue(record, "Type") == fieldValue)
                return true;

            return false;
        }

        /// <summary>
        /// With filterTerritories set, any record that matches "Territory" through the overload
        /// above is dropped, for example one whose Type is exactly Territory or whose Name contains
        /// it. An empty keyword keeps every remaining record. The result is a new list holding the
        /// same record objects.
        /// </summary>
        public static List<ShapefileRecord> Filter(IList<ShapefileRecord> records, string filterKeyword, bool filterTerritories = true)
        {
            List<ShapefileRecord> retRecords = new List<ShapefileRecord>();
            foreach (ShapefileRecord record in records)
            {
                if ((!Contains(record, "Territory") || !filterTerritories) && Contains(record, filterKeyword))
                {
                    retRecords.Add(record);
                }
            }
            return retRecords;
        }

        /// <summary>
        /// Drops records matching Territory or Antarctica, and records matching Dependency whose
        /// bounds are under 0.1 in both width and height; a dependency small on only one axis
        /// stays. The remaining records must match filterField against filterKeyword exactly.
        /// </summary>
        public static bool IncludeInFilter(ShapefileRecord record, string filterField, string filterKeyword)
        {
            if (Contains(record, "Territory"))
                return false;
            if (Contains(record, "Dependency"))
            {
                if(record.Bounds.Width < 0.1)
                {
                    if (record.Bounds.Height < 0.1)
                        return false;
                }
            }
            if (Contains(record, "Antarctica"))
                return false;
            return Contains(record, filterField, filterKeyword);
        }

        /// <summary>
        /// Parses the stored value and wraps it into [min, max] with ShapeUtils.ShiftCoordinate,
        /// leaving a missing field alone. The stored value becomes a double even if it was text
        /// before.
        /// </summary>
        public static void ShiftField(ShapefileRecord record, string fieldName, double offset, double min, double max)
        {
            if (record.FieldsNames.Contains(fieldName))
            {
                double latitude = double.Parse(record.Fields[fieldName].ToString());
                record.Fields[fieldName] = ShapeUtils.ShiftCoordinate(latitude, offset, min, max);
            }
        }
        /// <summary>
        /// Flattens every ring of every record, then adds the CodePos and ShapePos anchors where
        /// present, so bounds computed from the result also cover those anchor positions.
        /// </summary>
        public static List<Point> GetPoints(IList<ShapefileRecord> records)
        {
            List<Point> retPoints = new List<Point>();
            foreach (var record in records)
            {
                foreach(var points in record.Points)
                {
                    retPoints.AddRange(points);
                }

                if (record.FieldsNames.Contains("CodePosX") && record.FieldsNames.Contains("CodePosY"))
                {
                    double latPos1 = double.Parse(record.Fields["CodePosX"].ToString());
                    double lngPos1 = double.Parse(record.Fields["CodePosY"].ToString());
                    retPoints.Add(new Point(latPos1, lngPos1));
                }

                if (record.FieldsNames.Contains("ShapePosX") && record.FieldsNames.Contains("ShapePosY"))
                {
                    double latPos1 = double.Parse(record.Fields["ShapePosX"].ToString());
                    double lngPos1 = double.Parse(record.Fields["ShapePosY"].ToString());
                    retPoints.Add(new Point(latPos1, lngPos1));
                }
            }

            return retPoints;
        }
        
        /// <summary>
        /// Records are changed in place. Each record's Points is replaced by wrapped rings, which
        /// ShapeUtils.ShiftShapes may split or drop, and its four anchor fields move by the same
        /// offsets. The record with Code ATA is checked before shifting and is still changed, but
        /// it is left out of the returned list.
        /// </summary>
        public static List<ShapefileRecord> Shift(IList<ShapefileRecord> records, double offsetX, double offsetY)
        {
            List<ShapefileRecord> retRecords = new List<ShapefileRecord>();
            foreach (var record in records)
            {
                bool isAntartica = record.Fields.ContainsKey("Code") ? record.Fields["Code"].ToString() == "ATA" : false;
                ShapefileRecord retRecord = record;
                retRecord.Points = ShapeUtils.ShiftShapes(retRecord.Points, offsetX, offsetY);
                ShiftField(retRecord, "CodePosX", offsetX, ShapeUtils.MinLongitude, ShapeUtils.MaxLongitude);
                ShiftField(retRecord, "CodePosY", offsetY, ShapeUtils.MinLatitude, ShapeUtils.MaxLatitude);
                ShiftField(retRecord, "ShapePosX", offsetX, ShapeUtils.MinLongitude, ShapeUtils.MaxLongitude);
                ShiftField(retRecord, "ShapePosY", offsetY, ShapeUtils.MinLatitude, ShapeUtils.MaxLatitude);
                if (!isAntartica)
                    retRecords.Add(retRecord);
            }
            return retRecords;
        }
        #endregion Record

    }
}
