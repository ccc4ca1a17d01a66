/*
 * Holds the Tabs settings as plain fields behind properties. Each setter stores the value and then
 * calls MarkDirty with the property name, which matches a key in the dictionary filled by
 * WebTabsDescriptionMetadata. Type returns "WebTabs", the key used at registration.
 */
using System;

using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	[DontObfuscate, DontHide]
	public class WebTabsDescription : Description
	{
		// member variables
		private System.String _alignment;
		
		[ClientName("alignment")]

		public String Alignment
		{
			get
			{
				return this._alignment; 
			}
			set
			{				
				this._alignment = value;

				// MarkDirty runs on every assignment, even when the new value equals the stored
				// one.
				MarkDirty("Alignment");
			
			}
		}
 
		private System.String _activation;
		
		[ClientName("activation")]

		public String Activation
		{
			get
			{
				return this._activation; 
			}
			set
			{				
				this._activation = value;

				MarkDirty("Activation");
			
			}
		}
 

		private System.String _change;
		[NativeProperty, ClientName("changeRef")]
		public string ChangeRef
		{
			get { return this._change; }
			set { this._change = value; this.MarkDirty("ChangeRef"); }
		}



		#region Serialization support
		public virtual System.String Type
		{
			get { return "WebTabs"; }
		}
		#endregion Serialization support
	}
}
