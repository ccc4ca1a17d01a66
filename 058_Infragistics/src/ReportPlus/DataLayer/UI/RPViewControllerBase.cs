/*
 * Base view controller that passes the context id to ViewControllerBase and reports that it has a
 * navigation bar.
 */
using System;
using Core.cp;
using Core.cpn;

namespace Infragistics.ReportPlus.DataLayer.UI
{
	public abstract class RPViewControllerBase : ViewControllerBase
	{
		public RPViewControllerBase(String contextId)
			: base(contextId)
		{
		}
		
		public override bool HasNavBar
		{
			get { return true; }
		}
	}
}
