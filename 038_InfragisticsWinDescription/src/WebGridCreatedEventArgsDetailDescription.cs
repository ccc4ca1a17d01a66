/*
 * Describes the detail part of a grid-created event: the owning row island, the parent record key
 * and the hierarchical grid. Each is a property that marks itself dirty when set. Its metadata
 * table starts from the base event-args detail entries and then adds its own. Registering it also
 * registers the row island and hierarchical grid types that its properties refer to.
 */
using System.Collections.Generic;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description {

/// <summary>
///  Grid details for the event.
/// </summary>
[DontHide, DontObfuscate]
public class WebGridCreatedEventArgsDetailDescription : WebBaseEventArgsDetailDescription {
    
    private WebRowIslandDescription _owner;
    /// <summary>
    /// Typed as object and described as Unknown in the metadata, so no fixed kind is declared for
    /// the key.
    /// </summary>
    private object _parentID;
    private WebHierarchicalGridDescription _grid;
    /// <summary>
    /// Overrides the base type key, and must match the name used in Register below.
    /// </summary>
    public override string Type {
        get {
            return "WebGridCreatedEventArgsDetail";
        }
    }

    public WebGridCreatedEventArgsDetailDescription() {
    }
    

	/// <summary>
	/// A reference to the row island this grid was created for.
	/// Missing if this is the root grid.
	/// </summary>
	[ClientName("owner")]
	public WebRowIslandDescription Owner { 
			get{ return _owner; }
			set
			{ 
				_owner = value;
				MarkDirty("Owner");
			}
	} 

	/// <summary>
	/// The key identifying the data record this child grid was created for.
	/// Missing if this is the root grid.
	/// </summary>
	[ClientName("parentID")]
	public object ParentID { 
			get{ return _parentID; }
			set
			{ 
				_parentID = value;
				MarkDirty("ParentID");
			}
	} 

	/// <summary>
	/// A reference to the grid.
	/// </summary>
	[ClientName("grid")]
	public WebHierarchicalGridDescription Grid { 
			get{ return _grid; }
			set
			{ 
				_grid = value;
				MarkDirty("Grid");
			}
	} 

	[DontObfuscate]
	private static bool __marshalByValue = true;
	[DontObfuscate]
	private static string __marshalByValueAlias = "GridCreatedEventArgsDetail";
}
	
	public class WebGridCreatedEventArgsDetailDescriptionMetadata
	{
		private static Dictionary<string, string> _metadata;
		
		private static void EnsureMetadata(TypeDescriptionContext context)
		{
			if (_metadata == null) 
			{
				_metadata = new Dictionary<string, string>();
				FillMetadata(_metadata);
			}
			if (context.HasMetadata(_metadata))
				return;
			// The table is marked seen before the two dependency types are registered. A nested
			// registration that reaches this type again for the same context then returns at the
			// check above, if HasMetadata reports that mark.
			context.MarkSeen(_metadata);
			WebRowIslandDescriptionMetadata.Register(context);
			WebHierarchicalGridDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			// Base entries go in first, so the keys set below, such as __qualifiedNameTS, replace
			// any inherited value of the same name.
			WebBaseEventArgsDetailDescriptionMetadata.FillMetadata(metadata);
			metadata["__qualifiedNameTS"] = "String:GridCreatedEventArgsDetail";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__marshalByValue"] = "Boolean";
			metadata["__skipSuffix"] = "Boolean";
			metadata["Owner"] = "ExportedType:WebRowIsland";
			metadata["ParentID"] = "Unknown";
			metadata["Grid"] = "ExportedType:WebHierarchicalGrid";
		}
		
		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("WebGridCreatedEventArgsDetail", () => new WebGridCreatedEventArgsDetailDescription());
			context.Register("WebGridCreatedEventArgsDetail", _metadata);
		}
	}
}
