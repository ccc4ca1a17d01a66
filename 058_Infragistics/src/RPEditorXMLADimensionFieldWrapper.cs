/*
 * Wraps an XMLA dimension element (a dimension, hierarchy or other element) as a node in the field
 * tree. Name and UniqueName come from the element's unique name, and Label and Caption come from
 * its captions. Metadata is read from and written to the element itself. The tree properties
 * (Indentation, CanExpand, Children, ParentWrapper and IsHiddenByInheritance) live on the wrapper
 * and are not carried over by Clone, which copies only the element and the provider.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorXMLADimensionFieldWrapper : RPEditorFieldWrapper, IRPEditorXMLAFieldWrapper
    {
        private XmlaDimensionElement _element;
        private string _provider;

        [WeakAttribute]
        private IRPEditorXMLAFieldWrapper _parentWrapper;

        public RPEditorXMLADimensionFieldWrapper(XmlaDimensionElement element, string provider) { _element = element; _provider = provider; }

        public IRPEditorXMLAFieldWrapper CloneWrapper()
        {
            return Clone();
        }

        public RPEditorXMLADimensionFieldWrapper Clone()
        {
            // Copies the element through IDashboardModelObject.Clone, so edits to the clone's
            // metadata do not reach the original.
            return new RPEditorXMLADimensionFieldWrapper((XmlaDimensionElement)(((IDashboardModelObject)_element).Clone()), _provider);
        }

        public override String Name
        {
            get
            {
                return _element.UniqueName;
            }
        }

        public override String Description
        {
            get
            {
                // Metadata description wins when it is non-blank. Otherwise only hierarchies fall
                // back to their own description, and other elements give null.
                if (_element.Metadata != null && !CPStringUtility.IsBlank(_element.Metadata.Description))
                {
                    return _element.Metadata.Description;
                }
                else if (_element is XmlaHierarchy)
                {
                    return ((XmlaHierarchy)_element).Description;
                }
                else
                {
                    return null;
                }
            }
        }

        public string OriginalDescription 
        {
            get
            {
                // Ignores metadata, so it keeps the element's own hierarchy description even after
                // the metadata description changes.
                if (_element is XmlaHierarchy)
                {
                    return ((XmlaHierarchy)_element).Description;
                }
                else
                {
                    return null;
                }
            }
        }

        public override FormattingSpec Formatting
        {
            get
            {
                return null;
            }
        }

        public override String Label
        {
            get
            {
                return _element.DisplayCaption;
            }
        }

        public override bool IsCalculated
        {
            get
            {
                return false;
            }
        }

        public override String Expression
        {
            get
            {
                return null;
            }
        }

        public override DashboardDataType Type
        {
            get
            {
                // Time dimensions are reported as DATE and every other kind as STRING, which is
                // what IsDate checks.
                return (_element.DimensionType == DashboardXmlaDimensionEnumType.TIME) ? DashboardDataType.DATE : DashboardDataType.STRING;
            }
        }

        public XmlaDimensionElement XmlaElement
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

        public Boolean CanExpand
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
            get
            {
                return _element.UniqueName;
            }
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
                return (Type == DashboardDataType.DATE);
            }
        }

        public bool IsDimension
        {
            get
            {
                return _element is XmlaDimension;
            }
        }

        public bool IsHierarchy
        {
            get
            {
                return _element is XmlaHierarchy;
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
                // For the Google Ads provider, only hierarchies can be queried and the
                // NotQueryable flag is not consulted. For other providers, the flag decides.
                if (GoogleAdsProviderModel.IsGoogleAds(_provider))
                {
                    return _element is XmlaHierarchy;
                }
                else if (_element.NotQueryable)
                {
                    return false;
                }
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
                // Writes into the wrapped element, so every wrapper that shares this element sees
                // the change.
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
