/*
 * Holds the ToggleButton's value, selected and disabled state. Each setter stores the new value
 * and calls MarkDirty with the property name, which matches a metadata key. Type returns the
 * registration key "WebToggleButton".
 */
using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebToggleButtonDescription : Description 
    {
		// member variables
		private System.String _value;
		
		[ClientName("value")]

		public String Value
		{
			get
			{
				return this._value; 
			}
			set
			{				
				this._value = value;

				MarkDirty("Value");
			
			}
		}
 

		private System.Boolean _selected;
		
		/// <summary>
		/// Selected and Disabled read false until a setter runs, as bool fields default to false.
		/// </summary>
		[ClientName("selected")]

		public Boolean Selected
		{
			get
			{
				return this._selected; 
			}
			set
			{				
				this._selected = value;

				MarkDirty("Selected");
			
			}
		}
 
		private System.Boolean _disabled;
		
		[ClientName("disabled")]

		public Boolean Disabled
		{
			get
			{
				return this._disabled; 
			}
			set
			{				
				this._disabled = value;

				MarkDirty("Disabled");
			
			}
		}

		#region Serialization support
		public virtual System.String Type
		{
			get { return "WebToggleButton"; }
		}
		#endregion Serialization support
	}
}
