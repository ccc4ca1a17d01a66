/*
 * Supplies popup and tool panel components to NativeUIComponent, which receives the shared
 * instance through AddFactory in either Register overload. To create a supported type, the factory
 * builds the control, pairs it with a bridge inside a wrapper, and passes the wrapper to the
 * callback before returning. The Sync entry point forwards to the same path.
 */
using System;
using Infragistics.Reveal;
#pragma warning disable 0419
namespace Infragistics.Reveal.Controls.Layouts
{
	public class NativeUILayoutsFactory : INativeUIElementFactory
	{
		#region Member Variables
		/// <summary>
		/// Created on first access to Instance, so both Register overloads add the same object.
		/// </summary>
		private static NativeUILayoutsFactory _instance = null;
		private NativeUIElementFactoryFlavor _flavor = NativeUIElementFactoryFlavor.Full;

		#endregion
		#region Constructors and Destructors
		public NativeUILayoutsFactory()
		{
		}
		#endregion
		#region Properties

		public static NativeUILayoutsFactory Instance { get {
			if ( _instance == null )
				_instance = new NativeUILayoutsFactory();
			return _instance;
		} }

		NativeUIElementFactoryFlavor INativeUIElementFactory.Flavor { get { return _flavor; } }

		#endregion
		#region Methods

		public static void Register()
		{
			NativeUIComponent.AddFactory( Instance );
		}

		public static void Register( NativeUIElementFactoryFlavor flavor )
		{
			// The flavor is set before AddFactory, so the factory already carries it when it is
			// registered.
			Instance._flavor = flavor;
			NativeUIComponent.AddFactory( Instance );
		}

		#endregion
		#region INativeUIElementFactory implementation
		bool INativeUIElementFactory.SupportsComponent( NativeUIComponentBuiltInType type )
		{
			switch ( type )
			{
				case NativeUIComponentBuiltInType.Popup:
					return true;
				case NativeUIComponentBuiltInType.ToolPanel:
					return true;
			}
			return false;
		}

		void INativeUIElementFactory.CreateComponentSync( object context, NativeUIComponentBuiltInType type, Action<object> onCreated )
		{
			( (INativeUIElementFactory)this ).CreateComponent( context, type, onCreated );
		}

		void INativeUIElementFactory.CreateComponent( object context, NativeUIComponentBuiltInType type, Action<object> onCreated )
		{
			// For any type other than these two, no branch runs and onCreated is never called.
			switch ( type )
			{
				case NativeUIComponentBuiltInType.Popup:
					this.CreatePopup( onCreated );
					break;
				case NativeUIComponentBuiltInType.ToolPanel:
					this.CreateToolPanel( onCreated );
					break;
			}
		}

		/// <summary>
		/// Wraps a new XamPopup and its bridge in a NativeUIPopup, then hands that wrapper to the
		/// callback.
		/// </summary>
		void CreatePopup( Action<object> onCreated )
		{
			XamPopup component = new XamPopup();
			XamPopupBridge bridge = new XamPopupBridge();
			NativeUIPopup nativeComponent = new NativeUIPopup();
			nativeComponent.NativeElement = component;
			nativeComponent.Bridge = bridge;
			onCreated( nativeComponent );
		}
		/// <summary>
		/// Follows the same pattern as CreatePopup, using the tool panel control, bridge and
		/// wrapper.
		/// </summary>
		void CreateToolPanel( Action<object> onCreated )
		{
			XamToolPanel component = new XamToolPanel();
			XamToolPanelBridge bridge = new XamToolPanelBridge();
			Infragistics.Reveal.Controls.Layouts.Implementation.NativeUIToolPanel nativeComponent = new Infragistics.Reveal.Controls.Layouts.Implementation.NativeUIToolPanel();
			nativeComponent.NativeElement = component;
			nativeComponent.Bridge = bridge;
			onCreated( nativeComponent );
		}
		#endregion
	}
}
