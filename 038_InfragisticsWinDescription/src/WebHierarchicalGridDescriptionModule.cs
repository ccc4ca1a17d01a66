/*
 * Registers everything that a hierarchical grid description depends on by calling the Register
 * method of each related module or metadata class with one shared context. The list covers
 * columns, the toolbar and its parts, action strips and their actions, row islands, the
 * hierarchical grid metadata itself, template containers and child content.
 */
using System.ComponentModel;
using Infragistics.Win;
using Infragistics.Shared;
using Infragistics.Win.METrailReporting;


namespace Infragistics.Win.Description
{
    using Infragistics.Portable.Runtime;

    [DontObfuscate]
    public class WebHierarchicalGridDescriptionModule
    {
        public static void Register(TypeDescriptionContext context)
        {
            WebColumnDescriptionModule.Register(context);
            WebGridToolbarDescriptionModule.Register(context);
            WebGridToolbarActionsDescriptionModule.Register(context);
            WebGridToolbarTitleDescriptionModule.Register(context);
            WebGridToolbarAdvancedFilteringDescriptionModule.Register(context);
            WebGridToolbarExporterDescriptionModule.Register(context);
            WebGridToolbarHidingDescriptionModule.Register(context);
            WebGridToolbarPinningDescriptionModule.Register(context);
            WebActionStripDescriptionModule.Register(context);
            WebGridActionsBaseDirectiveDescriptionModule.Register(context);
            WebGridEditingActionsDescriptionModule.Register(context);
            WebGridPinningActionsDescriptionModule.Register(context);
            WebRowIslandDescriptionModule.Register(context);
            // This is the only direct metadata registration in the list; the other calls go
            // through modules.
            WebHierarchicalGridDescriptionMetadata.Register(context);
            TemplateContainerDescriptionModule.Register(context);
            ChildContentDescriptionModule.Register(context);
        }
    }
}
