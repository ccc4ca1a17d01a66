/*
 * Lists every form type found in the loaded non-framework assemblies, plus the UltraGrids each
 * form holds, in one grid that can be exported to Excel. Refresh scans the assemblies on a worker
 * task. Each form is built through its parameterless constructor, and one row per form and one per
 * grid go into a collection, with progress shown on the bar and label. When the scan ends, the
 * collection is bound and formatted. A combo also switches this form's own AutoScaleMode at run
 * time.
 */
namespace SynoNo
{
    using System;
    using System.Linq;
    using System.Reflection;
    using System.Threading.Tasks;
    using System.Windows.Forms;

    using BMScommon;
    using BMScommon.Models.AppsControl;
    using TorroRo;

    using Infragistics.Win.UltraWinGrid;

    public partial class FControls : Form
    {
        /// <summary>
        /// These counters are never reset, so a second Refresh keeps numbering from where the first
        /// stopped.
        /// </summary>
        private int _myDgvCounter;
        private int _myFormsCounter;

        public FControls()
        {
            this.InitializeComponent();
            // Must follow InitializeComponent so the designer's string items are replaced by enum
            // values, which the ValueChanged cast needs.
            PopulateAutoScaleOptions();
        }

        private async Task GetListOfFormsAndControlsAsync(IProgress<ProgressReport> progress)
        {
            TorsatraControlCollection myTorsatraCollection = new TorsatraControlCollection();

            try
            {
                // Drops assemblies whose full name starts with System, Microsoft, Windows or
                // Infragistics, and sorts the rest for a stable progress order.
                var assemblies = AppDomain.CurrentDomain
                    .GetAssemblies()
                    .Where(a => !a.FullName.StartsWith("System") && !a.FullName.StartsWith("Microsoft") && !a.FullName.StartsWith("Windows") && !a.FullName.StartsWith("Infragistics"))
                    .OrderBy(o => o.FullName)
                    .ToList();

                int totalAssemblies = assemblies.Count;
                int processedAssemblies = 0;

                await Task.Run(() =>
                {
                    foreach (var a in assemblies)
                    {
                        try
                        {
                            processedAssemblies++;
                            // Integer division, e.g. with 3 assemblies the reports read 33, 66 and
                            // 100. With no assemblies the loop never runs, so dividing by zero is
                            // never reached.
                            int percentage = (processedAssemblies * 100) / totalAssemblies;

                            // Progress was created on the UI thread, so its callback runs there
                            // even though Report is called from this worker task.
                            progress.Report(new ProgressReport
                            {
                                Message = $"Processing {a.FullName} - {processedAssemblies} of {totalAssemblies} assemblies.",
                                Percentage = percentage
                            });

                            TorsatraSharedData.LOG_TO_FILE($"Assembly ({processedAssemblies} / {totalAssemblies}) - {a.FullName}");

                            var theAssembly = a.GetName();
                            // Any Form subtype except the five listed names is a candidate. If
                            // GetTypes throws, the catch below reports this assembly and the loop
                            // moves on.
                            var allClasses = a.GetTypes()
                                .Where(t => typeof(Form).IsAssignableFrom(t)
                                            && t.Name != "FWebBrowser"
                                            && t.Name != "FCellFormat"
                                            && t.Name != "F_06_ACH"
                                            && t.Name != "F_11_WireTransfers"
                                            && t.Name != "FSettings2")
                                .OrderBy(g => g.FullName);

                            // Deferred, so each form is built only when the foreach reaches it.
                            // Types whose construction throws, such as those without a
                            // parameterless constructor, are logged and dropped.
                            var validForms = allClasses
                                .Select(t =>
                                {
                                    try
                                    {
                                        return (Form)Activator.CreateInstance(t);
                                    }
                                    catch (Exception ex)
                                    {
                                        TorsatraSharedData.LOG_TO_FILE($"******* Error creating instance of form {t.Name}: " + ex.Message);
                                        return null;
                                    }
                                })
                                .Where(f => f != null);

                            foreach (var form in validForms)
                            {
                                TorsatraSharedData.LOG_TO_FILE($"---- Form: {form.Name}");

                                progress.Report(new ProgressReport
                                {
                                    Message = $"Processing {a.FullName} - {processedAssemblies} of {totalAssemblies}. Form: {form.Name}",
                                    Percentage = percentage
                                });

                                // The grid rows for this form reuse the same FormId, which links
                                // them to their form row.
                                _myFormsCounter++;
                                var myTorsatraControl = new TorsatraControl
                                {
                                    FormId = _myFormsCounter,
                                    AssemblyName = $"{a.GetName().Name} - {a.GetName().Version}",
                                    FormName = form.Name,
                                    FormAutoScaleMode = form.AutoScaleMode.ToString()
                                };
                                myTorsatraCollection.TorsatraControls.Add(myTorsatraControl);

                                var grids = form.Controls.OfType<UltraGrid>().ToList();
                                foreach (var grid in grids)
                                {
                                    AddDgvToCollection(grid, _myFormsCounter, a, form, myTorsatraCollection);
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            MessageBox.Show($"Error in assembly: \n {a.FullName}\n\n{ex.Message}");
                        }
                    }
                });

                // Runs after the await, back on the UI context, once every assembly has been
                // processed.
                this.DGV_COMPONENTS.DataSource = myTorsatraCollection;
                InfraWinHelper.Format_DGV_and_Summaries_Common(this.DGV_COMPONENTS, true);
                InfraWinHelper.AutoSize_DGV_Common(this.DGV_COMPONENTS, true);
            }
            catch (Exception ex)
            {
                MessageBox.Show($"Error while initiating front page\n\n{ex.Message}");
            }
        }

        /// <summary>
        /// A grid yields one row carrying the owning form's ID. Any other control is searched
        /// recursively through its children, but a grid's own children are not searched.
        /// </summary>
        private void AddDgvToCollection(Control myControl, int formCounter, Assembly myAssembly, Form myForm, TorsatraControlCollection bcc)
        {
            if (myControl is UltraGrid myGrid)
            {
                TorsatraSharedData.LOG_TO_FILE($"  --> Grid: {myForm.Name}");

                // Numbered across all forms, e.g. two grids on form 1 and one on form 2 get DgvId
                // 1, 2 and 3.
                _myDgvCounter++;
                var myControlDgv = new TorsatraControl
                {
                    FormId = formCounter,
                    AssemblyName = $"{myAssembly.GetName().Name} - {myAssembly.GetName().Version}",
                    FormName = myForm.Name,
                    DgvId = _myDgvCounter,
                    GridName = myGrid.Name,
                    GridCaption = myGrid.Text
                };

                bcc.TorsatraControls.Add(myControlDgv);
            }
            else if (myControl.HasChildren)
            {
                foreach (Control child in myControl.Controls)
                {
                    AddDgvToCollection(child, formCounter, myAssembly, myForm, bcc);
                }
            }
        }

        private async void BtnRefresh_Click(object sender, System.EventArgs e)
        {
            var progress = new Progress<ProgressReport>(report =>
            {
                // Update UI elements with the progress information
                progressBar1.Value = report.Percentage;
                lblStatus.Text = report.Message;
            });

            // Call the method to get the list
            await GetListOfFormsAndControlsAsync(progress);
        }

        private void BtnExcel_Click(object sender, System.EventArgs e)
        {
            InfraWinHelper.ExcelExporterCommon(DGV_COMPONENTS);
        }

        private void btnDeploymentDetails_Click(object sender, System.EventArgs e)
        {
            // ShowDialog blocks until the details form closes. Closing this main form then ends
            // Application.Run, quitting the app.
            var myForm = new FDeploymentDetails();
            myForm.ShowDialog();
            Close();
        }

        private void comboAutoScale_ValueChanged(object sender, System.EventArgs e)
        {
            // Value holds a boxed AutoScaleMode added by PopulateAutoScaleOptions, so the cast
            // unboxes it. PerformAutoScale then applies the new mode at once.
            this.AutoScaleMode = (AutoScaleMode)comboAutoScale.Value;
            this.PerformAutoScale();
            LblAutoScale.Text = this.AutoScaleMode.ToString();
        }

        /// <summary>
        /// Adds every AutoScaleMode member (None, Font, Dpi, Inherit) as the enum values
        /// themselves, not as text.
        /// </summary>
        private void PopulateAutoScaleOptions()
        {
            // Get all values of the AutoScaleMode enum
            var enumValues = Enum.GetValues(typeof(AutoScaleMode));

            // Clear existing items
            comboAutoScale.Items.Clear();

            // Manually add items from the enum to the ComboBox
            foreach (var value in enumValues)
            {
                comboAutoScale.Items.Add(value);
            }
        }
    }
}
