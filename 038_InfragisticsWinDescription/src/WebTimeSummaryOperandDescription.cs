/*
 * Adds nothing to its base; Type is overridden to return "WebTimeSummaryOperand" for registration.
 */
using System;
using Infragistics.Portable.Runtime;

namespace Infragistics.Win.Description
{
    [DontObfuscate, DontHide]
	
    public class WebTimeSummaryOperandDescription : WebSummaryOperandDescription
    {
		#region Serialization support
		public override System.String Type
		{
			get { return "WebTimeSummaryOperand"; }
		}
		#endregion Serialization support
	}
}
