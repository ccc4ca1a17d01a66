/*
 * Provides a WPF control, hosted in a WinForms form through an ElementHost, where the user picks a
 * root work order or engineering master, a database and a diagram type, then builds a node diagram
 * and a matching tree grid. UserControl_Loaded resolves the per-user and shared config paths and
 * loads the saved grid layout, the node styles and the logic extender query lists. When the host
 * form closes, the last inputs and the grid layout are saved. A build runs ClearModel, then
 * BuildDiagram, which configures a new GenericDiagramBuilder from the UI and publishes its graph
 * to MainViewModel, then RepositionFifoLayers, which places nodes by transaction date. Most input
 * change handlers call ClearModel, so a shown diagram does not outlive the inputs it came from.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms.Integration;
using System.Windows.Interop;
using CydaLin.LogicOnly.Common;
using System.Xml.Serialization;
using System.Collections.Generic;
using BMScommon;
using CydaLin.LogicOnly.DiagramBuilders;
using System.IO;
using BMScommon.JsonHelper;
using CydaLin.LogicOnly.Enums;
using CydaLin.LogicOnly.LogicExtender;
using CydaLin.PresentationLayer.ViewModels;
using BravoBex.XamControls;
using Infragistics.Windows.DataPresenter.Events;
using Northwoods.GoXam;
using Northwoods.GoXam.Model;
using Form = System.Windows.Forms.Form;


using CydaLin.Properties;
using Infragistics.Windows.DataPresenter;

namespace CydaLin.PresentationLayer
{
    public partial class UcGoXamWo3 : UserControl
    {
        /// <summary>
        /// All path fields stay null until UserControl_Loaded fills them, so the file-based
        /// handlers depend on Loaded having run first.
        /// </summary>
        private string _completePathToTreeLayout;
        private string _completePathToNodeStylesFile;
        private string _completePathToLogicExtenderQueriesFile;
        private string _completePathToLogicExtenderQueriesFileEncrypted;
        private string _completePathToLogicExtenderQueriesFileJson;
        private string _completePathToLogicExtenderQueriesFileEncryptedJson;
        /// <summary>
        /// Only the layout reset button sets this. It makes ParentWinForm_FormClosing skip writing
        /// the grid layout, so the file that was just deleted is not written again on close.
        /// </summary>
        private bool _skipSavingLayout;

        /// <summary>
        /// BuildDiagram replaces this with a fresh builder on every call. The customizer button
        /// reuses whichever instance built the last diagram to recolor it.
        /// </summary>
        private GenericDiagramBuilder? _myGenericDiagramBuilder;

        public UcGoXamWo3()
        {
            try
            {
                InitializeComponent();

                // Restores the root node inputs remembered in the user settings from the last
                // session. ParentWinForm_FormClosing writes the same three values back.
                MainViewModel = new WoViewModel()
                {
                    RootNode =
                    {
                        WORKORDER_BASE_ID = Settings.Default.LastBaseId,
                        WORKORDER_LOT_ID = Settings.Default.LastLotId,
                        PART_ID = Settings.Default.LastPartId
                    }
                };

                // A true LastWoOrEng checks the engineering master radio button; false checks the
                // work order button.
                if (Settings.Default.LastWoOrEng)
                {
                    RadioButtonEngMaster!.IsChecked = true;
                }
                else
                {
                    RadioButtonWO!.IsChecked = true;
                }


                _myGenericDiagramBuilder = new GenericDiagramBuilder();

                // The data context is set last, after the view model has its restored root node.
                this.DataContext = MainViewModel;

            }
            catch (Exception ex)
            {
                // Errors are shown in a message box and not rethrown, so construction of the
                // control still completes.
                MessageBox.Show("Error in UcGoXamWo3\r\n" + ex.Message, "TORSATRA365", MessageBoxButton.OK, MessageBoxImage.Asterisk);
            }
        }




        /// <summary>
        /// Runs once the control is in the visual tree. It must come before any build or save,
        /// because it fills every path field, fills both combo boxes and registers the form closing
        /// handler.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                // If no folder path is configured for customizations and queries,
                // fall back to the local application data folder
                if (string.IsNullOrEmpty(MainViewModel.oAddOnSharedData.ConfigFilesFolderPath))
                {
                    MainViewModel.oAddOnSharedData.ConfigFilesFolderPath =
                        Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
                }

                // Get the save settings - Custom tree layout
                _completePathToTreeLayout = MainViewModel.oAddOnSharedData.ConfigFilesFolderPath + @"\BmsDiagram\Customizations\" +
                                            MainViewModel.oAddOnSharedData.CurrentUser + @"\TreeLyt.xml";
                _completePathToNodeStylesFile = MainViewModel.oAddOnSharedData.ConfigFilesFolderPath + @"\BmsDiagram\Customizations\" +
                                            MainViewModel.oAddOnSharedData.CurrentUser + @"\NodeStyles.json";

                // The query files are shared by all users and sit directly in BmsDiagram, one
                // level above the per-user folders.
                _completePathToLogicExtenderQueriesFile = MainViewModel.oAddOnSharedData.ConfigFilesFolderPath + @"\BmsDiagram\DiagExtQueries.leq";
                _completePathToLogicExtenderQueriesFileEncrypted = MainViewModel.oAddOnSharedData.ConfigFilesFolderPath + @"\BmsDiagram\DiagExtQueries_e.leq";
                _completePathToLogicExtenderQueriesFileJson = MainViewModel.oAddOnSharedData.ConfigFilesFolderPath + @"\BmsDiagram\DiagExtQueries.json";
                _completePathToLogicExtenderQueriesFileEncryptedJson = MainViewModel.oAddOnSharedData.ConfigFilesFolderPath + @"\BmsDiagram\DiagExtQueries_e.json";

                // Creates the BmsDiagram folder, doing nothing if it already exists, so the query
                // save button has a folder to write into.
                Directory.CreateDirectory(Path.GetDirectoryName(_completePathToLogicExtenderQueriesFileEncrypted) ?? string.Empty);

                // Every member of the enum is offered in the diagram type combo, in declaration
                // order.
                foreach (var iItem in (TorsatraDiagramType[])Enum.GetValues(typeof(TorsatraDiagramType)))
                {
                    ComboDiagramType.Items.Add(iItem);
                }

                // Combo list for database names
                ComboDatabase.ItemsSource = MainViewModel.oAddOnSharedData.SqlDatabasesArray;


                // Every session starts on the engineering master exploder type.
                MainViewModel.DiagramType = TorsatraDiagramType.EngMastersExploder;

                // Restores the tree grid layout that the FormClosing handler saved at this same
                // path.
                InfraXamHelper.LoadCustomizations(MyXamTreeGrid, _completePathToTreeLayout);

                if (File.Exists(_completePathToNodeStylesFile))
                {
                    MainViewModel.MyTorsatraNodeStyles = SharedJsonSerializerUtility.LoadFromJson<TorsatraNodeStyles>(_completePathToNodeStylesFile);
                }

                // This covers both an absent file and a loader that returned null, so BuildDiagram
                // and the customizer get a style object.
                if (MainViewModel.MyTorsatraNodeStyles == null)
                {
                    MainViewModel.MyTorsatraNodeStyles = new TorsatraNodeStyles();
                }


                // Load the logic extender queries. Each file found overwrites the values loaded before it
                if (File.Exists(_completePathToLogicExtenderQueriesFileEncrypted))
                {
                    MainViewModel.MyLogicExtenderQueriesList =
                        SharedXmlSerializerUtility.LoadFromEncryptedXml<LogicExtenderQueriesList>(_completePathToLogicExtenderQueriesFileEncrypted);
                }

                // The non encrypted file overwrites the encrypted values
                if (File.Exists(_completePathToLogicExtenderQueriesFile))
                {
                    MainViewModel.MyLogicExtenderQueriesList =
                        SharedXmlSerializerUtility.LoadFromXml<LogicExtenderQueriesList>(_completePathToLogicExtenderQueriesFile);
                }

                if (File.Exists(_completePathToLogicExtenderQueriesFileJson))
                {
                    MainViewModel.MyLogicExtenderQueriesList =
                        SharedJsonSerializerUtility.LoadFromJson<LogicExtenderQueriesList>(_completePathToLogicExtenderQueriesFileJson);
                }

                // The _e.json file is read last, so when several files exist it wins, followed by
                // the plain JSON, the plain XML and the encrypted XML. With none present, the list
                // stays as the view model created it.
                if (File.Exists(_completePathToLogicExtenderQueriesFileEncryptedJson))
                {
                    MainViewModel.MyLogicExtenderQueriesList =
                        SharedJsonSerializerUtility.LoadFromJson<LogicExtenderQueriesList>(_completePathToLogicExtenderQueriesFileEncryptedJson);
                }



                // Test and get the actual winforms container
                HwndSource? hwndSource = PresentationSource.FromVisual(this) as HwndSource;
                // The host lookup only finds a form when the control sits in an ElementHost inside
                // a WinForms form. In any other host, nothing is hooked and no settings or layout
                // are saved on close.
                if (hwndSource != null)
                {
                    // Get a reference to the WinForms Control
                    var windowsFormHost = System.Windows.Forms.Control.FromChildHandle(hwndSource.Handle) as ElementHost;

                    // Now get a reference to the actual Form
                    var parentForm = windowsFormHost?.FindForm();

                    if (parentForm != null)
                    {
                        parentForm.FormClosing += ParentWinForm_FormClosing;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error in UserControl_Loaded\r\n" + ex.Message, "TORSATRA365", MessageBoxButton.OK, MessageBoxImage.Asterisk);
            }
        }

        /// <summary>
        /// Settings are saved on every close. The grid layout is saved only while _skipSavingLayout
        /// is false.
        /// </summary>
        private void ParentWinForm_FormClosing(object? sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            // Save the settings
            Settings.Default.LastBaseId = MainViewModel.RootNode.WORKORDER_BASE_ID;
            Settings.Default.LastLotId = MainViewModel.RootNode.WORKORDER_LOT_ID;
            Settings.Default.LastPartId = MainViewModel.RootNode.PART_ID;
            
            // A null IsChecked leaves the stored choice unchanged.
            if (RadioButtonEngMaster is { IsChecked: not null }) 
                Settings.Default.LastWoOrEng = RadioButtonEngMaster.IsChecked.Value;
            
            Settings.Default.Save();

            if (_skipSavingLayout)
            {
                return;
            }

            InfraXamHelper.SaveCustomizations(MyXamTreeGrid, _completePathToTreeLayout);
        }





        /// <summary>
        /// Both UpdatedUI handlers drop the current diagram and then persist the settings. The two
        /// differ only in the type of their event arguments.
        /// </summary>
        private void UpdatedUI(object sender, TextChangedEventArgs e)
        {
            ClearModel();
            Settings.Default.Save();
        }

        private void UpdatedUI2(object sender, RoutedEventArgs e)
        {
            ClearModel();
            Settings.Default.Save();
        }

        /// <summary>
        /// Selection and radio button changes only clear the diagram; they do not save settings.
        /// </summary>
        private void ComboDiagramType_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            ClearModel();
        }

        private void ComboDatabase_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            ClearModel();
        }

        private void RadioButton_Checked(object sender, RoutedEventArgs e)
        {
            ClearModel();
        }

        private void RadioButton_Unchecked(object sender, RoutedEventArgs e)
        {
            ClearModel();
        }

        /// <summary>
        /// Resizes the width of existing nodes live. Text that does not parse as a double, such as
        /// "12a", is ignored. The null check covers calls that arrive before the diagram element
        /// exists.
        /// </summary>
        private void tbNodeSize_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (GoDiagram1 == null)
                return;

            if (!double.TryParse(tbNodeSize.Text, out _))
                return;

            foreach (var iTorsatraNode in GoDiagram1.Nodes)
            {

                // The cast with ! expects each node to be a FrameworkElement. Any exception is
                // written to the console and then rethrown to the caller.
                try
                {
                    (iTorsatraNode as FrameworkElement)!.Width = Convert.ToDouble(tbNodeSize.Text);
                }
                catch (Exception exception)
                {
                    Console.WriteLine(exception);
                    throw;
                }
            }
        }

        /// <summary>
        /// Switches every node to one single template, and a null IsChecked counts as checked. All
        /// four types share the small template. For the large one, only FiFoTree uses
        /// DefaultNodeTemplateFiFo; the other three use DefaultNodeTemplateWO.
        /// </summary>
        private void ChkSmallTempalte_Click(object sender, RoutedEventArgs e)
        {
            var newNodeTemplate = (DataTemplate)FindResource("DefaultNodeTemplateWO");

            // Empties the per-category templates that BuildDiagram set, so only the NodeTemplate
            // assigned below remains. The next build sets the dictionary again.
            GoDiagram1.NodeTemplateDictionary.Clear();

            switch (MainViewModel.DiagramType)
            {
                case TorsatraDiagramType.WOTreeWithTransactions:
                    if (ChkSmallTempalte.IsChecked!.GetValueOrDefault(true))
                    {
                        newNodeTemplate = (DataTemplate)FindResource("NodeTemplateGoXamSmall");
                    }
                    else
                    {
                        newNodeTemplate = (DataTemplate)FindResource("DefaultNodeTemplateWO");
                    }
                    break;
                case TorsatraDiagramType.FiFoTree:
                    if (ChkSmallTempalte.IsChecked!.GetValueOrDefault(true))
                    {
                        newNodeTemplate = (DataTemplate)FindResource("NodeTemplateGoXamSmall");
                    }
                    else
                    {
                        newNodeTemplate = (DataTemplate)FindResource("DefaultNodeTemplateFiFo");
                    }
                    break;
                case TorsatraDiagramType.WhereUsedTree:
                    if (ChkSmallTempalte.IsChecked!.GetValueOrDefault(true))
                    {
                        newNodeTemplate = (DataTemplate)FindResource("NodeTemplateGoXamSmall");
                    }
                    else
                    {
                        newNodeTemplate = (DataTemplate)FindResource("DefaultNodeTemplateWO");
                    }
                    break;
                case TorsatraDiagramType.EngMastersExploder:
                    if (ChkSmallTempalte.IsChecked!.GetValueOrDefault(true))
                    {
                        newNodeTemplate = (DataTemplate)FindResource("NodeTemplateGoXamSmall");
                    }
                    else
                    {
                        newNodeTemplate = (DataTemplate)FindResource("DefaultNodeTemplateWO");
                    }
                    break;
            }

            // A diagram type outside the four cases keeps the DefaultNodeTemplateWO default loaded
            // at the top.
            GoDiagram1.NodeTemplate = newNodeTemplate;
        }


        // ReSharper disable once InconsistentNaming
        private void MyXamDataGrid_InitializeRecord(object sender, InitializeRecordEventArgs e)
        {
            // Each record is expanded as the grid creates it, so the tree opens fully expanded.
            e.Record.IsExpanded = true;
        }

        private void XamTreeGrid_InitializeRecord(object sender, InitializeRecordEventArgs e)
        {
            e.Record.IsExpanded = true;
        }

        private void MyXamDataGrid_AssigningFieldLayoutToItem(object sender, AssigningFieldLayoutToItemEventArgs e)
        {
        }


        // ReSharper disable once InconsistentNaming
        private static void AutoSizeColumns(FieldLayout fieldLayout)
        {
            // Width is set to Auto before PerformAutoSize, so each column fits its content rather
            // than keeping a fixed width.
            foreach (var iField in fieldLayout.Fields)
            {
                iField.Width = FieldLength.Auto;
                iField.PerformAutoSize();
            }
        }

        private void ChkShowDetail_Checked(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// The builder is created with a connection string made from the server name, the selected
        /// database and the stored password. The root's type and ids come from the radio button,
        /// and the options come from the checkboxes. The builder then runs its steps, and the graph
        /// and node count are published to the view model.
        /// </summary>
        private void BuildDiagram(TorsatraGenericNode? torsatraGenericNode)
        {

            // Each build gets its own builder, so options from an earlier build do not carry over.
            // The connection string uses whichever database is selected in the combo at this
            // moment.
            _myGenericDiagramBuilder = new GenericDiagramBuilder()
            {
                ConnectionStringSysadmSql =
                    "Data Source=" + MainViewModel.oAddOnSharedData.SqlServerName + ";Initial Catalog=" + ComboDatabase.SelectedValue + ";Persist Security Info=True;User ID = SYSADM; Password = " + MainViewModel.oAddOnSharedData.SysadmPassword
            };

            // A null IsChecked counts as the engineering master choice, which gives type "M";
            // otherwise the type is "W". Both branches reset the sub and split ids to "0".
            if(RadioButtonEngMaster.IsChecked.GetValueOrDefault(true))
            {
                MainViewModel.RootNode.WORKORDER_TYPE = "M";
                MainViewModel.RootNode.WORKORDER_SUB_ID = "0";
                MainViewModel.RootNode.WORKORDER_SPLIT_ID = "0";
            }
            else
            {
                MainViewModel.RootNode.WORKORDER_TYPE = "W";
                MainViewModel.RootNode.WORKORDER_SUB_ID = "0";
                MainViewModel.RootNode.WORKORDER_SPLIT_ID = "0";
            }

            // Each of the three checkboxes is copied straight to the builder, with null counting
            // as checked.
            if (ChkShowOperations.IsChecked!.GetValueOrDefault(true))
            {
                _myGenericDiagramBuilder.ShowOperations = true;
            }
            else
            {
                _myGenericDiagramBuilder.ShowOperations = false;
            }

            if (ChkShowOnlyFabRequerements.IsChecked!.GetValueOrDefault(true))
            {
                _myGenericDiagramBuilder.ShowOnlyFabRequerements = true;
            }
            else
            {
                _myGenericDiagramBuilder.ShowOnlyFabRequerements = false;
            }

            if (ChkIncludeAlreadyExplodedWoOrEngMasters.IsChecked!.GetValueOrDefault(true))
            {
                _myGenericDiagramBuilder.IncludeAlreadyExplodedWoOrEngMasters = true;
            }
            else
            {
                _myGenericDiagramBuilder.IncludeAlreadyExplodedWoOrEngMasters = false;
            }


            // The builder reads the diagram type from here, so it must be set before the Step_0
            // call below.
            _myGenericDiagramBuilder.DiagramType = MainViewModel.DiagramType;

            // Sets the templates and which option checkboxes are visible for the chosen type.
            // WhereUsedTree sets no templates, so it keeps those from the previous build.
            switch (MainViewModel.DiagramType)
            {
                case TorsatraDiagramType.WOTreeWithTransactions:
                    GoDiagram1.NodeTemplateDictionary = (DataTemplateDictionary)FindResource("DataTemplateDictionaryWO");
                    GoDiagram1.LinkTemplate = (DataTemplate)FindResource("LinkTemplateOrthogonalBlue");
                    ChkShowOnlyFabRequerements.Visibility = Visibility.Visible;
                    ChkShowOperations.Visibility = Visibility.Visible;
                    ChkIncludeAlreadyExplodedWoOrEngMasters.Visibility = Visibility.Visible;
                    // The fab-requirements box stays visible but disabled for this type.
                    ChkShowOnlyFabRequerements.IsEnabled = false;

                    break;
                case TorsatraDiagramType.FiFoTree:
                    GoDiagram1.NodeTemplateDictionary = (DataTemplateDictionary)FindResource("DataTemplateDictionaryFifo");
                    GoDiagram1.LinkTemplate = (DataTemplate)FindResource("LinkTemplateFifo");
                    ChkShowOnlyFabRequerements.Visibility = Visibility.Collapsed;
                    ChkShowOperations.Visibility = Visibility.Collapsed;
                    ChkIncludeAlreadyExplodedWoOrEngMasters.Visibility = Visibility.Collapsed;
                    ChkShowOnlyFabRequerements.IsEnabled = true;
                    break;
                case TorsatraDiagramType.WhereUsedTree:
                    ChkShowOnlyFabRequerements.Visibility = Visibility.Visible;
                    ChkShowOperations.Visibility = Visibility.Visible;
                    ChkIncludeAlreadyExplodedWoOrEngMasters.Visibility = Visibility.Visible;
                    ChkShowOnlyFabRequerements.IsEnabled = false;
                    break;
                case TorsatraDiagramType.EngMastersExploder:
                    GoDiagram1.NodeTemplateDictionary = (DataTemplateDictionary)FindResource("DataTemplateDictionaryWO");
                    GoDiagram1.LinkTemplate = (DataTemplate)FindResource("LinkTemplateRed");
                    ChkShowOnlyFabRequerements.Visibility = Visibility.Visible;
                    ChkShowOperations.Visibility = Visibility.Visible;
                    ChkIncludeAlreadyExplodedWoOrEngMasters.Visibility = Visibility.Visible;
                    ChkShowOnlyFabRequerements.IsEnabled = true;
                    // The tree grid tag joins type, base id and lot id with dashes. For example,
                    // type M, base 1000 and lot 0 give "M-1000-0".
                    MyXamTreeGrid.Tag = torsatraGenericNode.WORKORDER_TYPE + "-" + torsatraGenericNode.WORKORDER_BASE_ID + "-" + torsatraGenericNode.WORKORDER_LOT_ID;
                    break;
            }

            // Runs before the styles are reloaded and the colors applied, and before
            // LocalGraphModel and LastNodeIdAdded are read from the builder.
            _myGenericDiagramBuilder.Step_0_InitializeDiagramBuilder(torsatraGenericNode, true, true);

            // We have to load the node styles afterwards as this will be needed for both diagrams
            MainViewModel.MyTorsatraNodeStyles.LoadFromFile(_completePathToNodeStylesFile);

            // Colors are applied from the root, using the styles just reloaded from the per-user
            // file.
            _myGenericDiagramBuilder.Step_800_ApplyColorsToAllDiagram(torsatraGenericNode, MainViewModel.MyTorsatraNodeStyles);

            MainViewModel.MyGraphModel = _myGenericDiagramBuilder.LocalGraphModel;

            // TotalNodes is taken from the builder's last added node id, not from a count of the
            // model.
            MainViewModel.TotalNodes = _myGenericDiagramBuilder.LastNodeIdAdded;

            TorsatraSharedData.iChiv?.TE($"Wo Tree total nodes: {MainViewModel.TotalNodes}");

            // Queries run only when at least one is loaded. They use the same connection string as
            // the diagram and receive the tree grid to work on.
            if (MainViewModel.MyLogicExtenderQueriesList.Count > 0)
            {
                var myLogicExtenderHelperForDiagram = new LogicExtenderHelperForDiagram(_myGenericDiagramBuilder.ConnectionStringSysadmSql);

                myLogicExtenderHelperForDiagram.RunLogicExtenderQueriesFromRootNodeUsingHybridApproach(torsatraGenericNode, MainViewModel.MyLogicExtenderQueriesList, MyXamTreeGrid);
            }

            // Only the first field layout of the tree grid is auto-sized.
            AutoSizeColumns(MyXamTreeGrid.FieldLayouts[0]);
        }


        /// <summary>
        /// Places each node by transaction date: X is the number of days since the earliest date,
        /// and Y is 40 per key, so nodes stack in key order. Both passes walk keys 0, 1, 2 and so
        /// on, and stop at the first key with no node, so nodes after a gap in keys are not moved.
        /// The moves are grouped in a model transaction named "Reposition".
        /// </summary>
        private void RepositionFifoLayers()
        {
            GoDiagram1.Model.StartTransaction("Reposition");

            // i is the node key walked in both passes. The two sentinel dates below start later
            // and earlier than any real transaction date, so the first dated node replaces both.
            var i = 0;

            // Find the date of the first transaction so all other dates count from there
            DateTime firstDateOfTransaction = new DateTime(2200, 1, 1);

            // Find the date of the last transaction
            DateTime lastDateOfTransaction = new DateTime(1900, 1, 1);



            // An empty model, with no node at key 0, returns here.
            var localNode = MainViewModel.MyGraphModel.FindNodeByKey(i);

            if (localNode == null)
            {
                return;
            }

            do
            {
                // In C#, comparisons with a null TRANSACTION_DATE are false, so undated nodes take
                // no part in the minimum or the maximum.
                if (firstDateOfTransaction > localNode.TRANSACTION_DATE)
                {
                    firstDateOfTransaction = localNode.TRANSACTION_DATE ?? DateTime.Now;
                }

                if (lastDateOfTransaction < localNode.TRANSACTION_DATE)
                {
                    lastDateOfTransaction = localNode.TRANSACTION_DATE ?? DateTime.Now;
                }

                i++;
                localNode = MainViewModel.MyGraphModel.FindNodeByKey(i);
                
            } while (localNode != null);

            




            // Reset before starting
            i = 0;

            localNode = MainViewModel.MyGraphModel.FindNodeByKey(i);

            // Reposition the nodes according to the transaction date
            do
            {
                // Undated nodes use the current time here instead. For example, a node 10.5 days
                // after the earliest date at key 3 gets X = 10.5 and Y = 120.
                var numberOfDay = ((localNode.TRANSACTION_DATE ?? DateTime.Now) - firstDateOfTransaction).TotalDays;

                localNode.Location = new Point
                {
                    X = numberOfDay * 1,
                    Y = i * 40
                };
                
                i++;
                localNode = MainViewModel.MyGraphModel.FindNodeByKey(i);

            } while (localNode != null);

            GoDiagram1.Model.CommitTransaction("Reposition");

        }

        /// <summary>
        /// Publishes a new editable model with int keys, resets the node count and drops the root's
        /// children, so the next build starts from an empty root. The null check covers change
        /// handlers that fire before the diagram element exists.
        /// </summary>
        private void ClearModel()
        {
            if (GoDiagram1 == null)
                return;

            var newModel = new GraphModel<TorsatraGenericNode, int>
            {
                Modifiable = true
            };

            MainViewModel.MyGraphModel = newModel;
            MainViewModel.TotalNodes = 0;

            MainViewModel.RootNode.Children.Clear();
        }

        private void SaveSetting(object sender, RoutedEventArgs e)
        {
            Settings.Default.Save();
        }

        /// <summary>
        /// A build always clears first and always runs the date placement afterwards, whatever the
        /// diagram type.
        /// </summary>
        private void BtnBuildDiagram_Click(object sender, RoutedEventArgs e)
        {
            ClearModel();
            BuildDiagram(MainViewModel.RootNode);
            RepositionFifoLayers();
        }


        private void BtnClearDiagram_Click(object sender, RoutedEventArgs e)
        {
            ClearModel();
        }

        /// <summary>
        /// Running the placement again sets the location of every reached node anew.
        /// </summary>
        private void Btn_RepositionFifoNodes_Click(object sender, RoutedEventArgs e)
        {
            RepositionFifoLayers();
        }

        private void BtnExport_Click(object sender, RoutedEventArgs e)
        {
            // Only the tree grid is passed to the export helper.
            InfraXamHelper.ExcelExporterXamTreeGrid(MyXamTreeGrid);
        }

        /// <summary>
        /// Deletes the saved layout and sets the flag so that closing does not rewrite it. It then
        /// closes the host form, so the grid starts without the saved customizations when the
        /// module is opened again.
        /// </summary>
        private void BtnResetTreeLayout_Click(object sender, RoutedEventArgs e)
        {
            InfraXamHelper.DeleteCustomizationFile(_completePathToTreeLayout);
            _skipSavingLayout = true;
            MessageBox.Show("Please re-open the module.", "TORSATRA365", MessageBoxButton.OK);

            HwndSource hwndSource = PresentationSource.FromVisual(this) as HwndSource;
            if (hwndSource != null)
            {
                // Get a reference to the WinForms Control
                var windowsFormHost = System.Windows.Forms.Control.FromChildHandle(hwndSource.Handle) as ElementHost;

                // Now get a reference to the actual Form
                var parentForm = windowsFormHost?.FindForm();

                if (parentForm == null) return;
                // Close raises FormClosing, which saves the settings and skips the layout because
                // of the flag.
                parentForm.Close();
            }

        }

        private void BtnClearGridFilters_Click(object sender, RoutedEventArgs e)
        {
            // Clears every record filter in every field layout of the tree grid, not only the
            // first one.
            foreach (FieldLayout iFieldLayout in MyXamTreeGrid.FieldLayouts)
            {
                foreach (var iRecordFilter in iFieldLayout.RecordFilters)
                {
                    iRecordFilter.Clear();
                }
            }
        }

        /// <summary>
        /// Opens the style editor modally with the current styles and their file path. Once the
        /// editor closes, it recolors the diagram from the root with the possibly changed styles.
        /// </summary>
        private void BtnCustomizer_Click(object sender, RoutedEventArgs e)
        {
            var myUcCustomizer = new UcCustomizer(MainViewModel.MyTorsatraNodeStyles, _completePathToNodeStylesFile);
            myUcCustomizer.ShowDialog();
            _myGenericDiagramBuilder!.Step_800_ApplyColorsToAllDiagram(MainViewModel.RootNode, MainViewModel.MyTorsatraNodeStyles);
        }


        /// <summary>
        /// Adds an empty query to the list; only the save button writes it to disk.
        /// </summary>
        private void BtnAddNewLogicExtQuery_Click(object sender, RoutedEventArgs e)
        {
            var newLogicExtenderQuery = new LogicExtenderQuery();
            MainViewModel.MyLogicExtenderQueriesList.Add(newLogicExtenderQuery);
        }

        /// <summary>
        /// Writes the list as plain XML and as the encrypted .leq file. The JSON files are not
        /// written, so at the next load an existing DiagExtQueries.json or _e.json file replaces
        /// what was saved here.
        /// </summary>
        private void BtnSaveLogicExtQueries_Click(object sender, RoutedEventArgs e)
        {
            SharedXmlSerializerUtility.SaveToXml(_completePathToLogicExtenderQueriesFile, MainViewModel.MyLogicExtenderQueriesList);
            SharedXmlSerializerUtility.SaveToEncryptedFile(_completePathToLogicExtenderQueriesFileEncrypted, MainViewModel.MyLogicExtenderQueriesList);
        }
    }
}
