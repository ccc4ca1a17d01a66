/*
 * Wraps an XMLA measure as a node in the field tree. Its Type is always MEASURE, and it is always
 * queryable. Name and UniqueName come from the measure's unique name, and calculation details and
 * expression come from the measure itself. Metadata is read from and written to the measure, so
 * wrappers sharing it see the same metadata. CloneWrapper clones the measure and keeps the
 * provider, leaving the tree properties at their defaults.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorXMLAMeasureFieldWrapper : RPEditorFieldWrapper, IRPEditorXMLAFieldWrapper
    {
        private XmlaMeasure _element;
        private string _provider;
        [WeakAttribute]
        private IRPEditorXMLAFieldWrapper _parentWrapper;

        public RPEditorXMLAMeasureFieldWrapper(XmlaMeasure element, string provider) { _element = element; _provider = provider; }

        public IRPEditorXMLAFieldWrapper CloneWrapper()
        {
            // The measure itself is cloned, so metadata changes on the copy do not reach the
            // original wrapper.
            return new RPEditorXMLAMeasureFieldWrapper((XmlaMeasure)_element.Clone(), _provider);
        }

        public override string Name
        {
            get
            {
                return _element.UniqueName;
            }
        }

        public override string Label
        {
            get
            {
                return _element.DisplayCaption;
            }
        }

        public override string Description
        {
            get
            {
                // A non-blank metadata description overrides the measure's own. A null or blank
                // one falls back to the measure description, which OriginalDescription always
                // returns.
                if (_element.Metadata == null || CPStringUtility.IsBlank(_element.Metadata.Description))
                {
                    return _element.Description;
                }
                else
                {
                    return _element.Metadata.Description;
                }
            }
        }

        public string OriginalDescription
        {
            get
            {
                return _element.Description;
            }
        }

        public override FormattingSpec Formatting
        {
            get
            {
                // Passes this wrapper to the helper, so the result can depend on the current
                // Metadata and measure data.
                return RVCatalogMetadataUtils.GetXmlaFieldDisplayFormatting(this);
            }
        }

        public override bool IsCalculated
        {
            get
            {
                return _element.IsCalculated;
            }
        }

        public override string Expression
        {
            get
            {
                return _element.Expression;
            }
        }

        public override DashboardDataType Type
        {
            get
            {
                return DashboardDataType.MEASURE;
            }
        }

        public XmlaMeasure XmlaMeasure
        {
            get
            {
                return _element;
            }
        }

        public int Indentation
        {
            get;
            set;
        }

        public bool CanExpand
        {
            get;
            set;
        }

        public CPList Children
        {
            get;
            set;
        }

        public string UniqueName
        {
            get { return _element.UniqueName; }
        }

        public IRPEditorXMLAFieldWrapper ParentWrapper
        {
            get
            {
                return _parentWrapper;
            }
            set
            {
                _parentWrapper = value;
            }
        }

        public bool IsDate
        {
            get
            {
                return false;
            }
        }

        public bool IsDimension
        {
            get
            {
                return false;
            }
        }

        public bool IsHierarchy
        {
            get
            {
                return false;
            }
        }

        public override string TableAlias
        {
            get
            {
                return null;
            }
        }

        public string ProviderId
        {
            get
            {
                return _provider;
            }
        }

        public bool IsQueryable
        {
            get
            {
                return true;
            }
        }

        public FieldMetadata Metadata
        {
            get
            {
                return _element.Metadata;
            }
            set
            {
                // Writes into the wrapped measure, so the change persists on the model object and
                // not only on this wrapper.
                _element.Metadata = value;
            }
        }

        public string Caption
        {
            get
            {
                return _element.Caption;
            }
        }

        public bool IsHiddenByInheritance
        {
            get;
            set;
        }
    }
}
