using System.Windows.Controls;
using Infragistics.Controls.Editors;

namespace BravoBex.XamControls
{
    /// <summary>
    /// The SQL text editor that the apps' query forms host; they read and write the text through
    /// xamSyntaxEditor1's document.
    /// </summary>
    public class UC_SqlEditor : UserControl
    {
        public readonly XamSyntaxEditor xamSyntaxEditor1 = new XamSyntaxEditor();

        public UC_SqlEditor()
        {
            Content = xamSyntaxEditor1;
        }
    }
}
