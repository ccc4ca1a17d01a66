/*
 * A settings cell styled as an action: at construction its text is set to wrap, to be centred and
 * to use the theme's accent text color.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
    public class RPEditorSettingsActionCell : RPEditorSettingsBaseCell
    {
        public RPEditorSettingsActionCell(string contextId, string identifier) : base(contextId, identifier)
        {
            this.SetTextWrapping(true);
            TextLabel.SetTextAlignment(System.Windows.TextAlignment.Center);
            TextLabel.SetTextColor(base.CurrentTheme.AccentColorTextOnly.Native);
        }
    }
}
