/*
 * Represents a display folder in the XMLA field tree. No model element stands behind it, only the
 * container's unique name, the folder name, a measures flag and the provider. Name, Label, Caption
 * and FolderName all return the folder name. Metadata is the wrapper's own property, copied by
 * CloneWrapper, and Description reads from it alone. The node reports STRING and is never
 * queryable or a date, dimension or hierarchy.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorXMLAFolderWrapper : RPEditorFieldWrapper, IRPEditorXMLAFieldWrapper
    {
        private String _containerUniqueName;
        private String _name;
        private Boolean _measures;
        private string _provider;

        [WeakAttribute]
        private IRPEditorXMLAFieldWrapper _parentWrapper;

        public RPEditorXMLAFolderWrapper(bool measures, string containerUniqueName, string folderName, string provider) { _measures = measures; _containerUniqueName = containerUniqueName; _name = folderName; _provider = provider; }

        public IRPEditorXMLAFieldWrapper CloneWrapper()
        {
            // Copies the constructor values and clones the metadata through
            // CloneUtils.CloneObject. Tree state such as Children and ParentWrapper starts empty
            // in the copy.
            return new RPEditorXMLAFolderWrapper(_measures, _containerUniqueName, _name, _provider) { Metadata = (FieldMetadata)CloneUtils.CloneObject(Metadata) };
        }

        public override String Name
        {
            get
            {
                return _name;
            }
        }

        public override String Description
        {
            get
            {
                // With no metadata there is no description, because no model element stands behind
                // a folder.
                if (Metadata != null)
                {
                    return Metadata.Description;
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
                return null;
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
                return _name;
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
                return DashboardDataType.STRING;
            }
        }

        public string ContainerUniqueName
        {
            get
            {
                return _containerUniqueName;
            }
        }

        public string FolderName
        {
            get
            {
                return _name;
            }
        }

        public bool IsMeasuresFolder
        {
            get
            {
                return _measures;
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

        public String UniqueName
        {
            get
            {

                // Joins the container and folder names so folders with the same name under
                // different containers stay distinct, e.g. "Sales" and "Regions" give
                // "Sales.folder:Regions".
                return _containerUniqueName + ".folder:" + _name;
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
                return false;
            }
        }

        public FieldMetadata Metadata
        {
            get;
            set;
        }

        public string Caption
        {
            get
            {
                return _name;
            }
        }

        public bool IsHiddenByInheritance
        {
            get;
            set;
        }
    }
}
