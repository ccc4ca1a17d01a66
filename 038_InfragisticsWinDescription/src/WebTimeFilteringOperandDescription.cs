/*
 * Adds nothing to its base but overrides Type with "WebTimeFilteringOperand", its registration
 * key.
 */
using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
    public class WebTimeFilteringOperandDescription : WebBaseDateTimeFilteringOperandDescription
    {
		#region Serialization support
		public override System.String Type
		{
			get { return "WebTimeFilteringOperand"; }
		}
		#endregion Serialization support
	}
}
