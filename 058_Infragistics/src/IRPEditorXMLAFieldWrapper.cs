/*
 * Wraps XMLA field metadata for an editor tree. Indentation, expandability, children, the parent
 * link and the metadata itself are settable. The caption, the description and the dimension,
 * hierarchy and date flags have only getters.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public interface IRPEditorXMLAFieldWrapper
    {
#region Modifiable properties

        int Indentation { get; set; }
        bool CanExpand { get; set; }
        IRPEditorXMLAFieldWrapper CloneWrapper();
        
        CPList Children { get; set; }

        string UniqueName { get; }  
        /// <summary>
        /// Because ParentWrapper is settable, a wrapper's parent link can be reassigned after the
        /// wrapper is created.
        /// </summary>
        IRPEditorXMLAFieldWrapper ParentWrapper { get; set; } // writable for when we are comparing lazy loaded proxies with metadata-loaded proxies;

#endregion

#region Read-only passthroughs to Metadata

        bool IsDimension { get; }
        bool IsHierarchy { get; }
        bool IsDate { get; }


        string ProviderId { get; }
        bool IsQueryable { get; }

        FieldMetadata Metadata { get; set; }

        string Caption { get; }
        string Description { get; }

#endregion
        /// <summary>
        /// OriginalDescription sits outside the read-only region, yet it too exposes only a getter.
        /// </summary>
        string OriginalDescription { get; }

        bool IsHiddenByInheritance { get; set; }
    }
}
