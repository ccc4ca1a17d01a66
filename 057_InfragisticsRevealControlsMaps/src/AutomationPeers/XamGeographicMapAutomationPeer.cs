/*
 * Gives UI Automation clients a peer for the geographic map. It reports a custom control type and
 * uses the map's runtime type name as its class name. When the map's Name is null or empty, it
 * also uses that type name as the automation name.
 */
using System.Windows.Automation.Peers;

namespace Infragistics.Reveal.Controls.Maps.AutomationPeers
{
	/// <summary>
	/// Exposes XamGeographicMap types to UI Automation.
	/// </summary>
	public class XamGeographicMapAutomationPeer : FrameworkElementAutomationPeer
	{
		public XamGeographicMapAutomationPeer(XamGeographicMap chart) : base(chart)
		{
			this.Map = chart;
		}

		// privates
		XamGeographicMap Map
		{
			get;
			set;
		}

		protected override AutomationControlType GetAutomationControlTypeCore()
		{
			return AutomationControlType.Custom;
		}

		protected override string GetClassNameCore()
		{
			return this.Map.GetType().Name;
		}

		protected override string GetNameCore()
		{
			// A map named salesMap reports salesMap. An unnamed map reports its runtime type name,
			// so an unnamed subclass reports the subclass name.
			if (string.IsNullOrEmpty(this.Map.Name))
			{
				return this.Map.GetType().Name;
			}
			else
			{
				return this.Map.Name;
			}
		}

		public override object GetPattern(PatternInterface patternInterface)
		{
			return base.GetPattern(patternInterface);
		}
	}
}
