/*
 * Describes one hierarchy built from a single item property. It owns its level descriptors,
 * generates default levels for the property's type, and turns itself into HierarchyMetadata for
 * the cube. The metadata carries a sort-key callback, so members are ordered by typed values
 * instead of by their text: years as numbers, months by name position, dates by ticks. The
 * descriptor reaches its data source upward through its collection and dimension, and reads item
 * values by property name through that source's ItemType.
 */
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap.Core.FlatDataProvider;
using Infragistics.Olap.FlatData.Internal;
using System;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;
using System.Collections.Generic;

namespace Infragistics.Olap.FlatData
{
    public class HierarchyDescriptor : OlapAxisElementDescriptorBase
    {
        private LevelDescriptorsCollection levelDescriptors;

        public HierarchyDescriptor(PropertyDescriptor propertyDescriptor)
            : base(propertyDescriptor)
        {
        }

        /// <summary>
        /// Set by HierarchyDescriptorsCollection on add and cleared on remove; DataSource is null
        /// while it is unset.
        /// </summary>
        internal HierarchyDescriptorsCollection Collection { get; set; }

        /// <summary>
        /// Created on first access with a back-reference to this hierarchy.
        /// </summary>
        public LevelDescriptorsCollection LevelDescriptors
        {
            get
            {
                if (this.levelDescriptors == null)
                {
                    this.levelDescriptors = new LevelDescriptorsCollection(this);
                }

                return this.levelDescriptors;
            }
        }

        #region Metadata
        /// <summary>
        /// Regenerates the levels from scratch, so earlier custom levels are lost. IsAssignableFrom
        /// is true for DateTime and for its base types, such as object, so an object-typed property
        /// also takes the date branch. With date splitting set to None, or for any other type, the
        /// result is an optional all-members level followed by the default level; otherwise
        /// AddDateTimeMembers builds the date levels.
        /// </summary>
        internal void CreateLevels(LevelCreationParameters parameters)
        {
            LevelDescriptorsCollection levels = this.LevelDescriptors;
            levels.Clear();

            if (this.DataType.IsAssignableFrom(typeof(DateTime)))
            {
                switch (parameters.DateTimeLevelCreation)
                {
                    case DateTimeLevelCreation.None:
                        {
                            if (parameters.GenerateAllMembersLevel)
                            {
                                levels.AddAllMember();
                            }

                            levels.AddDefaultMember();
                        }
                        break;

                    default:
                        {
                            levels.AddDateTimeMembers(parameters, true);
                        }
                        break;
                }
            }
            else
            {
                if (parameters.GenerateAllMembersLevel)
                {
                    levels.AddAllMember();
                }

                levels.AddDefaultMember();
            }
        }

        /// <summary>
        /// Caption falls back to Name when none is set. The levels field is read directly, so a
        /// hierarchy whose levels were never created yields empty level metadata without creating
        /// the collection. Each level passes its MemberProvider, which is the custom one or the
        /// default property reader.
        /// </summary>
        internal HierarchyMetadata CreateMetadata()
        {
            HierarchyMetadata metadata = new HierarchyMetadata();
            metadata.Name = this.Name;
            metadata.Caption = this.HasCaption ? this.Caption : this.Name;

            metadata.LevelsMetadata = new ArrayListCollection<LevelMetadata>();

            metadata.SortKeyCallback = new Func<Member, string, object>(this.GetSortKey);

            if (this.levelDescriptors != null)
            {
                foreach (var item in this.levelDescriptors)
                {
                    LevelMetadata levelMetadata = new LevelMetadata();
                    levelMetadata.Name = item.Name;
                    levelMetadata.Caption = item.HasCaption ? item.Caption : item.Name;
                    levelMetadata.MemberProvider = item.MemberProvider;

                    metadata.LevelsMetadata.Add(levelMetadata);
                }
            }

            return metadata;
        }
        /// <summary>
        /// Maps a month name to its index in the current culture's MonthNames array. The table is
        /// cached and rebuilt when the requested locale ID differs from the cached one. A name
        /// missing from the table yields 1.
        /// </summary>
        static class MonthNameResolver
        {
            private static int localeID;
            private static Dictionary<string, int> table;
            public static int GetMonthNumber(string name, int localeID = 0)
            {
                // Zero stands for the current culture.
                if (localeID == 0)
                    localeID = System.Globalization.CultureInfo.CurrentCulture.LCID;

                if (localeID != MonthNameResolver.localeID)
                    table = null;

                MonthNameResolver.localeID = localeID;

                if (table == null)
                {
                    table = new System.Collections.Generic.Dictionary<string, int>(12);
                    string[] names = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames;
                    for (int i = 0; i < names.Length; i++)
                        table.Add(names[i], i);
                }

                int num = 0;
                if (table.TryGetValue(name, out num))
                    return num;
                return 1;
            }
        }

        /// <summary>
        /// Computes the sort key for a member's text. It returns null when there is no member, and
        /// the raw string when the member's level is not among these descriptors. Date levels get a
        /// typed key: a year text parses to an int, a month name maps to its MonthNames position,
        /// and a date becomes its ticks. Text that fails those parses, and every other level type,
        /// goes through TryParse by DataType.
        /// </summary>
        private object GetSortKey(Member levelMember, string value)
        {
            if (levelMember == null)
                return null;

            LevelDescriptor level = this.LevelDescriptors.FromUniqueName(levelMember.LevelUniqueName);

            if (level == null)
                return value;

            object result;

            switch (level.Type)
            {
                case LevelDescriptorType.DateTimeYear:
                    {
                        int dtValue = 0;
                        if (int.TryParse(value, out dtValue))
                        {
                            return dtValue;
                        }
                    }
                    break;

                case LevelDescriptorType.DateTimeMonth:
                    {
                        return MonthNameResolver.GetMonthNumber(value);
                    }

                case LevelDescriptorType.DateTimeDate:
                    {
                        DateTime dtValue;
                        if (DateTime.TryParse(value, out dtValue))
                        {
                            return level.Type == LevelDescriptorType.DateTimeMonth ? dtValue.Month : (object)dtValue.Ticks;
                        }
                    }
                    break;
            }

            result = null;
            // The success flag is ignored; after a failed parse, result is null, so the key is
            // null.
            this.TryParse(value, out result);
            return result;
        }

        /// <summary>
        /// Converts a member's text to a typed key using the hierarchy's DataType. Null or empty
        /// text gives an empty string and true, and string types keep the text. Numeric types parse
        /// by category: integers as int, floating point as double (for example "2.5" gives 2.5),
        /// and enums by name to their int value. A failed parse returns false with value null. An
        /// integer-category value outside int range, such as a long above 2147483647, therefore
        /// also returns false. Other types try a date, stored as ticks.
        /// </summary>
        private bool TryParse(string s, out object value)
        {
            value = null;

            if (string.IsNullOrEmpty(s))
            {
                value = string.Empty;
                return true;
            }

            Type type = this.DataType;
            if (type == typeof(String))
            {
                value = s;
                return true;
            }

            NumericType numType;
            if (Utils.IsNumericType(type, out numType))
            {
                switch (numType)
                {
                    case NumericType.Integer:
                        {
                            int number;
                            if (int.TryParse(s, out number))
                            {
                                value = number;
                                break;
                            }

                            return false;
                        }

                    case NumericType.FloatingPoint:
                        {
                            double number;
                            if (double.TryParse(s, out number))
                            {
                                value = number;
                                break;
                            }

                            return false;
                        }

                    case NumericType.Enumeration:
                        {
                            try
                            {
                                value = (int)Enum.Parse(type, s);
                            }
                            catch
                            {
                                value = null;
                                return false;
                            }
                        }
                        break;
                }

                return true;
            }

            // With a null provider, DateTime.TryParse uses the current culture's formats.
            DateTime date;
            string format = null;
            IFormatProvider provider = null;

            // Non-numeric, non-string values that do not parse as dates fall back to their
            // text.
            if (DateTime.TryParse(s, provider, DateTimeStyles.None, out date))
            {
                value = date.Ticks;
                return true;
            }

            value = s;

            return true;
        }
        #endregion

        /// <summary>
        /// Walks up through the collection and then the dimension; null until the hierarchy is
        /// added to a collection whose dimension is attached.
        /// </summary>
        internal FlatDataSource DataSource
        {
            get
            {
                var dimension = this.Collection != null ? this.Collection.Dimension : null;
                if (dimension == null)
                    return null;

                return dimension.DataSource;
            }
        }
        #region Utils
        internal string GetPropertyValue(object item)
        {
            object value =  null;
            return this.GetPropertyValue(item, out value);
        }
        /// <summary>
        /// Returns the property's text and its raw value; when the hierarchy is not attached,
        /// returns an empty string and a null value.
        /// </summary>
        internal string GetPropertyValue(object item, out object value)
        {
            value = null;

            FlatDataSource dataSource = this.DataSource;
            if (dataSource == null)
                return string.Empty;

            return Utils.GetPropertyValue(dataSource.ItemType, item, this.Name, out value);
        }

        #endregion

    }
}
