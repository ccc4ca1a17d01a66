/*
 * Enables visual styles and runs FControls as the main form. The app exits when that form closes.
 */
using System;
using System.Diagnostics.Eventing.Reader;
using System.Runtime;
using System.Windows.Forms;

using BMScommon;
using BMScommon.Models.AppsControl;

using SynoNo;

using Infragistics.Win;
using Infragistics.Win.UltraWinGrid;
using BMScommon.Services;

internal static class Program
{
    /// <summary>
    /// The main entry point for the application.
    /// </summary>
    [STAThread]
    static void Main()
    {
        Application.EnableVisualStyles();
        Application.SetCompatibleTextRenderingDefault(false); 
        Application.Run(new FControls());
    }
}
