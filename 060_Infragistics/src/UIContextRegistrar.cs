/*
 * Under the key "ui", creates and registers each UI manager for a context whenever that context id
 * is registered. Later lookups such as UIUtility.Utility(contextId) then find them. Universal
 * context registration does nothing here.
 */
using Infragistics;
namespace Infragistics
{
    public class UIContextRegistrar : IContextRegistrar
	{
		public string RegistrarKey
		{
			get
			{
				return "ui";
			}
		}

		public void ContextIdRegistered(string contextId)
		{
            // ThemeManager, the min-size helper, UIUtility and ProgressHelper use the plain
            // registration; the others use the variant with callbacks.
            CPContextManager.RegisterManagerForContext(contextId, "ThemeManager", new ThemeManager(contextId));

            CPContextManager.RegisterManagerForContextWithCallbacks(contextId, "CPPopupManager", new CPPopupManager(contextId));
            CPContextManager.RegisterManagerForContextWithCallbacks(contextId, "CPDroppableViewManager", new CPDroppableViewManager(contextId));
			CPContextManager.RegisterManagerForContextWithCallbacks(contextId, "SystemThemeManager", new SystemThemeManager(contextId));
            CPContextManager.RegisterManagerForContextWithCallbacks(contextId, "CPKeyboardEventManager", new CPKeyboardEventManager(contextId));
			CPContextManager.RegisterManagerForContext(contextId, "RichTextDocumentMinSizeHelper", new RichTextDocumentMinSizeHelper(contextId));
			// This key is the one UIUtility.Utility resolves, so both must match.
			CPContextManager.RegisterManagerForContext(contextId, UIUtility.ContextManagerKey, new UIUtility(contextId));
			CPContextManager.RegisterManagerForContext(contextId, "ProgressHelper", new ProgressHelper(contextId));
			CPContextManager.RegisterManagerForContextWithCallbacks(contextId, "CPWindowClosingManager", new CPWindowClosingManager(contextId));
		}

		public void UniversalContextIdRegistered(string contextId)
		{
        }
    }
}
