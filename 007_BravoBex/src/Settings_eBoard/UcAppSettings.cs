using System.Windows;
using System.Windows.Controls;
using Infragistics.Controls.Editors;

namespace BravoBex.Settings_eBoard
{
    /// <summary>
    /// Settings editor of the financial board app, hosted by its settings form: the SYSADM and
    /// data-warehouse passwords, and a property grid showing either the main settings or the
    /// FinBoard settings.
    /// </summary>
    public class UcAppSettings : UserControl
    {
        /// <summary>
        /// Must be assigned before ShowInitialSettings runs.
        /// </summary>
        public AppSettingsCollections ViewModel;

        private readonly PasswordBox SysadmPasswordBox = new PasswordBox { ToolTip = "SYSADM password" };
        private readonly PasswordBox SysadmPasswordDwBox = new PasswordBox { ToolTip = "SYSADM password (Data-warehouse)" };
        private readonly RadioButton RbMainApp = new RadioButton { Content = "Main app", IsChecked = true };
        private readonly RadioButton RbFinBoard = new RadioButton { Content = "FinBoard" };
        private readonly XamPropertyGrid XamPropertyGrid1 = new XamPropertyGrid();

        public UcAppSettings()
        {
            var top = new StackPanel { Orientation = Orientation.Horizontal };
            foreach (UIElement element in new UIElement[] { SysadmPasswordBox, SysadmPasswordDwBox, RbMainApp, RbFinBoard })
                top.Children.Add(element);
            var panel = new DockPanel();
            DockPanel.SetDock(top, Dock.Top);
            panel.Children.Add(top);
            panel.Children.Add(XamPropertyGrid1);
            Content = panel;

            // PasswordBox.Password cannot be bound, so the passwords are copied back on LostFocus.
            SysadmPasswordBox.LostFocus += (s, e) => ViewModel.MainAppSettingsNotInGrid.SysadmPassword = SysadmPasswordBox.Password;
            SysadmPasswordDwBox.LostFocus += (s, e) => ViewModel.MainAppSettingsNotInGrid.SysadmPasswordDW = SysadmPasswordDwBox.Password;
            RbMainApp.Checked += (s, e) => { if (ViewModel != null) XamPropertyGrid1.SelectedObject = ViewModel.MainAppSettings; };
            RbFinBoard.Checked += (s, e) => XamPropertyGrid1.SelectedObject = ViewModel.FinBoardSettings;
        }

        public void ShowInitialSettings()
        {
            XamPropertyGrid1.SelectedObject = ViewModel.MainAppSettings;
            SysadmPasswordBox.Password = ViewModel.MainAppSettingsNotInGrid.SysadmPassword;
            SysadmPasswordDwBox.Password = ViewModel.MainAppSettingsNotInGrid.SysadmPasswordDW;
        }
    }
}
