/*
 * Describes the event arguments raised when a grid is created, as an object with one Detail
 * property, and registers that type with a TypeDescriptionContext. Register builds a shared table
 * that maps each name to a value kind, and builds it only once. It then registers the detail type
 * this one depends on, and finally binds the type name to a constructor and to the table.
 */
using System.Collections.Generic;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description {

/// <summary>
///  Arguments provided when the grid is created for a particular detail section.
/// </summary>
[DontHide, DontObfuscate]
public class WebGridCreatedEventArgsDescription : Description {
    
    private WebGridCreatedEventArgsDetailDescription _detail;
    /// <summary>
    /// Returns the key under which Register below files the constructor and the metadata, so these
    /// strings must stay equal.
    /// </summary>
    public virtual string Type {
        get {
            return "WebGridCreatedEventArgs";
        }
    }

    public WebGridCreatedEventArgsDescription() {
    }
    

	/// <summary>
	/// The details of the created grid.
	/// </summary>
	[ClientName("detail")]
	public WebGridCreatedEventArgsDetailDescription Detail { 
			get{ return _detail; }
			set
			{ 
				_detail = value;
				// The name passed here is the same key that the metadata table uses for this
				// property.
				MarkDirty("Detail");
			}
	} 

	[DontObfuscate]
	private static bool __marshalByValue = true;
	[DontObfuscate]
	private static string __marshalByValueAlias = "GridCreatedEventArgs";
}
	
	public class WebGridCreatedEventArgsDescriptionMetadata
	{
		private static Dictionary<string, string> _metadata;
		
		/// <summary>
		/// The table is filled on first use and reused by every later call. The seen check only
		/// skips registering the detail type again for a context that already holds this table.
		/// </summary>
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
			WebGridCreatedEventArgsDetailDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			metadata["__qualifiedNameTS"] = "String:GridCreatedEventArgs";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
			metadata["__marshalByValue"] = "Boolean";
			metadata["__skipSuffix"] = "Boolean";
			metadata["Detail"] = "ExportedType:WebGridCreatedEventArgsDetail";
		}
		
		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("WebGridCreatedEventArgs", () => new WebGridCreatedEventArgsDescription());
			context.Register("WebGridCreatedEventArgs", _metadata);
		}
	}
}
