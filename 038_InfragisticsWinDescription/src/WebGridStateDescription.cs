/*
 * Describes the concrete grid state type, which adds a state-parsed event reference to the base
 * directive's options and name. Its metadata copies the base table, then overrides the naming and
 * import entries, drops the suffix flag and adds its own entries. Its module registers the base
 * directive first and this type second.
 */
using System.Collections.Generic;
using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description {

/// <summary>
///  Define grid state for {@link WebDataGrid}
/// </summary>
[DontHide, DontObfuscate]
public class WebGridStateDescription : WebGridStateBaseDirectiveDescription {
    
    private string _stateParsed;
    public override string Type {
        get {
            return "WebGridState";
        }
    }

    public WebGridStateDescription() {
    }
    

	/// <summary>
	/// Restores the grid state. Grid state event args
	/// </summary>
	[NativeProperty]
	[ClientName("stateParsedRef")]
	public string StateParsedRef { 
			// Stored in _stateParsed, although both the property and its metadata key are named
			// StateParsedRef.
			get{ return _stateParsed; }
			set
			{ 
				_stateParsed = value;
				MarkDirty("StateParsedRef");
			}
	} 

}
	
	public class WebGridStateDescriptionMetadata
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
			// Only the event-args type is registered here. The options type named by the inherited
			// Options entry gets registered through the base module in
			// WebGridStateDescriptionModule.
			WebGridStateInfoEventArgsDescriptionMetadata.Register(context);
		}

		internal static void FillMetadata(Dictionary<string, string> metadata)
		{
			WebGridStateBaseDirectiveDescriptionMetadata.FillMetadata(metadata);
			metadata["__qualifiedNameTS"] = "String:GridState";
			metadata["__tagNameWC"] = "String:igc-grid-state";
			metadata["__packageNameWC"] = "String:grids";
			metadata["__skipModuleRegisterWebComponents"] = "Boolean";
			metadata["__importOverrideWebComponents"] = "String:igniteui-webcomponents-grids/grids/combined";
			metadata["__importTypesWebComponents"] = "String:igniteui-webcomponents-grids/grids";
            // The base FillMetadata call above always adds __skipSuffix, so this removes it and
            // this type's table leaves it out.
            if (metadata.ContainsKey("__skipSuffix"))
                metadata.Remove("__skipSuffix");
            metadata["__manageCollectionInMarkup"] = "Boolean";
			metadata["StateParsedRef"] = "EventRef::stateParsed:customEvent";
		}
		
		public static void Register(TypeDescriptionContext context)
		{
			EnsureMetadata(context);
			context.RegisterDescriptionConstructor("WebGridState", () => new WebGridStateDescription());
			context.Register("WebGridState", _metadata);
		}
	}
	
    [DontObfuscate]
	public class WebGridStateDescriptionModule
	{	
		public static void Register(TypeDescriptionContext context)
		{
			WebGridStateBaseDirectiveDescriptionModule.Register(context);

			WebGridStateDescriptionMetadata.Register(context);
		}
	}

}
