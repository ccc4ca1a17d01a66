/*
 * Code-behind for the flowchart view. It registers the diagram library license before the XAML is
 * loaded, then subscribes to viewport changes so the diagram content is centred once after it
 * loads. It also overrides the system menu drop alignment.
 */
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using Syncfusion.Licensing;
using CydaLin.PresentationLayer.ViewModels;
using Syncfusion.UI.Xaml.Diagram;
using Syncfusion.UI.Xaml.Diagram.Theming;
using Syncfusion.UI.Xaml.Diagram.Stencil;

namespace CydaLin.PresentationLayer.Views
{
    /// <summary>
    /// Interaction logic for UcFlowChartBuilder.xaml
    /// </summary>
    public partial class UcFlowChartBuilder : UserControl
    {
        bool first = true;
        public UcFlowChartBuilder()
        {
            SyncfusionLicenseProvider.RegisterLicense("YOUR_SYNCFUSION_LICENSE_KEY");
            InitializeComponent();
            (this.diagramcontrol.Info as IGraphInfo).ViewPortChangedEvent += new ViewPortChangedEventHandler(FlowDiagram_ViewPortChangedEvent);
            if (SystemParameters.MenuDropAlignment)
            {
                // When the system setting asks menus to drop toward the left, the private static
                // field behind SystemParameters is set to false for the whole process.
                typeof(SystemParameters).GetField("_menuDropAlignment", BindingFlags.Static | BindingFlags.NonPublic).SetValue(null, false);
            }

        }

        void FlowDiagram_ViewPortChangedEvent(object sender, ChangeEventArgs<object, ScrollChanged> args)
        {
            // The first flag means centring happens only once, and only after the diagram has
            // loaded.
            if ((diagramcontrol.Info != null) && (((DiagramEventArgs)args).Item as SfDiagram).IsLoaded && first)
            {
                // Events that leave the content bounds unchanged do not use up the one-time
                // centring.
                if (args.NewValue.ContentBounds != args.OldValue.ContentBounds)
                {
                    (diagramcontrol.Info as IGraphInfo).BringIntoCenter(args.NewValue.ContentBounds);
                    first = false;
                }
            }
        }
    }
}
