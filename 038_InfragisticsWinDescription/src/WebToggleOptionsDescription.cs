/*
 * Carries no settings; Type returns "WebToggleOptions", the key its metadata uses.
 */
using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebToggleOptionsDescription : Description 
    {		
		#region Serialization support
		public virtual System.String Type
		{
			get { return "WebToggleOptions"; }
		}
		#endregion Serialization support
	}
}
