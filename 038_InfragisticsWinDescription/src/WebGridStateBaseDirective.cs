/*
 * Describes the grid state directive's two settings, an options bag and a name, and registers it
 * with a TypeDescriptionContext either directly or through a module class. The metadata table is
 * built once and then shared. Registering it also registers the options type that its Options
 * property refers to. Derived state descriptions call FillMetadata to start their own tables from
 * these entries.
 */
using System.Collections.Generic;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description {


/// <summary>
///  Grid State Attributes.
/// </summary>
    [DontHide, DontObfuscate]
	public class WebGridStateBaseDirectiveDescription : Description {
	    
	    private WebGridStateOptionsDescription _options;
	    private string _name;
	    /// <summary>
	    /// Virtual so that derived descriptions can report their own key. This value matches the
	    /// one used in Register.
	    /// </summary>
	    public virtual string Type {
	        get {
	            return "WebGridStateBaseDirective";
	        }
	    }

	    public WebGridStateBaseDirectiveDescription() {
	    }
	    

	/// <summary>
	/// Property bag for grid state pieces. False - disables part of the grid's state.
	/// </summary>
	[ClientName("options")]
	public WebGridStateOptionsDescription Options { 
			get{ return _options; }
			set
			{ 
				_options = value;
				MarkDirty("Options");
			}
	} 

	
	/// <summary>
	/// Determine the namespace/key for the grid state. Grid state consumers can use the prefix to choose how to store this data
	/// </summary>
	[ClientName("name")]
	public string Name { 
			get{ return _name; }
			set
			{ 
				_name = value;
				MarkDirty("Name");
			}
	} 

}
	
	public class WebGridStateBaseDirectiveDescriptionMetadata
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
			context.MarkSeen(_metadata);
			WebGridStateOptionsDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:GridStateBaseDirective";
			// Unlike the event-args descriptions, this one carries a tag name, and the derived
			// state type replaces it with its own.
			metadata["__tagNameWC"] = "String:igc-grid-state-base-directive";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__skipSuffix"] = "Boolean";
			metadata["Options"] = "ExportedType:WebGridStateOptions";
			metadata["Name"] = "String";
		}
		
		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			// These two calls run on every Register, even when EnsureMetadata returned early for a
			// context that had already seen the table.
			context.RegisterDescriptionConstructor("WebGridStateBaseDirective", () => new WebGridStateBaseDirectiveDescription());
			context.Register("WebGridStateBaseDirective", _metadata);
		}
	}
	
    [DontObfuscate]
	public class WebGridStateBaseDirectiveDescriptionModule
	{	
		/// <summary>
		/// Registers only this directive's metadata and, through it, the options type.
		/// </summary>
		public static void Register(TypeDescriptionContext context)
		{
			WebGridStateBaseDirectiveDescriptionMetadata.Register(context);
		}
	}

}
