using System;
using System.Collections.Concurrent;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using BMScommon;
using Infragistics.Win.UltraWinEditors;
using Infragistics.Win.UltraWinGrid;
using Xunit;

// Windows Forms under Mono draws from one thread at a time; the scan already creates forms on a
// pool thread.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SynoNo.Tests
{
    /// <summary>
    /// The program's folders, set up once per process as a host program does; the scan logs to
    /// them.
    /// </summary>
    public class AppFolderFixture
    {
        public AppFolderFixture() =>
            TorsatraSharedData.InitializeFoldersAndConfigDb("SynoNoTests", Path.Combine(Path.GetTempPath(), "SynoNoTests_" + Guid.NewGuid().ToString("N")));
    }

    public class JobsTests : IClassFixture<AppFolderFixture>
    {
        private static T Field<T>(object form, string name) =>
            (T)form.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(form);

        private static void Click(object form, string handler) =>
            form.GetType().GetMethod(handler, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(form, new object[] { null, EventArgs.Empty });

        /// <summary>
        /// Clicks the button, and returns the form of type T that it opens as a dialog, after
        /// closing it (running whileOpen first).
        /// </summary>
        private static T DialogOpenedBy<T>(object form, string handler, Action whileOpen = null) where T : Form
        {
            T opened = null;
            using (var timer = new System.Windows.Forms.Timer { Interval = 100 })
            {
                timer.Tick += (s, e) =>
                {
                    opened = Application.OpenForms.OfType<T>().FirstOrDefault(f => f != form);
                    if (opened != null) whileOpen?.Invoke();
                    opened?.Close();
                };
                timer.Start();
                Click(form, handler);
            }
            return opened;
        }

        /// <summary>
        /// Runs what the scan hands back to the UI thread (progress, binding) on the test's
        /// thread, as the program's message loop does.
        /// </summary>
        private class LoopContext : SynchronizationContext
        {
            public readonly ConcurrentQueue<Action> Posts = new ConcurrentQueue<Action>();
            public override void Post(SendOrPostCallback d, object state) => Posts.Enqueue(() => d(state));
        }

        [Fact]
        public void Refresh_ListsEachFormWithTheGridsOnIt()
        {
            var context = SynchronizationContext.Current;
            var loop = new LoopContext();
            SynchronizationContext.SetSynchronizationContext(loop);
            try
            {
                using (var form = new FControls())
                {
                    form.Show();
                    var grid = Field<UltraGrid>(form, "DGV_COMPONENTS");

                    Click(form, "BtnRefresh_Click");
                    var watch = Stopwatch.StartNew();
                    // An assembly whose types can't load (WPF under Mono) is reported in a message
                    // box on the scan's thread; the scan goes on once it is answered.
                    while (grid.DataSource == null && watch.Elapsed.TotalSeconds < 60)
                    {
                        Application.DoEvents();
                        var forms = new Form[0];
                        try { forms = Application.OpenForms.Cast<Form>().ToArray(); } catch (InvalidOperationException) { }
                        foreach (var box in forms.Where(f => f.GetType().Name == "MessageBoxForm" && f.DialogResult == DialogResult.None))
                            box.DialogResult = DialogResult.OK;
                        while (loop.Posts.TryDequeue(out var post))
                            post();
                    }

                    var rows = ((TorsatraControlCollection)grid.DataSource).TorsatraControls;
                    var details = rows.Single(r => r.FormName == "FDeploymentDetails" && r.DgvId == null);
                    Assert.StartsWith("SynoNo - ", details.AssemblyName);
                    var detailsGrid = rows.Single(r => r.FormId == details.FormId && r.DgvId != null);
                    Assert.Equal("DGV_DeploymentDetails", detailsGrid.GridName);
                    Assert.Equal(100, Field<ProgressBar>(form, "progressBar1").Value);
                }
            }
            finally
            {
                SynchronizationContext.SetSynchronizationContext(context);
            }
        }

        [Fact]
        public void AutoScaleChoice_AppliesToTheFormAtOnce()
        {
            using (var form = new FControls())
            {
                Field<UltraComboEditor>(form, "comboAutoScale").Value = AutoScaleMode.Dpi;

                Assert.Equal(AutoScaleMode.Dpi, form.AutoScaleMode);
                Assert.Equal("Dpi", Field<Label>(form, "LblAutoScale").Text);
            }
        }

        [Fact]
        public void ExcelButton_ExportsTheListToTheChosenFile()
        {
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xlsx");
            using (var form = new FControls())
            using (var timer = new System.Windows.Forms.Timer { Interval = 100 })
            {
                var list = new TorsatraControlCollection();
                list.TorsatraControls.Add(new TorsatraControl { FormId = 1, AssemblyName = "Jobs - 1.0", FormName = "FJobsTest" });
                Field<UltraGrid>(form, "DGV_COMPONENTS").DataSource = list;
                // Names the file in the save dialog, then answers No to opening it.
                timer.Tick += (s, e) =>
                {
                    foreach (var dialog in Application.OpenForms.Cast<Form>().ToList())
                        if (dialog.Text == "Save As")
                        {
                            dialog.Controls.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.Text != "Excel Files").Text = file;
                            dialog.Controls.OfType<Button>().Single(b => b.Text == "Save").PerformClick();
                        }
                        else if (dialog.GetType().Name == "MessageBoxForm")
                            dialog.DialogResult = DialogResult.No;
                };
                timer.Start();

                Click(form, "BtnExcel_Click");
            }

            using (var book = new ClosedXML.Excel.XLWorkbook(file))
            {
                var sheet = book.Worksheet(1);
                Assert.Equal("FormName", sheet.Cell(1, 3).GetString());
                Assert.Equal(2, sheet.LastRowUsed().RowNumber());
                Assert.Equal("FJobsTest", sheet.Cell(2, 3).GetString());
            }
            File.Delete(file);
        }

        [Fact]
        public void DeploymentDetailsButton_ShowsTheDetailsThenClosesTheScan()
        {
            var form = new FControls();
            form.Show();
            var scanOpenMeanwhile = false;

            var details = DialogOpenedBy<FDeploymentDetails>(form, "btnDeploymentDetails_Click", () => scanOpenMeanwhile = !form.IsDisposed);

            // Under Mono a dialog shown after the main window has closed never opens.
            Assert.True(scanOpenMeanwhile);
            Assert.True(form.IsDisposed);
            var rows = ((BindingSource)Field<UltraGrid>(details, "DGV_DeploymentDetails").DataSource).Cast<TorsatraAppDeploymentDetail>();
            Assert.Contains(rows, r => r.SettingId == "CompanyName");
        }

        [Fact]
        public void FormsAndControlsButton_OpensTheScan()
        {
            using (var form = new FDeploymentDetails())
                Assert.NotNull(DialogOpenedBy<FControls>(form, "btnFormsAndControls_Click"));
        }
    }
}
