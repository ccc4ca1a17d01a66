/*
 * Holds the named levels of one hierarchy and creates the built-in ones. Add registers a
 * LevelDescriptor by name and links it back to this collection. It fails on a duplicate name, or
 * when the owning data source is already initializing or initialized. AddAllMember,
 * AddDefaultMember and AddDateTimeMembers add levels with fixed names, and each date level gets a
 * MemberProvider that derives a member string from the item's hierarchy value. FromUniqueName
 * resolves a dotted unique name back to a level by its last segment.
 */
using System;
using System.Linq;
using System.Text;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Windows;
using Infragistics.Olap.FlatData.Internal;
using Infragistics.Shared;

namespace Infragistics.Olap.FlatData
{
    public class LevelDescriptorsCollection : OlapElementDescriptorCollectionBase<LevelDescriptor>
    {
        internal LevelDescriptorsCollection(HierarchyDescriptor hierarchy)
        {
            this.Hierarchy = hierarchy;
        }

        /// <summary>
        /// Comes through the owning hierarchy. When there is no hierarchy this is null, and the
        /// base class then allows changes at any time.
        /// </summary>
        protected internal override FlatDataSource DataSource
        {
            get
            {
                var hierarchy = this.Hierarchy;
                if (hierarchy == null)
                    return null;
                return hierarchy.DataSource;
            }
        }

        internal HierarchyDescriptor Hierarchy { get; private set; }

        public LevelDescriptor Add(string name, string caption = null)
        {
            var level = new LevelDescriptor(name, caption);
            // Registration comes first, so a duplicate name or a locked data source throws before
            // the level is linked to this collection.
            this.AddItem(name, level);
            level.Collection = this;
            return level;
        }

        public void Remove(string name)
        {
            // RemoveItem throws when the name is missing. Otherwise the removed level is unlinked
            // so it no longer reaches a data source.
            this.RemoveItem(name).Collection = null;
        }

        internal LevelDescriptor AddAllMember()
        {
            var all = SR.GetString("LevelDescriptor_All");
            // The caption combines the localized "All" text with the hierarchy name. The
            // MemberProvider below returns that caption for every item, so all items fall into
            // this single member.
            var caption = string.Format("{0} ({1})", all, this.Hierarchy.Name);
            var member = this.Add("all", caption);
            var t = member.DataSource.ItemType;
            member.MemberProvider = item =>
            {
                return caption;
            };
                        
            member.Type = LevelDescriptorType.All;
            return member;
        }

        internal LevelDescriptor AddDefaultMember()
        {
            var member = this.Add("default");
            member.Type = LevelDescriptorType.Normal;
            return member;
        }

        /// <summary>
        /// Levels are always added in the order year, semester, quarter, month, date, whatever
        /// order the flags are given in. A flag that is not set skips its level. With clearExisting
        /// left true, existing levels are removed first, which also needs the data source to be
        /// unlocked.
        /// </summary>
        internal void AddDateTimeMembers(LevelCreationParameters parameters, bool clearExisting = true)
        {
            if (clearExisting)
                this.Clear();
            var dateMode = parameters.DateTimeLevelCreation;
            // Nullable is stripped so that a DateTime? column passes the same convertibility check
            // as DateTime.
            var type = Utils.ToUnderlyingType(this.Hierarchy.DataType);
            if ((dateMode & DateTimeLevelCreationFlags.Year) == DateTimeLevelCreationFlags.Year)
                this.AddDateTimeMember_Year(type);
            if ((dateMode & DateTimeLevelCreationFlags.Semester) == DateTimeLevelCreationFlags.Semester)
                this.AddDateTimeMember_Semester(type);
            if ((dateMode & DateTimeLevelCreationFlags.Quarter) == DateTimeLevelCreationFlags.Quarter)
                this.AddDateTimeMember_Quarter(type);
            if ((dateMode & DateTimeLevelCreationFlags.Month) == DateTimeLevelCreationFlags.Month)
                this.AddDateTimeMember_Month(type);
            if ((dateMode & DateTimeLevelCreationFlags.Date) == DateTimeLevelCreationFlags.Date)
                this.AddDateTimeMember_Date(type);
        }

        private LevelDescriptor AddDateTimeMember_Year(Type dataType)
        {
            var hierarchy = this.Hierarchy;
            // Returns null without adding anything when the column type cannot be converted to
            // DateTime or the hierarchy has no data source. The other date helpers use the same
            // guard.
            if (!Utils.CanConvertToDateTime(dataType) || hierarchy.DataSource == null)
                return null;
            var member = this.Add("year");
            member.MemberProvider = item =>
            {
                object value = null;
                hierarchy.GetPropertyValue(item, out value);
                // The provider reads the item's value for this hierarchy at aggregation time and
                // converts it. Reading `.Value` relies on the guard above having admitted only
                // types that convert.
                var time = ((DateTime?)Utils.ToDateTime(value)).Value;
                return time.Year.ToString();
            };
            member.Type = LevelDescriptorType.DateTimeYear;
            return member;
        }

        private LevelDescriptor AddDateTimeMember_Semester(Type dataType)
        {
            var hierarchy = this.Hierarchy;
            if (!Utils.CanConvertToDateTime(dataType) || hierarchy.DataSource == null)
                return null;
            var member = this.Add("semester");
            member.MemberProvider = item =>
            {
                object value = null;
                hierarchy.GetPropertyValue(item, out value);
                var time = ((DateTime?)Utils.ToDateTime(value)).Value;
                int year, semester, quarter;
                string month;
                // Only `semester` and `year` are used here. For a value in month 8, semester is 2
                // and is passed as argument 0, and the year is passed as argument 1, of the
                // localized format.
                Utils.GetDateInfo(time, out year, out semester, out quarter, out month, null);
                var displayFormat = SR.GetString("LevelDescriptor_DateTimeFormat_Semester");
                return string.Format(displayFormat, semester, year);
            };
            member.Type = LevelDescriptorType.DateTimeSemester;
            return member;
        }

        private LevelDescriptor AddDateTimeMember_Quarter(Type dataType)
        {
            var hierarchy = this.Hierarchy;
            if (!Utils.CanConvertToDateTime(dataType) || hierarchy.DataSource == null)
                return null;
            var member = this.Add("quarter");
            member.MemberProvider = item =>
            {
                object value = null;
                hierarchy.GetPropertyValue(item, out value);
                var time = ((DateTime?)Utils.ToDateTime(value)).Value;
                int year, semester, quarter;
                string month;
                Utils.GetDateInfo(time, out year, out semester, out quarter, out month, null);
                var displayFormat = SR.GetString("LevelDescriptor_DateTimeFormat_Quarter");
                // For a value in month 11, the quarter is 4, so the member string is the localized
                // quarter format filled with 4 and the year.
                return string.Format(displayFormat, quarter, year);
            };
            member.Type = LevelDescriptorType.DateTimeQuarter;
            return member;
        }

        private LevelDescriptor AddDateTimeMember_Month(Type dataType)
        {
            var hierarchy = this.Hierarchy;
            if (!Utils.CanConvertToDateTime(dataType) || hierarchy.DataSource == null)
                return null;
            var member = this.Add("month");
            member.MemberProvider = item =>
            {
                int year, semester, quarter;
                string month;
                object value = null;
                hierarchy.GetPropertyValue(item, out value);
                var time = ((DateTime?)Utils.ToDateTime(value)).Value;
                Utils.GetDateInfo(time, out year, out semester, out quarter, out month, null);
                // The month name comes from the current culture, because no format provider is
                // passed, so the same data gives different member strings under different
                // cultures.
                return month;
            };
            member.Type = LevelDescriptorType.DateTimeMonth;
            return member;
        }

        private LevelDescriptor AddDateTimeMember_Date(Type dataType)
        {
            var hierarchy = this.Hierarchy;
            if (!Utils.CanConvertToDateTime(dataType) || hierarchy.DataSource == null)
                return null;
            var member = this.Add("date");
            member.MemberProvider = item =>
            {
                object value = null;
                hierarchy.GetPropertyValue(item, out value);
                var time = ((DateTime?)Utils.ToDateTime(value)).Value;
                // Members are the culture's short date strings, so all items on the same calendar
                // day share one member.
                return time.ToShortDateString();
            };
            member.Type = LevelDescriptorType.DateTimeDate;
            return member;
        }

        /// <summary>
        /// Only the last dot-separated segment is used, with brackets trimmed. For example,
        /// "[Hier].[Year]" splits into "[Hier]" and "[Year]", so the lookup uses "Year". Lookup
        /// ignores case, and null is returned for an empty name or an unknown level.
        /// </summary>
        internal LevelDescriptor FromUniqueName(string name)
        {
            if (string.IsNullOrEmpty(name))
                return null;
            var parts = name.Split(new string[] { "." }, StringSplitOptions.RemoveEmptyEntries);
            if (parts == null || parts.Length == 0)
                return null;
            var levelName = parts[parts.Length - 1];
            levelName = levelName.Trim(new char[] { '[', ']' });
            if (!this.Contains(levelName))
                return null;
            return this[levelName];
        }
    }
}
