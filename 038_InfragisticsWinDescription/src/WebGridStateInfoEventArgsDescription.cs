using Infragistics.Controls.Grids.Primitives;
using Infragistics.Controls.Grids;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description {

/// <summary>
///  Event Params for grid state information, which is combination of property bag and collection name
/// </summary>
[DontHide, DontObfuscate]
public class WebGridStateInfoEventArgsDescription : Description {
    
    private WebGridStateInfoDescription _detail;
    public virtual string Type {
        get {
            return "WebGridStateInfoEventArgs";
        }
    }

    public WebGridStateInfoEventArgsDescription() {
    }
    

	/// <summary>
	/// Event detail for {@link WebGridState.stateParsedRef}
	/// </summary>
	[ClientName("detail")]
	public WebGridStateInfoDescription Detail { 
			get{ return _detail; }
			set
			{ 
				_detail = value;
				MarkDirty("Detail");
			}
	} 

	[DontObfuscate]
	private static bool __marshalByValue = true;
	[DontObfuscate]
	private static string __marshalByValueAlias = "GridStateInfoEventArgs";
}
}
