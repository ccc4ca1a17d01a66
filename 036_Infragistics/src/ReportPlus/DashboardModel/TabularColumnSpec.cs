/*
 * Describes one column of a tabular view and maps it onto a backing Field held in TabularField.
 * Most overrides read through to that field and return a fixed default when it is null; their
 * setters write to it and do nothing when it is null. Only FieldName and IsHidden are written to
 * and read from JSON, so a spec loaded from JSON has no TabularField until one is assigned, and
 * its read-through properties return those defaults. Aggregation, DateAggregation, SortByField and
 * SortByCaption are fixed values whose setters ignore input.
 */
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
    public class TabularColumnSpec : BaseColumnSpec, IDashboardModelObject, IJSONSerializable
    {
        /// <summary>
        /// Backing store for IsHidden, so the flag is kept even when TabularField is null, for
        /// example after loading from JSON.
        /// </summary>
        private bool _isHidden;

        public string FieldName { get; set; }

        public TabularColumnSpec()
        {
        }

        public TabularColumnSpec(TabularColumnSpec other) : base(other)
        {
            FieldName = other.FieldName;
            IsHidden = other.IsHidden;
            // Copies Location and a clone of TabularField, so the two specs do not share the
            // backing Field.
            CopyAdditionalProperties(other);
        }

        /// <summary>
        /// Only FieldName and IsHidden are read; TabularField is not, so Identifier, Label and the
        /// other read-through properties return their defaults until it is set.
        /// </summary>
        public TabularColumnSpec(IReadOnlyDictionary<string, object> json) : base(json)
        {
            FieldName = JsonUtility.LoadString(json, "FieldName");
            // With TabularField still null at this point, the IsHidden setter stores the value
            // only in _isHidden.
            IsHidden = JsonUtility.LoadBool(json, "IsHidden");
        }

        public virtual object Clone()
        {
            return new TabularColumnSpec(this);
        }

        /// <summary>
        /// Writes only "_type", FieldName and IsHidden; Location, TabularField and everything
        /// stored on it are not part of the JSON form.
        /// </summary>
        public override Dictionary<string, object> ToJson()
        {
            var json = new Dictionary<string, object>();
            JsonUtility.SaveObject(json, "_type", JsonUtility.GetClassTypeName(this));
            JsonUtility.SaveObject(json, "FieldName", FieldName);
            JsonUtility.SaveObject(json, "IsHidden", IsHidden);
            return json;
        }

        /// <summary>
        /// The given Field is stored as is, not cloned, and FieldName is copied from it; a null
        /// field throws NullReferenceException when FieldName is read.
        /// </summary>
        public TabularColumnSpec(string location, Field field)
        {
            Location = location;
            TabularField = field;
            FieldName = field.FieldName;
        }

        private void CopyAdditionalProperties(TabularColumnSpec other)
        {
            Location = other.Location;
            TabularField = other.TabularField == null ? null : (Field)other.TabularField.Clone();
        }
        /// <summary>
        /// Comes from TabularField.FieldName rather than the FieldName property, so a spec loaded
        /// from JSON has a null Identifier even when FieldName is set.
        /// </summary>
        public override string Identifier
        {
            get
            {
                if (TabularField != null)
                    return TabularField.FieldName;
                return null;
            }
        }

        public override string Name
        {
            get { return Identifier; }
        }

        /// <summary>
        /// The getter goes through DashboardModelUtils.GetFieldDisplayName, while the setter writes
        /// FieldLabel on the backing field.
        /// </summary>
        public override string Label
        {
            get
            {
                if (TabularField != null)
                    return DashboardModelUtils.GetFieldDisplayName(TabularField);
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.FieldLabel = value;
            }
        }

        public override string Description
        {
            get
            {
                if (TabularField != null && TabularField.Metadata != null)
                    return TabularField.Metadata.Description;
                else
                    return null;
            }
        }

        /// <summary>
        /// With no backing field the type reads as Number, and DisplayType below uses the same
        /// rule.
        /// </summary>
        public override DashboardDataType Type
        {
            get
            {
                if (TabularField != null)
                    return TabularField.FieldType;
                return DashboardDataType.Number;
            }
            set
            {
                if (TabularField != null)
                    TabularField.FieldType = value;
            }
        }

        public override DashboardDataType DisplayType
        {
            get
            {
                if (TabularField != null)
                    return TabularField.FieldType;
                return DashboardDataType.Number;
            }
        }

        /// <summary>
        /// Tabular columns are not aggregated, so these return fixed values and their setters drop
        /// input.
        /// </summary>
        public override DashboardAggregationType Aggregation
        {
            get { return DashboardAggregationType.Auto; }
            set { }
        }

        public override DashboardDateAggregationType DateAggregation
        {
            get { return DashboardDateAggregationType.Year; }
            set { }
        }

        /// <summary>
        /// Reads 0 unless the field's Settings is a DateTimeFieldSettings. The setter replaces
        /// Settings of any other type with a new DateTimeFieldSettings before storing the month, so
        /// earlier non-date settings on the field are discarded.
        /// </summary>
        public override int DateFiscalYearStartMonth
        {
            get
            {
                if (TabularField != null && TabularField.Settings is DateTimeFieldSettings)
                    return (TabularField.Settings as DateTimeFieldSettings).DateFiscalYearStartMonth;
                return 0;
            }
            set
            {
                if (TabularField != null)
                {
                    if (!(TabularField.Settings is DateTimeFieldSettings))
                        TabularField.Settings = new DateTimeFieldSettings();
                    (TabularField.Settings as DateTimeFieldSettings).DateFiscalYearStartMonth = value;
                }
            }
        }

        public override Filter Filter
        {
            get
            {
                if (TabularField != null)
                    return TabularField.Filter;
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.Filter = value;
            }
        }

        public override FormattingSpec Formatting
        {
            get
            {
                if (TabularField != null)
                    return TabularField.Formatting;
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.Formatting = value;
            }
        }

        public override FormattingSpec MetadataFormatting
        {
            get
            {
                if (TabularField != null && TabularField.Metadata != null)
                    return TabularField.Metadata.Formatting;
                return null;
            }
        }

        public override ConditionalFormattingSpec ConditionalFormatting
        {
            get
            {
                if (TabularField != null)
                    return TabularField.ConditionalFormatting;
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.ConditionalFormatting = value;
            }
        }

        public override DashboardSortingType Sorting
        {
            get
            {
                if (TabularField != null)
                    return TabularField.Sorting;
                return DashboardSortingType.None;
            }
            set
            {
                if (TabularField != null)
                    TabularField.Sorting = value;
            }
        }

        /// <summary>
        /// Always null for tabular columns, and assignments are ignored.
        /// </summary>
        public override string SortByField
        {
            get { return null; }
            set { }
        }

        public override string Expression
        {
            get
            {
                if (TabularField != null)
                    return TabularField.Expression;
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.Expression = value;
            }
        }

        public override bool IsCalculated
        {
            // False when there is no backing field, whatever was assigned before.
            get { return TabularField != null && TabularField.IsCalculated; }
            set
            {
                if (TabularField != null)
                    TabularField.IsCalculated = value;
            }
        }

        /// <summary>
        /// Writes both the local flag and the backing field, so the value survives a null
        /// TabularField and still reaches the field when one exists.
        /// </summary>
        public override bool IsHidden
        {
            get { return _isHidden; }
            set
            {
                _isHidden = value;
                if (TabularField != null)
                    TabularField.IsHidden = value;
            }
            
        }

        public override bool SortByCaption
        {
            get { return false; }
            set { }
        }

        public override string UserCaption
        {
            get
            {
                if (TabularField != null)
                    return TabularField.UserCaption;
                return null;
            }
            set
            {
                if (TabularField != null)
                    TabularField.UserCaption = value;
            }
        }

        /// <summary>
        /// UserCaption wins unless it is null or IsBlank; otherwise the field's display name is
        /// used. Since UserCaption reads through TabularField, a spec with no field returns null
        /// from both checks.
        /// </summary>
        public override string DisplayCaption
        {
            get
            {
                if (UserCaption != null && !UserCaption.IsBlank())
                    return UserCaption;
                    
                if (TabularField != null)
                    return DashboardModelUtils.GetFieldDisplayName(TabularField);
                
                return null;
            }
        }
    }
}
