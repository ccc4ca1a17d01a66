using System.IO;
using System.Windows;
using CydaLin.LogicOnly.Common;
using Infragistics.Controls.Editors;

namespace CydaLin.PresentationLayer
{
    /// <summary>
    /// The Customize dialog of UcGoXamWo3: the node colours in a property grid, saved to the node
    /// styles file when the dialog closes.
    /// </summary>
    public class UcCustomizer : Window
    {
        public UcCustomizer(TorsatraNodeStyles torsatraNodeStyles, string completePathToNodeStylesFile)
        {
            Title = "Customize";
            Width = 450;
            Height = 650;
            Content = new XamPropertyGrid { SelectedObject = torsatraNodeStyles };
            Closed += (sender, e) =>
            {
                Directory.CreateDirectory(Path.GetDirectoryName(completePathToNodeStylesFile) ?? string.Empty);
                torsatraNodeStyles.SaveToFile(completePathToNodeStylesFile);
            };
        }
    }
}
