/*
 * Represents a measure group in the XMLA field tree, built from just a group name and a provider.
 * Name, Label, Caption and GroupName all return that name. Metadata is the wrapper's own property,
 * copied by CloneWrapper, and Description reads from it alone. The node reports STRING and is
 * never queryable or a date, dimension or hierarchy, so it works only as a grouping node.
 */
using System;

using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorXMLAMeasureGroupWrapper : RPEditorFieldWrapper, IRPEditorXMLAFieldWrapper
    {
        private String _name;
        private string _provider;

        [WeakAttribute]
        private IRPEditorXMLAFieldWrapper _parentWrapper;

        public RPEditorXMLAMeasureGroupWrapper(string groupName, string provider) { _name = groupName; _provider = provider; }

        public IRPEditorXMLAFieldWrapper CloneWrapper()
        {
            // Copies the name and provider and clones the metadata through CloneUtils.CloneObject.
            // Indentation, Children, ParentWrapper and the other tree properties start at their
            // defaults.
            return new RPEditorXMLAMeasureGroupWrapper(_name, _provider) { Metadata = (FieldMetadata)CloneUtils.CloneObject(Metadata) };
        }

        public override String Name
        {
            get
            {
                return _name;
            }
        }

        public override String Label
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
                // Without metadata the description is null; OriginalDescription is always null.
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

        public override bool IsCalculated
        {
            get
            {
                return false;
            }
        }

        public override FormattingSpec Formatting { get { return null; } }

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

        public string GroupName
        {
            get
            {
                return _name;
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
                // Prefixes the name so a group stays distinct from fields and folders that share
                // it, e.g. "Internet Sales" gives "measureGroup:Internet Sales".
                return "measureGroup:" + _name;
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
