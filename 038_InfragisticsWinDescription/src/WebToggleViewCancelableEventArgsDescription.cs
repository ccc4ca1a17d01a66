using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebToggleViewCancelableEventArgsDescription : Description 
    {
		/// <summary>
		/// Detail holds a nested description whose metadata entry names
		/// "WebToggleViewCancelableEventArgsDetail", registered from this type's metadata class.
		/// </summary>
		private WebToggleViewCancelableEventArgsDetailDescription _detail;
		[ClientName("detail")]
		public WebToggleViewCancelableEventArgsDetailDescription Detail
		{
			get { return this._detail; }
			set { this._detail = value; this.MarkDirty("Detail"); }
		}


        #region Serialization support

        /// <summary>
        /// The alias equals this type's "__qualifiedNameTS" value.
        /// </summary>
        [DontObfuscate]
        private static String __marshalByValueAlias = "ToggleViewCancelableEventArgs";



        // This flag should be set to true in every WebXXXDescription class. 
        // This flag is used during serialization and marshalling
        [DontObfuscate]
        private static Boolean __marshalByValue = true;
        #endregion Serialization support

        #region Type
		public virtual System.String Type
		{
			get { return "WebToggleViewCancelableEventArgs"; }
		}
		#endregion Type
	}
}
