/*
 * Map render deferral contract: register a source with a bool-taking refresh callback, unregister
 * it, and call DeferredRefresh. Hidden from editor browsing.
 */
using System.ComponentModel;
using System.Windows;
using System;


namespace Infragistics.Reveal.Controls.Maps
{
	[EditorBrowsable(EditorBrowsableState.Never)]
	public interface IMapRenderDeferralHandler
	{
		void Register(DependencyObject source, Action<bool> refresh);

		void UnRegister(DependencyObject source);

		void DeferredRefresh();
	}
}
