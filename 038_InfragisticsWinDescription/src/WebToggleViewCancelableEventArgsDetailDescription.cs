using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebToggleViewCancelableEventArgsDetailDescription : Description 
    {
		/// <summary>
		/// Id is the only property; every set marks it dirty under the name "Id".
		/// </summary>
		private System.String _id;
		[ClientName("id")]
		public string Id
		{
			get { return this._id; }
			set { this._id = value; this.MarkDirty("Id"); }
		}


        #region Serialization support

        /// <summary>
        /// The alias equals the type name "WebToggleViewCancelableEventArgsDetail" without the
        /// "Web" prefix.
        /// </summary>
        [DontObfuscate]
        private static String __marshalByValueAlias = "ToggleViewCancelableEventArgsDetail";



        // This flag should be set to true in every WebXXXDescription class. 
        // This flag is used during serialization and marshalling
        [DontObfuscate]
        private static Boolean __marshalByValue = true;
        #endregion Serialization support

        #region Type
		public virtual System.String Type
		{
			get { return "WebToggleViewCancelableEventArgsDetail"; }
		}
		#endregion Type
	}
}
