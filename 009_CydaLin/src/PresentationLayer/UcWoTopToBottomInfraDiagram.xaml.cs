/*
 * Rebuilds or clears a tree diagram held in MyWoViewModel. Building empties the root node's
 * children and resets the node count, fills the root through a GenericDiagramBuilder set from two
 * checkboxes, records the builder's last node id as the total, then refreshes XamDiagram1's
 * layout. Clearing resets the same state but does not refresh the layout.
 */
using CydaLin.LogicOnly.Common;
using CydaLin.LogicOnly.DiagramBuilders;
using CydaLin.LogicOnly.Enums;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace CydaLin.PresentationLayer
{
    /// <summary>
    /// Interaction logic for UcWoTopToBottomInfraDiagram.xaml
    /// </summary>
    public partial class UcWoTopToBottomInfraDiagram : UserControl
    {
        public UcWoTopToBottomInfraDiagram()
        {
            InitializeComponent();
        }
        private void BtnBuildDiagram_Click(object sender, RoutedEventArgs e)
        {
            MyWoViewModel.TotalNodes = 0;
            MyWoViewModel.RootNode.Children.Clear();

            this.BuildDiagram(MyWoViewModel.RootNode);
            XamDiagram1.RefreshLayout();
        }
        private void BuildDiagram(TorsatraGenericNode bmsGenericNode)
        {
            GenericDiagramBuilder diag = new GenericDiagramBuilder();
            diag.DiagramType = TorsatraDiagramType.WOTreeWithTransactions;

            // An indeterminate (null) checkbox state counts as checked, so operations and
            // requirements are shown unless explicitly unchecked.
            if (ChkShowOperations.IsChecked.GetValueOrDefault(true))
                diag.ShowOperations = true;
            else
                diag.ShowOperations = false;
            if (ChkShowRequerements.IsChecked.GetValueOrDefault(true))
                diag.ShowRequirements = true;
            else
                diag.ShowRequirements = false;

            diag.Step_0_InitializeDiagramBuilder(bmsGenericNode, true, true, null);
            // The last id the builder assigned is reported as the total node count.
            MyWoViewModel.TotalNodes = diag.LastNodeIdAdded;
        }

        private void BtnClearDiagram_Click(object sender, RoutedEventArgs e)
        {
            MyWoViewModel.RootNode.Children.Clear();
            MyWoViewModel.TotalNodes = 0;
        }
    }
}
