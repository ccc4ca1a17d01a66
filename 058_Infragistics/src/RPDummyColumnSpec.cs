/*
 * Holds a column spec that carries only the name, label, location and type given at construction.
 * Every other member reports a fixed empty or neutral value. Identifier and Name both return the
 * name. Only the Label setter stores anything, and since DisplayCaption reads Label, setting Label
 * also changes the caption. The remaining setters discard their value, and ToJson returns null, so
 * this spec has no serialized form.
 */
using System.Collections.Generic;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPDummyColumnSpec : BaseColumnSpec
    {
        private string _label;
        private string _name;
        private DashboardDataType _type;

        public RPDummyColumnSpec(string name, string label, string location, DashboardDataType type)
        {
            _name = name;
            _label = label;
            _type = type;
            // Location is the base class's property, so it is the only state stored outside this
            // class.
            Location = location;
        }

        public override string Identifier
        {
            get
            {
                return _name;
            }
        }

        public override string Name
        {
            get
            {
                return _name;
            }
        }

        public override string Label
        {
            get
            {
                return _label;
            }
            set
            {
                _label = value;
            }
        }

        public override DashboardDataType Type
        {
            get
            {
                return _type;
            }
            // The value is discarded; the type stays the one passed to the constructor, which also
            // drives DisplayType and DateAggregation.
            set
            {
            }
        }

        public override DashboardDataType DisplayType
        {
            get
            {
                return _type;
            }
        }

        public override string Description
        {
            get
            {
                return null;
            }
        }

        public override Dictionary<string, object> ToJson()
        {
            return null;
        }

        public override DashboardAggregationType Aggregation
        {
            get
            {
                return DashboardAggregationType.NoAggregation;
            }
            set
            {

            }
        }

        public override DashboardDateAggregationType DateAggregation
        {
            get
            {
                // Only OTHER_DATE columns report DateFull; all other types, including plain dates,
                // report NoAggregation.
                if (Type == DashboardDataType.OTHER_DATE)
                {
                    return DashboardDateAggregationType.DateFull;
                }
                else
                {
                    return DashboardDateAggregationType.NoAggregation;
                }
            }
            set
            {

            }
        }

        public override int DateFiscalYearStartMonth {
            get
            {
                return 0;
            }
            set
            {

            }
        }

        public override Filter Filter
        {
            get
            {
                return null;
            }
            set
            {

            }
        }

        public override FormattingSpec Formatting
        {
            get
            {
                return null;
            }
            set
            {
            }
        }

        public override ConditionalFormattingSpec ConditionalFormatting
        {
            get
            {
                return null;
            }
            set
            {

            }
        }

        public override DashboardSortingType Sorting
        {
            get
            {
                return DashboardSortingType.NoSorting;
            }
            set
            {

            }
        }

        public override string SortByField
        {
            get
            {
                return null;
            }
            set
            {

            }
        }

        public override string Expression
        {
            get
            {
                return null;
            }
            set
            {

            }
        }

        public override bool IsHidden
        {
            get
            {
                return false;
            }
            set
            {

            }
        }

        public override bool IsCalculated
        {
            get
            {
                return false;
            }
            set
            {
            }
        }

        public override bool SortByCaption
        {
            get
            {
                return false;
            }
            set
            {
            }
        }

        public override string UserCaption
        {
            get
            {
                return null;
            }
            set
            {

            }
        }

        public override string DisplayCaption
        {
            get
            {
                // Goes through Label, so a label set later is reflected here.
                return Label;
            }
        }
    }
}
