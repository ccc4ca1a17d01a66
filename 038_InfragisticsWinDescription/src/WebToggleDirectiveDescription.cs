/*
 * Holds a toggle directive's id and five event-reference strings. Each setter stores its value and
 * calls MarkDirty with the property name, which matches a key in
 * WebToggleDirectiveDescriptionMetadata. Type returns "WebToggleDirective" for registration.
 */
using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebToggleDirectiveDescription : Description 
    {
		private System.String _id;
		[ClientName("id")]
		public string Id
		{
			get { return this._id; }
			set { this._id = value; this.MarkDirty("Id"); }
		}

		private System.String _opened;
		/// <summary>
		/// The Ref properties are plain strings; their metadata entries give them EventRef values,
		/// while ClientName gives the lower-case name ending in "Ref".
		/// </summary>
		[NativeProperty, ClientName("openedRef")]
		public string OpenedRef
		{
			get { return this._opened; }
			set { this._opened = value; this.MarkDirty("OpenedRef"); }
		}

		/// <summary>
		/// Each Ref field is named without the suffix, so _opening backs OpeningRef.
		/// </summary>
		private System.String _opening;
		[NativeProperty, ClientName("openingRef")]
		public string OpeningRef
		{
			get { return this._opening; }
			set { this._opening = value; this.MarkDirty("OpeningRef"); }
		}

		private System.String _closed;
		[NativeProperty, ClientName("closedRef")]
		public string ClosedRef
		{
			get { return this._closed; }
			set { this._closed = value; this.MarkDirty("ClosedRef"); }
		}

		private System.String _closing;
		[NativeProperty, ClientName("closingRef")]
		public string ClosingRef
		{
			get { return this._closing; }
			set { this._closing = value; this.MarkDirty("ClosingRef"); }
		}

		private System.String _appended;
		[NativeProperty, ClientName("appendedRef")]
		public string AppendedRef
		{
			get { return this._appended; }
			set { this._appended = value; this.MarkDirty("AppendedRef"); }
		}


		#region Serialization support
		public virtual System.String Type
		{
			get { return "WebToggleDirective"; }
		}
		#endregion Serialization support
	}
}
