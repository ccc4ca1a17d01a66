/*
 * Hosts a Syncfusion swimlane diagram for the FIFO view and binds it to a FifoSwinLaneViewModel.
 * The constructor shares the view model's nodes, connectors, swimlanes, rulers and layout manager
 * with the diagram. BuildDiagram then fills them through a GenericDiagramBuilder. The remaining
 * methods move and zoom the view through the diagram's IGraphInfo commands.
 */
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using CydaLin.LogicOnly.DiagramBuilders;
using CydaLin.LogicOnly.Enums;
using CydaLin.PresentationLayer.ViewModels;
using Syncfusion.Licensing;
using Syncfusion.UI.Xaml.Diagram;

namespace CydaLin.PresentationLayer
{
	/// <summary>
	/// Interaction logic for UcSyncFifo.xaml
	/// </summary>
	public partial class UcSyncFifo : UserControl
	{
		public FifoSwinLaneViewModel vm;

		public UcSyncFifo()
		{
			// Registration comes before InitializeComponent, which creates the diagram declared in
			// the XAML.
			SyncfusionLicenseProvider.RegisterLicense(
				"YOUR_SYNCFUSION_LICENSE_KEY"
			);

			InitializeComponent();


			// The view model is created after InitializeComponent because MySfDiagram exists only
			// from that point on.
			vm = new FifoSwinLaneViewModel();

			DataContext = vm;
			MySfDiagram.Theme = vm.Theme;

			MySfDiagram.Nodes = vm.Nodes;
			MySfDiagram.Connectors = vm.Connectors;
			MySfDiagram.Swimlanes = vm.Swimlanes;

			// Enable horizontal ruler
			MySfDiagram.HorizontalRuler = vm.HorizontalRuler;
			// Enable vertical ruler
			MySfDiagram.VerticalRuler = vm.VerticalRuler;

			MySfDiagram.SnapSettings.SnapToObject = SnapToObject.All;
			MySfDiagram.DefaultConnectorType = vm.DefaultConnectorType;
			MySfDiagram.LayoutManager = vm.LayoutManager;

			// Clearing every selector constraint on the diagram's selection object limits what the
			// user can do with selected items.
			var selector = (MySfDiagram.SelectedItems as SelectorViewModel);
			selector.SelectorConstraints = SelectorConstraints.None;
		}


		public void BuildDiagram()
		{

			// The builder runs Step_0 on vm.RootNode with children populated, and only afterwards
			// does the view model turn that root into diagram items. TotalNodes is then read from
			// the builder's LastNodeIdAdded.
			var builder = new GenericDiagramBuilder()
			{
				ConnectionStringSysadmSql = vm.ConnectionStringSysadmSql,
				DiagramType = TorsatraDiagramType.FiFoTree
			};

			builder.Step_0_InitializeDiagramBuilder(
				vm.RootNode,
				useGraphModel: false,
				populateChildren: true
			);


			vm.PopulateDiagramFromTorsatraGenericNode(vm.RootNode);

			vm.TotalNodes = builder.LastNodeIdAdded;
		}



		/// <summary>
		/// Brings the node drawn for the given key (the transaction id in the FIFO diagram) to the
		/// middle of the view; a key with no node leaves the view as it is.
		/// </summary>
		public void CenterSelectedNode(string id)
		{
			// The static Equals compares the object-typed ID with the string and tolerates a null
			// ID. A node at OffsetX 200 with UnitWidth 100 yields a rectangle from X 150 to 250.
			var node = (vm.Nodes as NodeCollection)?.FirstOrDefault(n => Equals(n.ID, id));
			if (node == null) return;

			// OffsetX and OffsetY are the node's centre.
			(MySfDiagram.Info as IGraphInfo).BringIntoCenter(new Rect(node.OffsetX - node.UnitWidth / 2, node.OffsetY - node.UnitHeight / 2, node.UnitWidth, node.UnitHeight));
		}

		/// <summary>
		/// Scales and scrolls the diagram so that all of its content fits in the view.
		/// </summary>
		private void BtnFitAll_Click(object sender, RoutedEventArgs e)
		{
			(MySfDiagram.Info as IGraphInfo).Commands.FitToPage.Execute(null);
		}
		/// <summary>
		/// Zooms in by a factor of 0.2 per click, and BtnZoomOut_Click zooms out by the same step.
		/// </summary>
		private void BtnZoomIn_Click(object sender, RoutedEventArgs e)
		{
			var zoomParameter = new ZoomPositionParameter
			{
				ZoomCommand = ZoomCommand.ZoomIn,
				ZoomFactor = 0.2
			};

			(MySfDiagram.Info as IGraphInfo).Commands.Zoom.Execute(zoomParameter);
		}
		private void BtnZoomOut_Click(object sender, RoutedEventArgs e)
		{
			var zoomParameter = new ZoomPositionParameter
			{
				ZoomCommand = ZoomCommand.ZoomOut,
				ZoomFactor = 0.2
			};
			(MySfDiagram.Info as IGraphInfo).Commands.Zoom.Execute(zoomParameter);
		}


	}
}
