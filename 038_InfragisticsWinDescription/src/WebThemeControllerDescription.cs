/*
 * Carries no settings; Type returns "WebThemeController", the key its metadata registers under.
 */
using System;

using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
	[DontObfuscate, DontHide]
	public class WebThemeControllerDescription : Description
	{
		#region Serialization support
		public virtual System.String Type
		{
			get { return "WebThemeController"; }
		}
		#endregion Serialization support
	}
}
