/*
 * Gives editors one read-only shape for a field: name, label, type, description, formatting,
 * calculation details and table alias, with filtering optional. The abstract base defaults to no
 * filter support, a null filter and a SetFilter that does nothing. RPEditorTabularFieldWrapper
 * reads everything from a wrapped Field, gets the label, description and formatting through
 * RVCatalogMetadataUtils, and writes filters back onto that Field. FieldList unwraps a list of
 * wrappers into their Fields.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer.Engine;
using Infragistics.ReportPlus.DataLayer.Engine.Expressions.Functions;
using System;
using System.Windows.Controls;
using System.Windows;
using System.Windows.Controls.Extended;

namespace Infragistics
{
    public abstract class RPEditorFieldWrapper
    {
        /// <summary>
        /// An untyped slot for caller data. Nothing shown here reads it.
        /// </summary>
        public object AdditionalInfo;

        public abstract string Name { get; }
        public abstract string Label { get; }
        public abstract DashboardDataType Type { get; }
        public abstract string Description { get; }
        public abstract FormattingSpec Formatting { get; }
        public abstract bool IsCalculated { get; }
        public abstract string Expression { get; }
        public abstract String TableAlias { get; }

        /// <summary>
        /// The base ignores SetFilter, so callers should check this first.
        /// </summary>
        public virtual bool CanHaveFilter()
        {
            return false;
        }
        public virtual Filter Filter
        {
            get
            {
                return null;
            }
        }
        public virtual void SetFilter(Filter filter)
        {

        }

        /// <summary>
        /// A plain settable value and the only property here that isn't read from the wrapped data.
        /// </summary>
        public String DateAggregation { get; set; }
    }

    public class RPEditorTabularFieldWrapper : RPEditorFieldWrapper
    {
        private Field _field;

        public RPEditorTabularFieldWrapper(Field field)
        {
            _field = field;
        }

        public override string Name
        {
            get { return _field.FieldName; }
        }

        public override string Label
        {
            get { return RVCatalogMetadataUtils.GetFieldDisplayName(_field); }
        }

        public override string Description
        {
            get { return RVCatalogMetadataUtils.GetFieldDescription(_field); }
        }

        public override FormattingSpec Formatting
        {
            get
            {
                return RVCatalogMetadataUtils.GetFieldDisplayFormatting(_field);
            }
        }

        public override DashboardDataType Type
        {
            get { return _field.FieldType; }
        }

        public override bool IsCalculated
        {
            get
            {
                return _field.IsCalculated;
            }
        }

        public override String Expression
        {
            get
            {
                return _field.Expression;
            }
        }

        public override bool CanHaveFilter()
        {
            return true;
        }

        public override Filter Filter
        {
            get
            {
                return _field.Filter;
            }
        }

        /// <summary>
        /// Writes straight onto the wrapped Field, the same object Source returns, so anyone
        /// holding that Field sees the new filter.
        /// </summary>
        public override void SetFilter(Filter filter)
        {
            _field.Filter = filter;
        }

        public Field Source
        {
            get
            {
                return _field;
            }
        }

        public override string TableAlias
        {
            get
            {
                return _field.TableAlias;
            }
        }

        /// <summary>
        /// Keeps the input order. Every item must be an RPEditorTabularFieldWrapper or the cast
        /// fails, and an empty input gives an empty list.
        /// </summary>
        public static CPList FieldList(CPList fieldWrapperList)
        {
            CPList retVal = new CPList();

            for (int i = 0; i < fieldWrapperList.Count; i++)
            {
                RPEditorTabularFieldWrapper f = (RPEditorTabularFieldWrapper)fieldWrapperList[i];
                retVal.Add(f.Source);
            }

            return retVal;
        }
    }
}
