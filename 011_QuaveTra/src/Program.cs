using BMScommon;
using TorroRo;
using System;
using System.Reflection;
using System.Windows.Forms;
namespace QuaveTra {
    static class Program {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [STAThread]
        static void Main() {
            AddOnsManager oAddOnsManager = new AddOnsManager();

            //If Main, the entry point - is executed by an external library, load required values from Bms's TorsatraSharedData
            if (Assembly.GetExecutingAssembly().EntryPoint == null) {
                TorsatraSharedData.SqlServerName = "sqlhost.example";
                TorsatraSharedData.CurrentUser = "SYSADM";
                TorsatraSharedData.SysadmPassword = "<SYSADM_PASSWORD>";
                TorsatraSharedData.SqlDatabasesArray = new string[] { "DEMO908SP2", "BMS", "OBDAVAN", "OBDAVIA" };
                TorsatraSharedData.InitializeFoldersAndConfigDb("BMSStdModAI", @"D:\Ficticious V drive\DotNetApps\Z-VisualAI", null);
                // The resolver is hooked only in the hosted case, so assemblies the host cannot
                // find are resolved by the add-ons manager.
                AppDomain.CurrentDomain.AssemblyResolve += new ResolveEventHandler(oAddOnsManager.ResolveMissingAssembly);
            }

            // Both calls must come before the first window is created;
            // SetCompatibleTextRenderingDefault throws once a window exists.
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
        }
    }
}
