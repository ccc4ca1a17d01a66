/*
 * Overrides Type with "WebToast", the same key its metadata uses for the factory and dictionary.
 */
using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebToastDescription : WebBaseAlertLikeDescription 
    {
		#region Serialization support
		public override System.String Type
		{
			get { return "WebToast"; }
		}
		#endregion Serialization support
	}
}
