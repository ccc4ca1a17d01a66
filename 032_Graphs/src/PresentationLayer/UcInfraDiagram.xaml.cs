/*
 * Shows a work-order tree in an Infragistics diagram, bound through a view model that serves as
 * MainGrid's data context. Buttons rebuild the tree from a fixed root, clear it, run the
 * last-operation-with-labor analysis from the first node, switch between top-to-bottom and
 * left-to-right tree layouts, fit the view, or save the diagram as an image file the user chooses.
 * Building a sample applies the top-to-bottom layout afterwards.
 */
using Graphs.BusinessLayer.Common;
using Graphs.BusinessLayer.ViewModels;
using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using Microsoft.Win32;
using System.Windows.Media.Imaging;
using Graphs.BusinessLayer.Enums;

namespace Graphs.PresentationLayer
{
    /// <summary>
    /// Interaction logic for UcInfraDiagram.xaml
    /// </summary>
    public partial class UcInfraDiagram : UserControl
    {
        public GoXamDiagramViewModel diagramViewModel;
        
    public UcInfraDiagram()
        {
            InitializeComponent();
            diagramViewModel = new GoXamDiagramViewModel();
            MainGrid.DataContext = diagramViewModel;
        }

        /// <summary>
        /// Uses a 20 horizontal and 40 vertical gap and switches the first connection definition to
        /// the matching style, then fits the diagram into the view. FindResource throws if the
        /// style key is absent.
        /// </summary>
        public void ApplyLayoutTopToBotton()
        {
            Infragistics.Controls.Charts.TreeDiagramLayout layout = new Infragistics.Controls.Charts.TreeDiagramLayout();
            layout.HorizontalBuffer = 20;
            layout.VerticalBuffer = 40;
            layout.NodeFlowDirection = Infragistics.Controls.Charts.TreeDiagramLayoutNodeFlowDirection.TopToBottom;
            this.XamDiagram1.Layout = layout;
            this.XamDiagram1.ConnectionDefinitions[0].ConnectionStyle = (Style)FindResource("ConnectionBottonTop");
            XamDiagram1.ScaleToFit();
        }

        /// <summary>
        /// Mirrors the top-to-bottom layout with the gaps swapped, but does not call ScaleToFit, so
        /// the current zoom is kept.
        /// </summary>
        public void ApplyLayoutLeftToRight()
        {
            Infragistics.Controls.Charts.TreeDiagramLayout layout = new Infragistics.Controls.Charts.TreeDiagramLayout();
            layout.HorizontalBuffer = 40;
            layout.VerticalBuffer = 20;
            layout.NodeFlowDirection = Infragistics.Controls.Charts.TreeDiagramLayoutNodeFlowDirection.LeftToRight;
            this.XamDiagram1.Layout = layout;
            this.XamDiagram1.ConnectionDefinitions[0].ConnectionStyle = (Style)FindResource("ConnectionRightToLeft");
        }


        /// <summary>
        /// Renders the diagram off-screen at a fixed 2100 pixel width, then asks the user where to
        /// store the encoded image.
        /// </summary>
        private void SaveDiagram()
        {
            //https://forums.infragistics.com/forums/p/42235/198386.aspx#198386
            int width = 2100;
            // The image is as tall as the diagram currently appears on screen.
            int height = (int)this.XamDiagram1.ActualHeight;

            this.MainGrid.Width = width;
            this.MainGrid.Height = height;

            // The grid is measured and arranged at the bitmap size so the render covers the whole
            // layout.
            MainGrid.Measure(new System.Windows.Size(width, height));
            MainGrid.Arrange(new System.Windows.Rect(0, 0, width, height));

            //The Diagram have to be exactly the same size than the grid
            XamDiagram1.Measure(new System.Windows.Size(width, height));
            XamDiagram1.Arrange(new System.Windows.Rect(0, 0, width, height));

            // At 96 DPI one pixel equals one device-independent unit, so the 2100 width gives 2100
            // pixels.
            RenderTargetBitmap bmp = new RenderTargetBitmap(width, height, 96, 96,
                System.Windows.Media.PixelFormats.Pbgra32);

            // Rendering is synchronous, so the bitmap already holds the image before the size is
            // reset below.
            bmp.Render(this.MainGrid);

            this.MainGrid.UpdateLayout();
            this.XamDiagram1.UpdateLayout();

            // Encoding and the save dialog are queued on the dispatcher, so they run after this
            // method returns and after the grid size has been restored.
            Dispatcher.BeginInvoke(new Action(() =>
            {
                PngBitmapEncoder png = new PngBitmapEncoder();
                png.Frames.Add(BitmapFrame.Create(bmp));
                SaveFileDialog dlg = new SaveFileDialog();
                dlg.Filter = "Image files (.jpg)|*.jpg";
                if (dlg.ShowDialog() == true)
                {
                    // File.Create replaces any existing file with the chosen name.
                    using (Stream stream = File.Create(dlg.FileName))
                    {
                        png.Save(stream);

                    }
                }
            }));
            // NaN returns the grid to automatic sizing.
            this.MainGrid.Width = Double.NaN;
            this.MainGrid.Height = Double.NaN; ;

        }
        private void BtnAddSample_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            this.diagramViewModel.ClearTree();
            // Resetting the counter restarts key numbering for the new build.
            this.diagramViewModel.TotalNodesAnalyzed = 0;

            BmsTreeModelNodeData node = new BmsTreeModelNodeData();
            node.NodeType = NodeType.Root;
            node.Info.LotId = "1";
            node.Info.SubId = "0";
            node.Info.SpliId = "0";

            string ConnectionStringSysadmSql = "Data Source=" + BMScommon.TorsatraSharedData.SqlServerName + ";Initial Catalog=DEMO700;Persist Security Info=True;User ID=SYSADM;Password=" + BMScommon.TorsatraSharedData.SysadmPassword;
            node.Info.BaseId = "02006";
            this.diagramViewModel.ConnectionStringSysadmSql = ConnectionStringSysadmSql;

            this.diagramViewModel.BuildWoTree(ref node);
            // The layout is applied after the build so it arranges the new nodes and fits them
            // into view.
            ApplyLayoutTopToBotton();

        }

        private void BtnClear_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            this.diagramViewModel.ClearTree();
            // Refreshing after the clear redraws the diagram without the removed nodes.
            XamDiagram1.RefreshLayout();
        }

        private void BtnGetLastOpWithLabor_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // Keeps Nodes[0] from being read on an empty collection.
            if (this.diagramViewModel.Nodes.Count == 0)
            {
                System.Windows.MessageBox.Show("The tree is empty. There is nothing to analyze.");
                return;
            }
            // The first entry of Nodes is taken as the starting node of the analysis.
            this.diagramViewModel.DetermineLastOperationWithLabor(this.diagramViewModel.Nodes[0]);
            System.Windows.MessageBox.Show("Done with the Analysis.");
        }

        private void BtnAlignDown_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            ApplyLayoutTopToBotton();
        }

        private void BtnAlignRight_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            ApplyLayoutLeftToRight();
        }

        private void BtnSaveAsImage_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            SaveDiagram();
        }

        private void BtnScaleToFit_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            XamDiagram1.ScaleToFit();
        }
    }
}
