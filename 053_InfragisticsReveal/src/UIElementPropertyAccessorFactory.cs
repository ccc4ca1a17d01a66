/*
 * Provides one shared factory, built on first access to Instance as the platform subclass, that
 * maps a property id and target type to an accessor.
 */
using System.Windows;
using System.Windows.Controls;

namespace Infragistics.Reveal
{
	internal abstract class UIElementPropertyAccessorFactory
	{
		private static UIElementPropertyAccessorFactory _instance;

		public abstract UIElementPropertyAccessor GetPropertyAccessor(UIElementPropertyId property, AnimationKeyFrameEffectTargetType targetType);
		public static UIElementPropertyAccessorFactory Instance
		{
			get 
			{
				if (_instance == null)
					_instance = new PlatformUIElementPropertyAccessorFactory();
				return _instance;
			}
		}

		/// <summary>
		/// Protected so that only subclasses can create instances.
		/// </summary>
		protected UIElementPropertyAccessorFactory()
		{
		}
	}
}
