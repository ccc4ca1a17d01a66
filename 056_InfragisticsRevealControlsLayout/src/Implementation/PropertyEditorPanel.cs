/*
 * Models a property editor panel. It lays a list of property descriptions out as rows of label and
 * editor cells in a native grid, and it sends user edits on to a component renderer. The list
 * comes from Properties, or from descriptions generated for DescriptionType or the actual
 * description context, and becomes ActualProperties; in horizontal mode it is first wrapped in a
 * row-slot source. Every notifying setter goes through OnPropertyChanged into
 * PropertyUpdatedOverride, which rebinds cells or rebuilds columns, and cell binding runs later as
 * a queued DoRebind. Nothing is drawn until InitializeGrid supplies the grid.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Media;
using Infragistics.Reveal;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Description;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    /// <summary>
    /// Holds the state of the panel behind the XamPropertyEditorPanel wrapper and raises
    /// PropertyChanged from its notifying setters. The grid and the execution context it draws
    /// through are attached from outside after construction; the view is created here.
    /// </summary>
    [WpfWidget("XamPropertyEditorPanel")]
    [Widget("PropertyEditorPanel")]
    [WidgetElement]
    [UwpWidget("XamPropertyEditorPanel")]
    [WidgetDependencyProperty]
    [XamWrapper]
    [MainWidget("PropertyEditorPanel")]
    internal class PropertyEditorPanel : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Wrapper object for this model. When it is null, the IWidgetInternalObject getter falls
        /// back to CreateExternalObject.
        /// </summary>
        internal XamPropertyEditorPanel ExternalObject;
        private FastReflectionHelper _frhSelectedMemberPath;
        private bool _ignoreKeyValueChanges;
        private bool _ignoreSchemaChange;
        internal const string DEFAULT_FONT_NAME = "'Segoe UI', Verdana";
        private SRProvider _sr;
        private PropertyEditorPropertyDescriptionCollection _actualProperties;
        internal const string ActualPropertiesPropertyName = "ActualProperties";
        internal const string PropertiesPropertyName = "Properties";
        internal const string RowHeightPropertyName = "RowHeight";
        private FontInfo _cellTextStyle;
        internal const string CellTextStylePropertyName = "CellTextStyle";
        /// <summary>
        /// True while a DoRebind is waiting on ExecutionContext. RebindGrid checks it, so any
        /// number of requests made before the queued action runs produce a single rebind.
        /// </summary>
        private bool _rebindQueued;
        /// <summary>
        /// JSON that OnPropertyEdited last sent to the renderer. While it is null, the next edit
        /// counts as the first and loads a full overlay; after that, each edit sends a delta.
        /// </summary>
        private string _description;
        internal const string ActualContextPropertyName = "ActualContext";
        /// <summary>
        /// Context the generated descriptions are built from. It is the renderer's Context when a
        /// ComponentRenderer is set, and DescriptionContext otherwise.
        /// </summary>
        private TypeDescriptionContext _actualDescriptionContext;
        internal const string DescriptionContextPropertyName = "DescriptionContext";
        private TypeDescriptionContext _descriptionContext;
        internal const string ComponentRendererPropertyName = "ComponentRenderer";
        private ComponentRenderer _componentRenderer;
        internal const string TargetPropertyName = "Target";
        private object _target;
        internal const string DescriptionTypePropertyName = "DescriptionType";
        private string _descriptionType;
        internal const string IsHorizontalPropertyName = "IsHorizontal";
        private bool _isHorizontal;
        internal const string IsWrappingEnabledPropertyName = "IsWrappingEnabled";
        private bool _isWrappingEnabled;
        internal const string IsIndirectModeEnabledPropertyName = "IsIndirectModeEnabled";
        private bool _isIndirectModeEnabled;
        internal const string BackgroundColorPropertyName = "BackgroundColor";
        internal const string TextColorPropertyName = "TextColor";
        /// <summary>
        /// Generated descriptions for DescriptionType and the actual context, created the first
        /// time either is set. Its Data is shown when Properties is empty. It also supplies the
        /// defaults that MergePropertyDefaults copies, matched by property path, into user-supplied
        /// descriptions.
        /// </summary>
        private PropertyEditorDataSource _propertyEditorDataSource;

        /// <summary>
        /// User-supplied descriptions. The field is set inline so that the constructor can
        /// subscribe to CollectionChanged on a collection that already exists.
        /// </summary>
        private PropertyEditorPropertyDescriptionCollection _properties = new PropertyEditorPropertyDescriptionCollection();
        /// <summary>
        /// -1 means no row height has been set. The RowHeight case copies the value into
        /// ActualRowHeight only once a grid exists.
        /// </summary>
        private int _rowHeight = -1;
        /// <summary>
        /// Height given to every row definition in DoRebind and used by GetDesiredSize. It starts
        /// at 38 units converted by DeviceUtils.ToPixelUnits.
        /// </summary>
        private double _actualRowHeight = DeviceUtils.ToPixelUnits(38d);
        /// <summary>
        /// Row count of the last horizontal layout. It starts at -1 and is reset to -1 when
        /// IsHorizontal turns on. That guarantees the next CreateHorizontalWrappedLayout sees a
        /// changed count, so it rebinds and remeasures.
        /// </summary>
        private int _prevHorizontalRows = -1;
        /// <summary>
        /// Stays true until OnPropertyEdited registers TargetPropertyUpdating with the current
        /// renderer. Assigning ComponentRenderer sets it again, so the listener is added to that
        /// renderer on the next edit.
        /// </summary>
        private bool _newRenderer = true;
        /// <summary>
        /// Used in horizontal layout only. It maps each generated column to its position in the
        /// column list, and GetRowItem reads it to find which description a cell shows. SetupGrid
        /// clears it every time it runs.
        /// </summary>
        private Dictionary<PropertyEditorPanelColumnDefinition, int> _indexMap = new Dictionary<PropertyEditorPanelColumnDefinition, int>();
        private Brush _BackgroundColor = DefaultBackgroundColor;
        internal Brush _TextColor = DefaultTextColor;
        private int cachedRecordCount = -1;

        internal static Brush DefaultBackgroundColor = BrushUtil.FromArgb(255, 248, 248, 248);
        internal static Brush DefaultTextColor = BrushUtil.FromArgb(255, 24, 29, 31);

        [WidgetHighFrequencyEvent]
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Columns and the view's Model are both set before View.OnInit runs. The CollectionChanged
        /// subscription sends every later add or remove in Properties through
        /// Properties_CollectionChanged.
        /// </summary>
        public PropertyEditorPanel()
        {
            Columns = new ObservableCollection<PropertyEditorPanelColumnDefinition>();
            PropertyEditorPanelView view = new PropertyEditorPanelView();
            view.Model = this;
            View = view;
            View.OnInit();
            Properties.CollectionChanged += Properties_CollectionChanged;
        }

        /// <summary>
        /// The new wrapper receives a change notification with an empty property name before it is
        /// returned.
        /// </summary>
        internal virtual XamPropertyEditorPanel CreateExternalObject()
        {
            XamPropertyEditorPanel external = new XamPropertyEditorPanel(this);
            external.OnImplementation_PropertyChanged(string.Empty);
            return external;
        }

        object IWidgetInternalObject.ExternalObject
        {
            get
            {
                return ExternalObject ?? CreateExternalObject();
            }
        }

        internal PropertyEditorPanelView View { get; set; }

        internal NativeUIGrid Grid { get; set; }

        /// <summary>
        /// Created on first access with the Layouts bundle id and reused after that.
        /// </summary>
        private SRProvider SRProvider
        {
            get
            {
                if (_sr == null)
                {
                    _sr = new SRProvider();
                    _sr.SetBundleId("Layouts");
                }
                return _sr;
            }
        }

        /// <summary>
        /// Set while the panel itself is writing description values. Item_propertyChanged and
        /// OnPropertiesUpdated skip their column rebuild while it is true, so a value entered in an
        /// editor does not send the whole grid through SetupGrid for the panel's own write.
        /// </summary>
        private bool DuringChange { get; set; }

        /// <summary>
        /// The collection that BindItemsSource last bound. The ActualProperties case compares
        /// against it so that columns are rebuilt only when the collection reference changes.
        /// </summary>
        private object CurrentItemsSource { get; set; }

        /// <summary>
        /// LocalDataSource over ActualProperties that DoRebind reads rows from. BindItemsSource is
        /// only reached once a grid exists, so this stays null before then.
        /// </summary>
        internal IDataSource ActualItemsSource { get; set; }

        /// <summary>
        /// Content hosts placed in the grid, indexed as [row][column]. DoRebind grows these lists
        /// on demand and removes the entries it takes out of the grid, so the two stay in step.
        /// </summary>
        private List<List<NativeUIComponent>> Cells { get; set; }

        internal IExecutionContext ExecutionContext { get; set; }

        internal ObservableCollection<PropertyEditorPanelColumnDefinition> Columns { get; set; }

        /// <summary>
        /// Rows produced by the last horizontal wrapping pass. CreateHorizontalWrappedLayout adds
        /// this many placeholder descriptions to the horizontal source.
        /// </summary>
        private int NumWrappedRows { get; set; }

        /// <summary>
        /// Moves item listeners from removed descriptions to added ones, so that only descriptions
        /// currently in the collection trigger Item_propertyChanged.
        /// </summary>
        private void Properties_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null)
            {
                foreach (object item in e.OldItems)
                {
                    if (item is INotifyPropertyChanged)
                    {
                        ((INotifyPropertyChanged)item).PropertyChanged -= Item_propertyChanged;
                    }
                }
            }
            if (e.NewItems != null)
            {
                foreach (object item in e.NewItems)
                {
                    if (item is INotifyPropertyChanged)
                    {
                        ((INotifyPropertyChanged)item).PropertyChanged += Item_propertyChanged;
                    }
                }
            }
            MergePropertyDefaults();
            // Once Properties holds items, ActualProperties is pointed back at it. In horizontal
            // mode ActualProperties is the wrapper, so this assignment always happens, and the
            // ActualProperties case then wraps Properties again in a new wrapper.
            if (Properties.Count > 0 && ActualProperties != Properties)
            {
                ActualProperties = Properties;
            }
            OnPropertiesUpdated();
        }

        /// <summary>
        /// Rebuilds only when a grid exists and the change did not come from the panel's own value
        /// writes.
        /// </summary>
        private void OnPropertiesUpdated()
        {
            if (!DuringChange && Grid != null)
            {
                SetupGrid();
            }
        }

        /// <summary>
        /// A description raised its own change. Defaults are merged again and the columns rebuilt,
        /// unless DuringChange shows that the write came from an editor in this panel.
        /// </summary>
        private void Item_propertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (!DuringChange)
            {
                MergePropertyDefaults();
                if (Grid != null)
                {
                    SetupGrid();
                }
            }
        }

        [DontObfuscate]
        [SuppressWidgetMember]
        public void NotifySizeChanged(Size size)
        {
            View.NotifySizeChanged(size);
        }

        /// <summary>
        /// Entry point that makes the panel drawable. The source must be wrapped and bound before
        /// SetupGrid, because the horizontal layout casts ActualProperties to the wrapper and
        /// DoRebind reads rows from ActualItemsSource. With no ActualProperties yet, the grid is
        /// only stored; a later ActualProperties change binds it through the ActualProperties case.
        /// </summary>
        internal void InitializeGrid(NativeUIGrid grid, object selectAllSection)
        {
            Grid = grid;
            if (Grid != null)
            {
                if (ActualProperties != null)
                {
                    EnsureHorizontalSource();
                    BindItemsSource();
                }
                if (ActualProperties != null)
                {
                    SetupGrid();
                }
            }
        }

        /// <summary>
        /// Keeps ActualProperties in the form IsHorizontal needs: wrapped when horizontal,
        /// unwrapped to InnerSource otherwise. Each assignment goes back into
        /// PropertyUpdatedOverride through the setter, which calls this method again. The second
        /// call finds the form already correct and changes nothing, so the recursion ends there.
        /// </summary>
        private void EnsureHorizontalSource()
        {
            if (IsHorizontal)
            {
                if (ActualProperties != null && !(ActualProperties is HorizontalPropertyEditorPanelDataSource))
                {
                    ActualProperties = new HorizontalPropertyEditorPanelDataSource(ActualProperties);
                }
            }
            else if (ActualProperties is HorizontalPropertyEditorPanelDataSource)
            {
                HorizontalPropertyEditorPanelDataSource horizontal = (HorizontalPropertyEditorPanelDataSource)ActualProperties;
                ActualProperties = horizontal.InnerSource;
            }
        }

        /// <summary>
        /// Builds a new LocalDataSource over the current ActualProperties each time and records
        /// which collection is bound. Repeated calls therefore replace the data source rather than
        /// reuse it.
        /// </summary>
        private void BindItemsSource()
        {
            CurrentItemsSource = ActualProperties;
            LocalDataSource dataSource = new LocalDataSource();
            dataSource.ItemsSource = ActualProperties;
            ActualItemsSource = dataSource;
            CacheRecordCount();
        }

        public void ProvideContainer(object container)
        {
            View.OnContainerProvided(container);
        }

        [DontObfuscate]
        [SuppressWidgetMember]
        public void Destroy()
        {
            // The panel is released by handing the view a null container.
            ProvideContainer(null);
        }

        protected internal void OnFilterChanged(string expression)
        {
        }

        /// <summary>
        /// Collection the grid actually binds: Properties, generated Data, or a horizontal wrapper
        /// around either. The private setter notifies only on a reference change, and that
        /// notification drives binding and column rebuilds in the ActualProperties case.
        /// </summary>
        [DontObfuscate]
        [TSWidgetMemberName("actualDataSource")]
        public PropertyEditorPropertyDescriptionCollection ActualProperties
        {
            get
            {
                return _actualProperties;
            }
            private set
            {
                PropertyEditorPropertyDescriptionCollection oldValue = _actualProperties;
                _actualProperties = value;
                if (oldValue != _actualProperties)
                {
                    OnPropertyChanged(ActualPropertiesPropertyName, oldValue, _actualProperties);
                }
            }
        }

        [DontObfuscate]
        [WidgetDependencyProperty(false)]
        [LogicalChildren]
        [JsonAPITreatAsCollection]
        public PropertyEditorPropertyDescriptionCollection Properties
        {
            get
            {
                return _properties;
            }
            private set
            {
                PropertyEditorPropertyDescriptionCollection oldValue = _properties;
                _properties = value;
                if (oldValue != _properties)
                {
                    OnPropertyChanged(PropertiesPropertyName, oldValue, _properties);
                }
            }
        }

        /// <summary>
        /// Requested row height, -1 by default. A change is copied into ActualRowHeight once a grid
        /// exists and takes effect at the next rebind, because DoRebind reads ActualRowHeight for
        /// every row.
        /// </summary>
        [TreatAsDP]
        [WidgetDefaultNumber(-1d)]
        public int RowHeight
        {
            get
            {
                return _rowHeight;
            }
            set
            {
                int oldValue = _rowHeight;
                _rowHeight = value;
                if (oldValue != _rowHeight)
                {
                    OnPropertyChanged(RowHeightPropertyName, oldValue, _rowHeight);
                }
            }
        }

        /// <summary>
        /// Set without any notification. Rows pick up a new value only when DoRebind next runs.
        /// </summary>
        public double ActualRowHeight
        {
            get
            {
                return _actualRowHeight;
            }
            internal set
            {
                _actualRowHeight = value;
            }
        }

        /// <summary>
        /// Null means GetFont falls back to the view's default cell text style. A change queues a
        /// rebind of the cell contents.
        /// </summary>
        [WidgetDefaultString("null")]
        [WidgetFontProperty("Cell", "text", "Verdana", 13d, false, false)]
        public FontInfo CellTextStyle
        {
            get
            {
                return _cellTextStyle;
            }
            set
            {
                FontInfo oldValue = _cellTextStyle;
                _cellTextStyle = value;
                if (oldValue != _cellTextStyle)
                {
                    OnPropertyChanged(CellTextStylePropertyName, oldValue, _cellTextStyle);
                }
            }
        }

        internal FontInfo GetFont()
        {
            if (CellTextStyle == null)
            {
                return View.GetDefaultCellTextStyle();
            }
            return CellTextStyle;
        }

        /// <summary>
        /// PropertyChanged subscribers run before PropertyUpdatedOverride reacts to the same
        /// change.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (PropertyChanged != null)
            {
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
            PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }

        /// <summary>
        /// Central reaction to every notifying setter, keyed by property name. Several cases assign
        /// ActualProperties, whose setter calls back in here with the ActualProperties case. One
        /// change can therefore cascade into wrapping, binding and a column rebuild within a single
        /// call chain.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                // DescriptionType feeds the generated source. Its Data becomes ActualProperties
                // only when there are no user descriptions; otherwise the user descriptions stay
                // and get defaults merged in. ActualProperties is cleared only when both the type
                // and Properties are null.
                case DescriptionTypePropertyName:
                    if (DescriptionType == null && Properties == null)
                    {
                        ActualProperties = null;
                    }
                    if (DescriptionType != null)
                    {
                        if (_propertyEditorDataSource == null)
                        {
                            _propertyEditorDataSource = new PropertyEditorDataSource();
                        }
                        _propertyEditorDataSource.DescriptionType = DescriptionType;
                    }
                    if (Properties == null || Properties.Count == 0)
                    {
                        if (_propertyEditorDataSource != null && _propertyEditorDataSource.Data != null)
                        {
                            ActualProperties = _propertyEditorDataSource.Data;
                        }
                    }
                    else
                    {
                        MergePropertyDefaults();
                    }
                    break;
                // Detaches the listener from the previous renderer and marks that the next edit
                // must register with the current one. The actual context then follows the
                // renderer's Context, or falls back to DescriptionContext when the renderer is
                // removed. That assignment runs the ActualContext case.
                case ComponentRendererPropertyName:
                    if (oldValue != null)
                    {
                        ((ComponentRenderer)oldValue).RemoveTargetPropertyUpdatingListener(TargetPropertyUpdating);
                    }
                    if (oldValue != newValue || oldValue != null)
                    {
                        _newRenderer = true;
                    }
                    if (ComponentRenderer == null)
                    {
                        ActualDescriptionContext = DescriptionContext;
                    }
                    else
                    {
                        ActualDescriptionContext = ComponentRenderer.Context;
                    }
                    break;
                // A target set without an explicit renderer adopts
                // ComponentRenderer.DefaultInstance when one exists. That assignment runs the
                // ComponentRenderer case above.
                case TargetPropertyName:
                    if (ComponentRenderer.DefaultInstance != null && ComponentRenderer == null)
                    {
                        ComponentRenderer = ComponentRenderer.DefaultInstance;
                    }
                    break;
                // DescriptionContext becomes the actual context only while no renderer is set,
                // because a renderer's Context takes precedence.
                case DescriptionContextPropertyName:
                    if (ComponentRenderer == null)
                    {
                        ActualDescriptionContext = (TypeDescriptionContext)newValue;
                    }
                    break;
                // Same flow as the DescriptionType case, keyed on the actual context instead of
                // the type name.
                case ActualContextPropertyName:
                    if (ActualDescriptionContext == null && Properties == null)
                    {
                        ActualProperties = null;
                    }
                    if (ActualDescriptionContext != null)
                    {
                        if (_propertyEditorDataSource == null)
                        {
                            _propertyEditorDataSource = new PropertyEditorDataSource();
                        }
                        _propertyEditorDataSource.Context = ActualDescriptionContext;
                    }
                    if (Properties == null || Properties.Count == 0)
                    {
                        if (_propertyEditorDataSource != null && _propertyEditorDataSource.Data != null)
                        {
                            ActualProperties = _propertyEditorDataSource.Data;
                        }
                    }
                    else
                    {
                        MergePropertyDefaults();
                    }
                    break;
                case PropertiesPropertyName:
                    // A replaced Properties collection is bound directly. When in horizontal mode,
                    // the ActualProperties case wraps it.
                    ActualProperties = Properties;
                    break;
                case IsWrappingEnabledPropertyName:
                    // Wrapping changes how pairs are packed into rows, so the columns are rebuilt.
                    SetupGrid();
                    break;
                case IsHorizontalPropertyName:
                    // Resetting the row memory forces the next horizontal layout to rebind and
                    // remeasure. Switching mode swaps ActualProperties between the wrapper and the
                    // inner collection. That assignment reaches the ActualProperties case, which
                    // rebuilds columns when a grid exists, because the new reference differs from
                    // the bound one.
                    if (IsHorizontal)
                    {
                        _prevHorizontalRows = -1;
                        if (ActualProperties != null && !(ActualProperties is HorizontalPropertyEditorPanelDataSource))
                        {
                            ActualProperties = new HorizontalPropertyEditorPanelDataSource(ActualProperties);
                        }
                    }
                    else if (ActualProperties is HorizontalPropertyEditorPanelDataSource)
                    {
                        HorizontalPropertyEditorPanelDataSource horizontal = (HorizontalPropertyEditorPanelDataSource)ActualProperties;
                        ActualProperties = horizontal.InnerSource;
                    }
                    break;
                case ActualPropertiesPropertyName:
                    // Without a grid, only the wrapper form is kept. With one, the data source is
                    // rebound and its SchemaChanged hooked.
                    EnsureHorizontalSource();
                    if (Grid == null)
                    {
                        break;
                    }
                    // Read before BindItemsSource updates CurrentItemsSource, so columns are
                    // rebuilt only when a different collection arrives.
                    bool sourceChanged = CurrentItemsSource != (object)ActualProperties;
                    EnsureHorizontalSource();
                    BindItemsSource();
                    if (ActualItemsSource != null)
                    {
                        ActualItemsSource.SchemaChanged += OnSchemaChanged;
                    }
                    if (sourceChanged)
                    {
                        SetupGrid();
                    }
                    break;
                case RowHeightPropertyName:
                    if (Grid != null)
                    {
                        // Copies the raw value. No rebind is queued here, so the new height shows
                        // at the next DoRebind.
                        ActualRowHeight = RowHeight;
                    }
                    break;
                case CellTextStylePropertyName:
                    // Style and colour changes keep the columns and only queue a rebind of the
                    // cell contents.
                    RebindGrid();
                    break;
                case BackgroundColorPropertyName:
                case TextColorPropertyName:
                    RebindGrid();
                    break;
            }
        }

        /// <summary>
        /// For each user description, finds the generated description with the same property path
        /// and lets CopyDefaultsFrom fill it in; with no generated source, nothing is copied. Any
        /// copy rebuilds the columns, and otherwise an existing grid just gets a rebind.
        /// DuringChange stays true throughout, so changes raised by the copies do not start nested
        /// rebuilds, and the earlier value is restored for callers that already set it. Returns
        /// whether anything was copied.
        /// </summary>
        private bool MergePropertyDefaults()
        {
            bool wasDuringChange = DuringChange;
            DuringChange = true;
            bool changed = false;
            foreach (PropertyEditorPropertyDescription property in Properties)
            {
                string path = property.PropertyPath;
                if (_propertyEditorDataSource != null)
                {
                    PropertyEditorPropertyDescription defaults = _propertyEditorDataSource.FindByPath(path, false);
                    if (defaults != null && property.CopyDefaultsFrom(defaults))
                    {
                        changed = true;
                    }
                }
            }
            if (changed)
            {
                SetupGrid();
            }
            else if (Grid != null)
            {
                RebindGrid();
            }
            DuringChange = wasDuringChange;
            return changed;
        }

        /// <summary>
        /// Coalesces rebinds: at most one DoRebind waits on ExecutionContext at a time. With no
        /// ExecutionContext the request is dropped. Because the rebind runs later, several setter
        /// calls in a row cost a single grid pass.
        /// </summary>
        private void RebindGrid()
        {
            if (!_rebindQueued && ExecutionContext != null)
            {
                _rebindQueued = true;
                ExecutionContext.EnqueueAction(new ExecutionContextExecuteCallback(DoRebind));
            }
        }

        /// <summary>
        /// Brings the grid in line with the bound rows and the current Columns in one pass. It adds
        /// or updates row and column definitions and creates a content host for each cell on first
        /// use. Each cell is bound through its column's DataBinding and CellUpdating events. Hosts
        /// and definitions beyond the current row and column counts are then removed. Existing
        /// hosts are reused, so cell controls survive across rebinds.
        /// </summary>
        private void DoRebind()
        {
            // Cleared first, so a rebind requested while this one runs is queued again rather than
            // lost.
            _rebindQueued = false;
            if (Cells == null)
            {
                Cells = new List<List<NativeUIComponent>>();
            }
            if (ActualItemsSource == null)
            {
                return;
            }
            // Counting rows and reading items both depend on the LocalDataSource from
            // BindItemsSource supporting count and indexed access.
            int rowCount = ((IDataSourceSupportsCount)ActualItemsSource).ActualCount;
            for (int i = 0; i < rowCount; i++)
            {
                int currRow = i;
                object rowObject = ((IDataSourceSupportsIndexedAccess)ActualItemsSource).GetItemAtIndex(i);
                // Rows below RowDefinitionsCount already have a definition, which is updated to
                // the current height. A missing definition is added.
                if (Grid.RowDefinitionsCount < currRow + 1)
                {
                    Grid.AddRowDefinition(currRow, NativeUIGridHeightType.Fixed, ActualRowHeight);
                }
                else
                {
                    Grid.UpdateRowDefinition(currRow, NativeUIGridHeightType.Fixed, ActualRowHeight);
                }
                if (Cells.Count < currRow + 1)
                {
                    Cells.Add(new List<NativeUIComponent>());
                }
                List<NativeUIComponent> currRowCells = Cells[currRow];
                for (int j = 0; j < Columns.Count; j++)
                {
                    PropertyEditorPanelColumnDefinition currCol = Columns[j];
                    // A host is created only when this row has fewer than j+1 hosts. The creation
                    // callback adds the host to the grid and to currRowCells, and currRowCells[j]
                    // is read right after. This code therefore relies on the callback having run
                    // by the time CreateComponentSync returns.
                    if (currRowCells.Count < j + 1)
                    {
                        NativeUIComponent.CreateComponentSync(View.GetUIContext(), NativeUIComponentBuiltInType.Content, (object c) =>
                        {
                            NativeUIContent content = (NativeUIContent)c;
                            content.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                            // Label cells are right-aligned toward their editor. The margin leaves
                            // 5 on the left, top and right and nothing at the bottom.
                            if (currCol.FieldType == PropertyEditorPanelColumnFieldType.PropertyPath)
                            {
                                content.HorizontalAlignment = NativeUIComponentHorizontalAlignment.Right;
                            }
                            content.Margin = new Thickness(5d, 5d, 5d, 0d);
                            Grid.AddChild(content);
                            Grid.SetRow(content, currRow);
                            Grid.SetColumn(content, j);
                            currRowCells.Add(content);
                        });
                    }
                    if (Grid.ColumnDefinitionsCount < j + 1)
                    {
                        Grid.AddColumnDefinition(j, NativeUIGridWidthType.Fixed, currCol.Width);
                    }
                    else
                    {
                        Grid.UpdateColumnDefinition(j, NativeUIGridWidthType.Fixed, currCol.Width);
                    }
                    NativeUIComponent cell = currRowCells[j];
                    // Member read from the row item: PropertyPath for label columns and ValueType
                    // for editor columns.
                    string memberPath = "PropertyPath";
                    if (currCol.FieldType == PropertyEditorPanelColumnFieldType.ValueType)
                    {
                        memberPath = "ValueType";
                    }
                    // In vertical mode the row object is the description itself. In horizontal
                    // mode the row object is a placeholder, and GetRowItem picks the real
                    // description for this column.
                    PropertyEditorPropertyDescription item = GetRowItem(currCol, currRow, rowObject);
                    object value = null;
                    if (item != null)
                    {
                        value = ActualItemsSource.GetItemProperty(item, memberPath);
                        // The column's DataBinding handler resolves the shown value. Only a
                        // non-null result lets CellUpdating fill the host with a label or an
                        // editor.
                        value = currCol.RaiseDataBinding(value, currRow, rowObject);
                        if (value != null)
                        {
                            cell = currCol.RaiseCellUpdating(cell, currRow, rowObject);
                        }
                    }
                    // Reached when there is no item, as for a horizontal slot past the last
                    // description, or when binding resolved to null. The host is emptied.
                    if (value == null)
                    {
                        ((NativeUIContent)(object)cell).Content = null;
                    }
                }
            }

            // Children whose row or column index is past the current counts are collected first. A
            // second pass removes them, going from the highest index down so that removals do not
            // shift the indices still to visit. For example, going from 5 rows to 3 with 2 columns
            // removes the 4 hosts in rows 3 and 4.
            HashSet<NativeUIComponent> toRemove = new HashSet<NativeUIComponent>();
            for (int i = Grid.ChildrenCount - 1; i >= 0; i--)
            {
                NativeUIComponent child = Grid.GetChildAt(i);
                int row = Grid.GetRow(child);
                int column = Grid.GetColumn(child);
                if (row + 1 > rowCount || column + 1 > Columns.Count)
                {
                    toRemove.Add(child);
                }
            }
            for (int i = Grid.ChildrenCount - 1; i >= 0; i--)
            {
                NativeUIComponent child = Grid.GetChildAt(i);
                if (toRemove.Contains(child))
                {
                    Grid.RemoveChildAt(i);
                }
            }
            // Removed hosts are dropped from Cells as well, and any row list left empty is
            // removed, so Cells keeps matching the grid's children.
            for (int i = Cells.Count - 1; i >= 0; i--)
            {
                for (int j = Cells[i].Count - 1; j >= 0; j--)
                {
                    NativeUIComponent cell = Cells[i][j];
                    if (toRemove.Contains(cell))
                    {
                        Cells[i].RemoveAt(j);
                    }
                }
                if (Cells[i].Count == 0)
                {
                    Cells.RemoveAt(i);
                }
            }
            // Trims the definitions so that the grid ends with exactly rowCount rows and
            // Columns.Count columns.
            while (Grid.RowDefinitionsCount > rowCount)
            {
                Grid.RemoveRowDefinition(Grid.RowDefinitionsCount - 1);
            }
            while (Grid.ColumnDefinitionsCount > Columns.Count)
            {
                Grid.RemoveColumnDefinition(Grid.ColumnDefinitionsCount - 1);
            }
        }

        /// <summary>
        /// Recounts rows when the bound source reports a schema change.
        /// </summary>
        private void OnSchemaChanged(object sender, DataSourceSchemaChangedEventArgs args)
        {
            _ignoreSchemaChange = true;
            CacheRecordCount();
            _ignoreSchemaChange = false;
        }

        /// <summary>
        /// Rebuilds the column definitions from scratch and queues a rebind; DoRebind reuses the
        /// cell hosts already in the grid. Vertical mode always gets one label column bound to
        /// PropertyPath and one editor column bound to ValueType. Those columns get no _indexMap
        /// entries, because GetRowItem does not consult the map outside horizontal mode. Horizontal
        /// mode derives its columns from measured item widths.
        /// </summary>
        internal void SetupGrid()
        {
            if (Grid == null)
            {
                return;
            }
            _indexMap.Clear();
            Columns.Clear();
            GetFont();
            if (IsHorizontal)
            {
                CreateHorizontalWrappedLayout();
            }
            else
            {
                PropertyEditorPanelColumnDefinition nameColumn = new PropertyEditorPanelColumnDefinition();
                nameColumn.Type = PropertyEditorPanelColumnType.Label;
                nameColumn.PaddingLeft = 10d;
                nameColumn.PaddingRight = 5d;
                nameColumn.FieldType = PropertyEditorPanelColumnFieldType.PropertyPath;
                nameColumn.DataBinding += NameColumn_DataBinding;
                nameColumn.CellUpdating += NameColumn_CellUpdating;
                nameColumn.Name = "PropertyPath";
                Columns.Add(nameColumn);
                PropertyEditorPanelColumnDefinition editorColumn = new PropertyEditorPanelColumnDefinition();
                editorColumn.Type = PropertyEditorPanelColumnType.Value;
                editorColumn.FieldType = PropertyEditorPanelColumnFieldType.ValueType;
                editorColumn.PaddingLeft = 5d;
                editorColumn.PaddingRight = 5d;
                editorColumn.DataBinding += EditorColumn_DataBinding;
                editorColumn.CellUpdating += EditorColumn_CellUpdating;
                editorColumn.Name = "ValueType";
                Columns.Add(editorColumn);
            }
            RebindGrid();
        }

        /// <summary>
        /// Packs the inner descriptions into label/editor column pairs, then refills the horizontal
        /// source with one empty description per wrapped row. Those placeholders only give DoRebind
        /// a row count; GetRowItem maps each cell back to a real description. The casts expect
        /// ActualProperties to be the wrapper, which EnsureHorizontalSource maintains while
        /// IsHorizontal is set.
        /// </summary>
        private void CreateHorizontalWrappedLayout()
        {
            if (ActualProperties == null)
            {
                return;
            }
            PropertyEditorPropertyDescriptionCollection inner = ((HorizontalPropertyEditorPanelDataSource)ActualProperties).InnerSource;
            int count = ((ICollection)inner).Count;
            List<PropertyEditorPanelColumnDefinition> columns = new List<PropertyEditorPanelColumnDefinition>();
            int rows = CalculateColumns(inner, count, columns, int.MaxValue);
            for (int i = 0; i < columns.Count; i++)
            {
                Columns.Add(columns[i]);
            }
            NumWrappedRows = rows;
            HorizontalPropertyEditorPanelDataSource horizontal = (HorizontalPropertyEditorPanelDataSource)ActualProperties;
            int prevRows = _prevHorizontalRows;
            horizontal.Clear();
            for (int i = 0; i < NumWrappedRows; i++)
            {
                horizontal.Add(new PropertyEditorPropertyDescription());
            }
            // A rebind and a view remeasure are added only when the row count differs from the
            // previous layout. Otherwise the RebindGrid call in SetupGrid is enough.
            if (horizontal.Count != prevRows)
            {
                _prevHorizontalRows = horizontal.Count;
                RebindGrid();
                View.NeedsMeasure();
            }
        }

        /// <summary>
        /// Only horizontal mode reports a height: the wrapped row count times ActualRowHeight. For
        /// example, 3 rows at 40 give 120. The width is always 0.
        /// </summary>
        internal Size GetDesiredSize()
        {
            if (IsHorizontal && Grid != null && ActualItemsSource != null)
            {
                double rowHeight = ActualRowHeight;
                HorizontalPropertyEditorPanelDataSource horizontal = (HorizontalPropertyEditorPanelDataSource)ActualProperties;
                return new Size(0d, horizontal.Count * rowHeight);
            }
            return new Size(0d, 0d);
        }

        /// <summary>
        /// Greedy packing of label/editor pairs into rows that share column widths. Items are
        /// placed left to right. A row wraps when the next pair would exceed the available width or
        /// the column limit is reached, and after the first wrap the limit is at most that row's
        /// column count. A shared column widened by a later item must fit in remainingWidth;
        /// otherwise trailing columns are dropped and packing restarts under the smaller limit,
        /// keeping widths found so far. Returns the row count.
        /// </summary>
        private int CalculateColumns(object inner, int count, List<PropertyEditorPanelColumnDefinition> columns, int maxColumns)
        {
            int wrappedRows = 0;
            int columnIndex = 0;
            double availableWidth = View.GetAvailableWidth();
            // Keeps a 5-unit margin off the view's width. With wrapping off the width is
            // unlimited, so only the column limit can end a row; it starts at int.MaxValue, which
            // puts every item in one row.
            availableWidth -= 5d;
            if (!IsWrappingEnabled)
            {
                availableWidth = double.MaxValue;
            }
            double rowWidth = 0d;
            double remainingWidth = availableWidth;
            for (int i = 0; i < count; i++)
            {
                PropertyEditorPropertyDescription item = (PropertyEditorPropertyDescription)((IList)inner)[i];
                double labelWidth = GetLabelWidth(item);
                double editorWidth = GetEditorWidth(item);
                // && binds tighter than ||, so a row wraps when the pair overflows a non-empty
                // row, or when the column limit is reached even if the pair fits. Example with 400
                // available and pairs of 80+175: item 0 fills 255. Item 1 would reach 510, so the
                // row wraps, the limit drops to 2 and remainingWidth to 145. Item 1 reuses columns
                // 0 and 1, and item 2 wraps on the limit, giving 3 rows.
                if (rowWidth + labelWidth + editorWidth > availableWidth && columnIndex > 0 || columnIndex >= maxColumns)
                {
                    // A later row wrapped before reaching the column limit. The pair at this
                    // position takes the current item's widths, columns that no longer fit are
                    // trimmed, and packing restarts limited to the columns that remain. If nothing
                    // fits, 0 is returned.
                    if (wrappedRows != 0 && columnIndex < maxColumns && maxColumns > 2)
                    {
                        PropertyEditorPanelColumnDefinition labelColumn = columns[columnIndex];
                        PropertyEditorPanelColumnDefinition editorColumn = columns[columnIndex + 1];
                        labelColumn.Width = labelWidth;
                        editorColumn.Width = editorWidth;
                        RemoveTooLargeColumns(availableWidth, columns);
                        if (columns.Count == 0)
                        {
                            return 0;
                        }
                        return CalculateColumns(inner, count, columns, columns.Count);
                    }
                    // Never below 2, so a row can always hold one pair.
                    maxColumns = Math.Max(Math.Min(maxColumns, columnIndex), 2);
                    wrappedRows++;
                    // remainingWidth tracks the smallest slack left in any finished row. That is
                    // the most any shared column can still grow without pushing that row past the
                    // width.
                    double leftOver = availableWidth - rowWidth;
                    if (leftOver < remainingWidth)
                    {
                        remainingWidth = leftOver;
                    }
                    rowWidth = 0d;
                    columnIndex = 0;
                }
                // The first item to reach this position creates the label column. Its name carries
                // the item index, and _indexMap records its position for GetRowItem.
                if (columns.Count <= columnIndex)
                {
                    PropertyEditorPanelColumnDefinition labelColumn = new PropertyEditorPanelColumnDefinition();
                    labelColumn.Type = PropertyEditorPanelColumnType.Label;
                    labelColumn.FieldType = PropertyEditorPanelColumnFieldType.PropertyPath;
                    labelColumn.PaddingLeft = 10d;
                    labelColumn.PaddingRight = 5d;
                    labelColumn.Width = labelWidth;
                    labelColumn.DataBinding += NameColumn_DataBinding;
                    labelColumn.CellUpdating += NameColumn_CellUpdating;
                    labelColumn.Name = "PropertyName_" + i;
                    columns.Add(labelColumn);
                    _indexMap[labelColumn] = columns.Count - 1;
                    columnIndex++;
                }
                else
                {
                    PropertyEditorPanelColumnDefinition labelColumn = columns[columnIndex];
                    // An existing label column grows to fit a wider label. If the growth exceeds
                    // the tightest row's slack and more than one pair is allowed, the columns are
                    // trimmed and packing restarts. Otherwise the slack shrinks, floored at 0.
                    if (labelWidth > labelColumn.Width)
                    {
                        double growth = labelWidth - labelColumn.Width;
                        labelColumn.Width = labelWidth;
                        if (growth > remainingWidth && maxColumns > 2)
                        {
                            RemoveTooLargeColumns(availableWidth, columns);
                            if (columns.Count == 0)
                            {
                                return 0;
                            }
                            return CalculateColumns(inner, count, columns, columns.Count);
                        }
                        remainingWidth -= growth;
                        if (remainingWidth < 0d)
                        {
                            remainingWidth = 0d;
                        }
                        columnIndex++;
                    }
                    else
                    {
                        // A narrower label takes the column's width, so rowWidth adds the space
                        // the column actually occupies.
                        labelWidth = labelColumn.Width;
                        columnIndex++;
                    }
                }
                // The editor column of the pair follows the same create, grow or reuse rules as
                // the label column above.
                if (columns.Count <= columnIndex)
                {
                    PropertyEditorPanelColumnDefinition editorColumn = new PropertyEditorPanelColumnDefinition();
                    editorColumn.Type = PropertyEditorPanelColumnType.Value;
                    editorColumn.FieldType = PropertyEditorPanelColumnFieldType.ValueType;
                    editorColumn.Name = "ValueType_" + i;
                    editorColumn.PaddingLeft = 5d;
                    editorColumn.PaddingRight = 5d;
                    editorColumn.DataBinding += EditorColumn_DataBinding;
                    editorColumn.Width = editorWidth;
                    editorColumn.CellUpdating += EditorColumn_CellUpdating;
                    columns.Add(editorColumn);
                    _indexMap[editorColumn] = columns.Count - 1;
                    columnIndex++;
                }
                else
                {
                    PropertyEditorPanelColumnDefinition editorColumn = columns[columnIndex];
                    if (editorWidth > editorColumn.Width)
                    {
                        double growth = editorWidth - editorColumn.Width;
                        editorColumn.Width = editorWidth;
                        if (growth > remainingWidth && maxColumns > 2)
                        {
                            RemoveTooLargeColumns(availableWidth, columns);
                            if (columns.Count == 0)
                            {
                                return 0;
                            }
                            return CalculateColumns(inner, count, columns, columns.Count);
                        }
                        remainingWidth -= growth;
                        if (remainingWidth < 0d)
                        {
                            remainingWidth = 0d;
                        }
                        columnIndex++;
                    }
                    else
                    {
                        editorWidth = editorColumn.Width;
                        columnIndex++;
                    }
                }
                rowWidth += labelWidth + editorWidth;
            }
            // wrappedRows counts wraps, so the number of rows is one more.
            return wrappedRows + 1;
        }

        /// <summary>
        /// Drops columns from the end until their total width fits. A trailing editor column is
        /// removed together with the label before it, so label/editor pairs stay intact; a trailing
        /// label on its own is removed by itself. Example: widths 100, 175, 90 and 175 total 540
        /// against 400; removing the last pair leaves 275 in two columns.
        /// </summary>
        private void RemoveTooLargeColumns(double availableWith, List<PropertyEditorPanelColumnDefinition> columns)
        {
            double totalWidth = 0d;
            foreach (PropertyEditorPanelColumnDefinition column in columns)
            {
                totalWidth += column.Width;
            }
            while (totalWidth > availableWith)
            {
                if (columns.Count < 1)
                {
                    return;
                }
                if (columns[columns.Count - 1].Type == PropertyEditorPanelColumnType.Value)
                {
                    totalWidth -= columns[columns.Count - 1].Width;
                    totalWidth -= columns[columns.Count - 2].Width;
                    columns.RemoveAt(columns.Count - 1);
                    columns.RemoveAt(columns.Count - 1);
                }
                else
                {
                    totalWidth -= columns[columns.Count - 1].Width;
                    columns.RemoveAt(columns.Count - 1);
                }
            }
        }

        /// <summary>
        /// Binds the editor column to the row's value type. With no item, it resolves to the enum's
        /// default value.
        /// </summary>
        private void EditorColumn_DataBinding(object sender, PropertyEditorPanelDataBindingEventArgs args)
        {
            PropertyEditorPanelColumnDefinition column = (PropertyEditorPanelColumnDefinition)sender;
            PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowObject);
            args.ResolvedValue = item != null ? item.ValueType : default(PropertyEditorValueType);
        }

        /// <summary>
        /// Shows the Label, falling back to PropertyPath as GetLabel does. Returns null for an
        /// empty slot.
        /// </summary>
        private void NameColumn_DataBinding(object sender, PropertyEditorPanelDataBindingEventArgs args)
        {
            PropertyEditorPanelColumnDefinition column = (PropertyEditorPanelColumnDefinition)sender;
            PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowObject);
            if (item == null)
            {
                args.ResolvedValue = null;
                return;
            }
            args.ResolvedValue = item.Label != null ? item.Label : item.PropertyPath;
        }

        /// <summary>
        /// An explicit EditorWidth wins unless it is NaN. Otherwise the width comes from the value
        /// type, and types not listed, such as TemplateRef, get 100.
        /// </summary>
        private double GetEditorWidth(PropertyEditorPropertyDescription item)
        {
            if (!double.IsNaN(item.EditorWidth))
            {
                return item.EditorWidth;
            }
            switch (item.ValueType)
            {
                case PropertyEditorValueType.Array:
                    return GetArrayContentWidth(item);
                case PropertyEditorValueType.Boolean:
                    return GetBooleanContentWidth(item);
                case PropertyEditorValueType.Brush:
                    return GetBrushContentWidth(item);
                case PropertyEditorValueType.BrushCollection:
                    return GetBrushCollectionContentWidth(item);
                case PropertyEditorValueType.DoubleCollection:
                    return GetDoubleCollectionContentWidth(item);
                case PropertyEditorValueType.Collection:
                    return GetCollectionContentWidth(item);
                case PropertyEditorValueType.Color:
                    return GetColorContentWidth(item);
                case PropertyEditorValueType.ColorCollection:
                    return GetColorCollectionContentWidth(item);
                case PropertyEditorValueType.DataRef:
                    return GetDataRefContentWidth(item);
                case PropertyEditorValueType.Date:
                    return GetDateContentWidth(item);
                case PropertyEditorValueType.EnumValue:
                    return GetEnumContentWidth(item);
                case PropertyEditorValueType.EventRef:
                    return GetEventRefContentWidth(item);
                case PropertyEditorValueType.MethodRef:
                    return GetMethodRefContentWidth(item);
                case PropertyEditorValueType.Number:
                    return GetNumberContentWidth(item);
                case PropertyEditorValueType.Point:
                    return GetPointContentWidth(item);
                case PropertyEditorValueType.Rect:
                    return GetRectContentWidth(item);
                case PropertyEditorValueType.Size:
                    return GetSizeContentWidth(item);
                case PropertyEditorValueType.StringValue:
                    return GetStringContentWidth(item);
                case PropertyEditorValueType.SubType:
                    return GetSubTypeContentWidth(item);
                case PropertyEditorValueType.TimeSpan:
                    return GetTimespanContentWidth(item);
                case PropertyEditorValueType.Unhandled:
                    return GetInputEditorWidth(item);
                case PropertyEditorValueType.Button:
                    return GetButtonEditorWidth(item);
                case PropertyEditorValueType.Slider:
                    return GetSliderEditorWidth(item);
                default:
                    return 100d;
            }
        }

        private double GetTimespanContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        /// <summary>
        /// Fixed width shared by every text-box style editor.
        /// </summary>
        private double GetInputEditorWidth(PropertyEditorPropertyDescription item)
        {
            return 175d;
        }

        /// <summary>
        /// A button is sized to its text: the measured width plus 30, but at least 100. Text
        /// measuring 120 gives 150, and text measuring 50 gives 100. With no value, the width is
        /// 80.
        /// </summary>
        private double GetButtonEditorWidth(PropertyEditorPropertyDescription item)
        {
            if (item.PrimitiveValue != null)
            {
                return Math.Max(100d, View.MeasureString(item.PrimitiveValue.ToString()) + 30d);
            }
            return 80d;
        }

        private double GetSliderEditorWidth(PropertyEditorPropertyDescription item)
        {
            return 175d;
        }

        private double GetSubTypeContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetStringContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetSizeContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetRectContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetPointContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetNumberContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetMethodRefContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetEventRefContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetEnumContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetDropDownEditorWidth(item);
        }

        private double GetDropDownEditorWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetDateContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetDatePickerEditorWidth(item);
        }

        private double GetDatePickerEditorWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetDataRefContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetColorCollectionContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetColorContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetCollectionContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetBrushCollectionContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        private double GetDoubleCollectionContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetBrushContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetInputEditorWidth(item);
        }

        private double GetBooleanContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetCheckboxEditorWidth(item);
        }

        /// <summary>
        /// Checkbox editors take a fixed width of 50.
        /// </summary>
        private double GetCheckboxEditorWidth(PropertyEditorPropertyDescription item)
        {
            return 50d;
        }

        private double GetArrayContentWidth(PropertyEditorPropertyDescription item)
        {
            return GetButtonEditorWidth(item);
        }

        /// <summary>
        /// An explicit LabelWidth wins unless it is NaN. Otherwise the width is the measured label
        /// text plus 17, so text measuring 83 gives 100.
        /// </summary>
        private double GetLabelWidth(PropertyEditorPropertyDescription item)
        {
            if (!double.IsNaN(item.LabelWidth))
            {
                return item.LabelWidth;
            }
            return View.MeasureString(GetLabel(item)) + 17d;
        }

        /// <summary>
        /// Returns the Label when set and the property path otherwise. Measuring and display both
        /// use it, so the column width matches the text shown.
        /// </summary>
        private string GetLabel(PropertyEditorPropertyDescription item)
        {
            if (item.Label == null)
            {
                return item.PropertyPath;
            }
            return item.Label;
        }

        private void NameColumn_CellUpdating(object sender, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            PropertyEditorPanelColumnDefinition column = (PropertyEditorPanelColumnDefinition)sender;
            GetLabelContent(column, args);
        }

        /// <summary>
        /// Chooses the editor control from the row's value type. Unhandled and TemplateRef leave
        /// the host as it is.
        /// </summary>
        private void EditorColumn_CellUpdating(object sender, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            PropertyEditorPanelColumnDefinition column = (PropertyEditorPanelColumnDefinition)sender;
            PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
            PropertyEditorValueType valueType = item != null ? item.ValueType : default(PropertyEditorValueType);
            switch (valueType)
            {
                case PropertyEditorValueType.Array:
                    GetArrayContent(column, args);
                    break;
                case PropertyEditorValueType.Boolean:
                    GetBooleanContent(column, args);
                    break;
                case PropertyEditorValueType.Brush:
                    GetBrushContent(column, args);
                    break;
                case PropertyEditorValueType.BrushCollection:
                    GetBrushCollectionContent(column, args);
                    break;
                case PropertyEditorValueType.DoubleCollection:
                    GetDoubleCollectionContent(column, args);
                    break;
                case PropertyEditorValueType.Collection:
                    GetCollectionContent(column, args);
                    break;
                case PropertyEditorValueType.Color:
                    GetColorContent(column, args);
                    break;
                case PropertyEditorValueType.ColorCollection:
                    GetColorCollectionContent(column, args);
                    break;
                case PropertyEditorValueType.DataRef:
                    GetDataRefContent(column, args);
                    break;
                case PropertyEditorValueType.Date:
                    GetDateContent(column, args);
                    break;
                case PropertyEditorValueType.EnumValue:
                    GetEnumContent(column, args);
                    break;
                case PropertyEditorValueType.EventRef:
                    GetEventRefContent(column, args);
                    break;
                case PropertyEditorValueType.MethodRef:
                    GetMethodRefContent(column, args);
                    break;
                case PropertyEditorValueType.Number:
                    GetNumberContent(column, args);
                    break;
                case PropertyEditorValueType.Point:
                    GetPointContent(column, args);
                    break;
                case PropertyEditorValueType.Rect:
                    GetRectContent(column, args);
                    break;
                case PropertyEditorValueType.Size:
                    GetSizeContent(column, args);
                    break;
                case PropertyEditorValueType.StringValue:
                    GetStringContent(column, args);
                    break;
                case PropertyEditorValueType.SubType:
                    GetSubTypeContent(column, args);
                    break;
                case PropertyEditorValueType.TimeSpan:
                    GetTimespanContent(column, args);
                    break;
                case PropertyEditorValueType.Button:
                    GetButtonContent(column, args);
                    break;
                case PropertyEditorValueType.Slider:
                    GetSliderContent(column, args);
                    break;
                case PropertyEditorValueType.Unhandled:
                case PropertyEditorValueType.TemplateRef:
                    break;
            }
        }

        private void GetTimespanContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetSubTypeContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetStringContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetSizeContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetRectContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetPointContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetNumberContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        /// <summary>
        /// Only reached when binding produced a non-null value, and that requires a row item, so
        /// item is non-null here. The label's Tag keeps the description it shows.
        /// </summary>
        private void GetLabelContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            EnsureLabel(args, (NativeUILabel label, bool wasNew) =>
            {
                label.FontInfo = GetFont();
                label.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
                label.Tag = item;
                label.Text = GetLabel(item);
            });
        }

        /// <summary>
        /// Tag is refreshed on every rebind, so Inp_Change always edits the description currently
        /// shown. The Changing handler is attached only when the control is first created. A null
        /// value shows as empty text.
        /// </summary>
        private void GetInputEditorContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            EnsureInput(args, (NativeUIInput input, bool wasNew) =>
            {
                input.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                input.DesiredDisplayType = NativeUIInputDisplayType.Box;
                input.DesiredDisplayDensity = NativeUIDisplayDensity.Compact;
                PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
                input.Tag = item;
                input.Value = item.PrimitiveValue != null ? item.PrimitiveValue.ToString() : "";
                if (wasNew)
                {
                    input.Changing = new NativeUIInputChangingEventHandler(Inp_Change);
                }
            });
        }

        /// <summary>
        /// Reuses the host's current control when it is already a label. Otherwise it creates one,
        /// installs it in the host and configures it from the creation callback. wasNew tells the
        /// configure step whether to attach one-time handlers. The other Ensure methods follow this
        /// same pattern for their own control types.
        /// </summary>
        private void EnsureLabel(PropertyEditorPanelTemplateCellUpdatingEventArgs args, Action<NativeUILabel, bool> p)
        {
            NativeUIContent content = (NativeUIContent)(object)args.Content;
            NativeUIComponent existing = content.Content;
            bool wasNew = false;
            if (existing == null || existing.Type != NativeUIComponentBuiltInType.Label)
            {
                wasNew = true;
                NativeUIComponent.CreateComponent(View.GetUIContext(), NativeUIComponentBuiltInType.Label, (object inp) =>
                {
                    content.Content = (NativeUILabel)inp;
                    p((NativeUILabel)inp, wasNew);
                });
                return;
            }
            p((NativeUILabel)(object)existing, wasNew);
        }

        private void EnsureInput(PropertyEditorPanelTemplateCellUpdatingEventArgs args, Action<NativeUIInput, bool> p)
        {
            NativeUIContent content = (NativeUIContent)(object)args.Content;
            NativeUIComponent existing = content.Content;
            bool wasNew = false;
            if (existing == null || existing.Type != NativeUIComponentBuiltInType.Input)
            {
                wasNew = true;
                NativeUIComponent.CreateComponent(View.GetUIContext(), NativeUIComponentBuiltInType.Input, (object inp) =>
                {
                    content.Content = (NativeUIInput)inp;
                    p((NativeUIInput)inp, wasNew);
                });
                return;
            }
            p((NativeUIInput)(object)existing, wasNew);
        }

        private void EnsureButton(PropertyEditorPanelTemplateCellUpdatingEventArgs args, Action<NativeUIButton, bool> p)
        {
            NativeUIContent content = (NativeUIContent)(object)args.Content;
            NativeUIComponent existing = content.Content;
            bool wasNew = false;
            if (existing == null || existing.Type != NativeUIComponentBuiltInType.Button)
            {
                wasNew = true;
                NativeUIComponent.CreateComponent(View.GetUIContext(), NativeUIComponentBuiltInType.Button, (object inp) =>
                {
                    content.Content = (NativeUIButton)inp;
                    p((NativeUIButton)inp, wasNew);
                });
                return;
            }
            p((NativeUIButton)(object)existing, wasNew);
        }

        private void EnsureSlider(PropertyEditorPanelTemplateCellUpdatingEventArgs args, Action<NativeUISlider, bool> p)
        {
            NativeUIContent content = (NativeUIContent)(object)args.Content;
            NativeUIComponent existing = content.Content;
            bool wasNew = false;
            if (existing == null || existing.Type != NativeUIComponentBuiltInType.Slider)
            {
                wasNew = true;
                NativeUIComponent.CreateComponent(View.GetUIContext(), NativeUIComponentBuiltInType.Slider, (object inp) =>
                {
                    content.Content = (NativeUISlider)inp;
                    p((NativeUISlider)inp, wasNew);
                });
                return;
            }
            p((NativeUISlider)(object)existing, wasNew);
        }

        private void EnsureDropDown(PropertyEditorPanelTemplateCellUpdatingEventArgs args, Action<NativeUIDropDown, bool> p)
        {
            NativeUIContent content = (NativeUIContent)(object)args.Content;
            NativeUIComponent existing = content.Content;
            bool wasNew = false;
            if (existing == null || existing.Type != NativeUIComponentBuiltInType.DropDown)
            {
                wasNew = true;
                NativeUIComponent.CreateComponent(View.GetUIContext(), NativeUIComponentBuiltInType.DropDown, (object inp) =>
                {
                    content.Content = (NativeUIDropDown)inp;
                    p((NativeUIDropDown)inp, wasNew);
                });
                return;
            }
            p((NativeUIDropDown)(object)existing, wasNew);
        }

        private void EnsureCheckbox(PropertyEditorPanelTemplateCellUpdatingEventArgs args, Action<NativeUICheckbox, bool> p)
        {
            NativeUIContent content = (NativeUIContent)(object)args.Content;
            NativeUIComponent existing = content.Content;
            bool wasNew = false;
            if (existing == null || existing.Type != NativeUIComponentBuiltInType.Checkbox)
            {
                wasNew = true;
                NativeUIComponent.CreateComponent(View.GetUIContext(), NativeUIComponentBuiltInType.Checkbox, (object inp) =>
                {
                    content.Content = (NativeUICheckbox)inp;
                    p((NativeUICheckbox)inp, wasNew);
                });
                return;
            }
            p((NativeUICheckbox)(object)existing, wasNew);
        }

        /// <summary>
        /// The button text comes from PrimitiveValue, with int and double values turned into
        /// strings first. The Clicked handler is attached once, on creation.
        /// </summary>
        private void GetButtonContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            EnsureButton(args, (NativeUIButton button, bool wasNew) =>
            {
                button.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                if (button.DesiredDisplayDensity != NativeUIDisplayDensity.Compact)
                {
                    button.DesiredDisplayDensity = NativeUIDisplayDensity.Compact;
                }
                PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
                button.Tag = item;
                object label = item.PrimitiveValue;
                if (item.PrimitiveValue is double || item.PrimitiveValue is int)
                {
                    label = item.PrimitiveValue.ToString();
                }
                button.Label = (string)label;
                if (wasNew)
                {
                    button.Clicked = new NativeUIButtonClickedEventHandler(Button_Clicked);
                }
            });
        }

        /// <summary>
        /// Converts PrimitiveValue to a double: int 5 becomes 5.0, a numeric string is parsed with
        /// double.TryParse, an unparsable string gives 0, and null gives 0. Min, Max and Step take
        /// the description's values unless they are NaN, in which case they default to 0, 100 and
        /// 1.
        /// </summary>
        private void GetSliderContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            EnsureSlider(args, (NativeUISlider slider, bool wasNew) =>
            {
                slider.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
                slider.Tag = item;
                object value = item.PrimitiveValue;
                if (item.PrimitiveValue is double || item.PrimitiveValue is int)
                {
                    value = Convert.ToDouble(item.PrimitiveValue);
                }
                if (item.PrimitiveValue is string)
                {
                    double parsed = 0d;
                    double.TryParse((string)value, out parsed);
                    value = parsed;
                }
                if (value == null)
                {
                    value = 0d;
                }
                slider.Value = (double)value;
                if (!double.IsNaN(item.Min))
                {
                    slider.Min = item.Min;
                }
                else
                {
                    slider.Min = 0d;
                }
                if (!double.IsNaN(item.Max))
                {
                    slider.Max = item.Max;
                }
                else
                {
                    slider.Max = 100d;
                }
                if (!double.IsNaN(item.Step))
                {
                    slider.Step = item.Step;
                }
                else
                {
                    slider.Step = 1d;
                }
                if (wasNew)
                {
                    slider.ValueChanging = new NativeUISliderValueChangedEventHandler(Slider_ValueChanging);
                }
            });
        }

        /// <summary>
        /// The new value is written under DuringChange, so the description's change event does not
        /// rebuild the grid. The edit is then forwarded to the renderer.
        /// </summary>
        private void Slider_ValueChanging(object sender, NativeUISliderValueChangedEventArgs args)
        {
            NativeUISlider slider = (NativeUISlider)sender;
            PropertyEditorPropertyDescription item = (PropertyEditorPropertyDescription)slider.Tag;
            DuringChange = true;
            item.PrimitiveValue = slider.Value;
            DuringChange = false;
            OnPropertyEdited(item);
        }

        /// <summary>
        /// When the control now serves a different description, its change handler is detached
        /// before the data source and value are replaced. Those programmatic changes therefore do
        /// not come back through dd_Change; the handler is reattached afterwards. For the same
        /// description, only the shown value is synced, with int and double values turned into
        /// strings.
        /// </summary>
        private void GetDropDownContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            EnsureDropDown(args, (NativeUIDropDown dropDown, bool wasNew) =>
            {
                dropDown.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                if (dropDown.DesiredDisplayDensity != NativeUIDisplayDensity.Compact)
                {
                    dropDown.DesiredDisplayDensity = NativeUIDisplayDensity.Compact;
                }
                PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
                if (dropDown.Tag != (object)item)
                {
                    dropDown.SelectedValueChanged = null;
                    dropDown.Tag = item;
                    dropDown.Value = null;
                    dropDown.DataSource = ToDropDownDataSource(GetEnumNames(item));
                    if (item.PrimitiveValue != (object)dropDown.Value)
                    {
                        if (item.PrimitiveValue is double || item.PrimitiveValue is int)
                        {
                            dropDown.Value = item.PrimitiveValue.ToString();
                        }
                        else
                        {
                            dropDown.Value = (string)item.PrimitiveValue;
                        }
                    }
                    dropDown.SelectedValueChanged = new NativeUIDropDownSelectedValueChangedEventHandler(dd_Change);
                }
                else if (item.PrimitiveValue != (object)dropDown.Value)
                {
                    if (item.PrimitiveValue is double || item.PrimitiveValue is int)
                    {
                        dropDown.Value = item.PrimitiveValue.ToString();
                    }
                    else
                    {
                        dropDown.Value = (string)item.PrimitiveValue;
                    }
                }
                // A newly created control gets the handler if it still lacks one, and a fixed
                // background colour.
                if (wasNew)
                {
                    if (dropDown.SelectedValueChanged == null)
                    {
                        dropDown.SelectedValueChanged = new NativeUIDropDownSelectedValueChangedEventHandler(dd_Change);
                    }
                    dropDown.BackgroundColor = BrushUtil.FromArgb(255, 255, 255, 255);
                }
            });
        }

        private string[] ToDropDownDataSource(string[] v)
        {
            return v;
        }

        private string[] GetEnumNames(PropertyEditorPropertyDescription item)
        {
            return item.DropDownNames;
        }

        /// <summary>
        /// Writes the selection and calls OnChanged under DuringChange, then forwards the edit. The
        /// flag is cleared before OnPropertyEdited runs.
        /// </summary>
        private void dd_Change(object sender, NativeUIDropDownSelectedValueChangedEventArgs args)
        {
            NativeUIDropDown dropDown = (NativeUIDropDown)sender;
            PropertyEditorPropertyDescription item = (PropertyEditorPropertyDescription)dropDown.Tag;
            DuringChange = true;
            item.PrimitiveValue = dropDown.Value;
            item.OnChanged();
            DuringChange = false;
            OnPropertyEdited(item);
        }

        /// <summary>
        /// Parses the typed text according to the value type. For Number, "3.5" gives 3.5 and
        /// unparsable text gives 0. For DoubleCollection, the text is split on spaces, skipping
        /// empty and unparsable parts, so "1 2  x 3" gives [1, 2, 3]; a null value leaves the
        /// description unchanged. Any other type stores the raw text.
        /// </summary>
        private void Inp_Change(object sender, NativeUIInputChangingEventArgs args)
        {
            NativeUIInput input = (NativeUIInput)sender;
            PropertyEditorPropertyDescription item = (PropertyEditorPropertyDescription)input.Tag;
            DuringChange = true;
            if (item.ValueType == PropertyEditorValueType.Number)
            {
                double number = 0d;
                double.TryParse(input.Value, out number);
                item.PrimitiveValue = number;
            }
            else if (item.ValueType == PropertyEditorValueType.DoubleCollection)
            {
                if (input.Value != null)
                {
                    string[] parts = input.Value.Split(new char[] { ' ' });
                    List<double> values = new List<double>();
                    foreach (string part in parts)
                    {
                        if (!string.IsNullOrEmpty(part))
                        {
                            double number = 0d;
                            if (double.TryParse(part, out number))
                            {
                                values.Add(number);
                            }
                        }
                    }
                    item.PrimitiveValue = values.ToArray();
                }
            }
            else
            {
                item.PrimitiveValue = input.Value;
            }
            item.OnChanged();
            DuringChange = false;
            OnPropertyEdited(item);
        }

        /// <summary>
        /// The description's OnClicked runs under DuringChange, and then the edit is forwarded to
        /// the renderer.
        /// </summary>
        private void Button_Clicked(object sender, NativeUIButtonClickedEventArgs args)
        {
            PropertyEditorPropertyDescription item = (PropertyEditorPropertyDescription)((NativeUIButton)sender).Tag;
            DuringChange = true;
            item.OnClicked();
            DuringChange = false;
            OnPropertyEdited(item);
        }

        /// <summary>
        /// Does nothing until both Target and ComponentRenderer are set. It registers
        /// TargetPropertyUpdating once per renderer and serializes every description to JSON. The
        /// first time, the JSON goes out as a full overlay, with resolvers that return the view's
        /// container and Target. Later edits send it as a delta against that container.
        /// </summary>
        private void OnPropertyEdited(PropertyEditorPropertyDescription item)
        {
            if (Target != null && ComponentRenderer != null)
            {
                if (_newRenderer)
                {
                    _newRenderer = false;
                    ComponentRenderer.AddTargetPropertyUpdatingListener(TargetPropertyUpdating);
                }
                // Checked before _description is overwritten, so only the first edit that reaches
                // this point loads the overlay.
                bool isFirst = _description == null;
                _description = GetDescription();
                if (isFirst)
                {
                    View.GetContainer(Target, (object c) =>
                    {
                        ComponentRenderer.LoadJsonOverlay(_description, (string t) => (System.Windows.Controls.Panel)c, (string t) => Target);
                    });
                    return;
                }
                View.GetContainer(Target, (object c) =>
                {
                    ComponentRenderer.LoadJsonDelta(_description, (string t) => (System.Windows.Controls.Panel)c, false);
                });
            }
        }

        /// <summary>
        /// Listener registered with the renderer. It unwraps the horizontal source so that paths
        /// are checked against real descriptions rather than placeholders. Every description whose
        /// path matches, not just the first, gets OnTargetPropertyChanging. The renderer receives
        /// IsIndirectModeEnabled as the return value.
        /// </summary>
        private bool TargetPropertyUpdating(string propertyPath, object target, object newValue)
        {
            PropertyEditorPropertyDescriptionCollection properties = ActualProperties;
            if (properties is HorizontalPropertyEditorPanelDataSource)
            {
                properties = ((HorizontalPropertyEditorPanelDataSource)properties).InnerSource;
            }
            for (int i = 0; i < properties.Count; i++)
            {
                string path = properties[i].PropertyPath;
                if (PropertyPathsEqual(path, propertyPath))
                {
                    properties[i].OnTargetPropertyChanging(propertyPath, target, newValue);
                }
            }
            if (IsIndirectModeEnabled)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Compares two paths segment by segment after splitting on '.' and '['. Plain segments
        /// must match exactly. A bracketed segment in the first path matches when the other path's
        /// bracket text, with ']' removed, equals one of the names RemovePathCast extracts.
        /// Example: "Series[0 as Line].Brush" splits to Series, "0 as Line]", Brush and
        /// "Series[0].Brush" to Series, "0]", Brush; "0" is in ["0"], so the paths match.
        /// </summary>
        private bool PropertyPathsEqual(string path, string otherPath)
        {
            if (path == null && otherPath == null)
            {
                return true;
            }
            if (path == null)
            {
                return false;
            }
            if (otherPath == null)
            {
                return false;
            }
            string[] parts = path.Split(new char[] { '.', '[' }, StringSplitOptions.None);
            string[] otherParts = otherPath.Split(new char[] { '.', '[' }, StringSplitOptions.None);
            // Paths with different segment counts never match, so "a.b" does not match "a.b.c".
            if (parts.Length != otherParts.Length)
            {
                return false;
            }
            for (int i = 0; i < parts.Length; i++)
            {
                string part = parts[i];
                string otherPart = otherParts[i];
                if (part.Contains("]"))
                {
                    if (!otherPart.Contains("]"))
                    {
                        return false;
                    }
                    otherPart = otherPart.Replace("]", "");
                    if (!RemovePathCast(part).Contains(otherPart))
                    {
                        return false;
                    }
                }
                else if (!part.Equals(otherPart))
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Turns a bracket segment such as "A as X, B as Y]" into ["A", "B"]. For each
        /// comma-separated entry containing "as", the name is the trimmed text before the first
        /// "as". An entry without "as", such as a bare index, is kept whole, trimmed. A segment
        /// without ']' comes back as a one-element list.
        /// </summary>
        private List<string> RemovePathCast(string pathPart)
        {
            List<string> result = new List<string>();
            if (pathPart.Contains("]"))
            {
                pathPart = pathPart.Replace("]", "");
                foreach (string part in pathPart.Split(new char[] { ',' }))
                {
                    if (part.Contains("as"))
                    {
                        int index = part.IndexOf("as");
                        string name = part.Substring(0, index).Trim();
                        result.Add(name);
                    }
                    else
                    {
                        result.Add(part.Trim());
                    }
                }
                return result;
            }
            result.Add(pathPart);
            return result;
        }

        /// <summary>
        /// Builds the JSON for the renderer from the real descriptions, unwrapping the horizontal
        /// placeholders, using the actual context and DescriptionType. Returns null when nothing is
        /// bound.
        /// </summary>
        private string GetDescription()
        {
            if (ActualProperties == null)
            {
                return null;
            }
            PropertyEditorPropertyDescriptionCollection properties = ActualProperties;
            if (properties is HorizontalPropertyEditorPanelDataSource)
            {
                properties = ((HorizontalPropertyEditorPanelDataSource)properties).InnerSource;
            }
            PropertyEditorTreeTransformer builder = new PropertyEditorTreeTransformer(ActualDescriptionContext, DescriptionType);
            GetDescriptionHelper(properties, "", builder, DescriptionType);
            return builder.ToJson();
        }

        /// <summary>
        /// Walks the descriptions recursively and skips Button rows. A list of complex values
        /// recurses into each one with an indexed path such as Series[0] or Series[1], using that
        /// object's own description type. A single complex value recurses with its path appended
        /// directly to basePath; no separator is added here. Leaf values are added under their full
        /// path, except enum values that are null.
        /// </summary>
        private void GetDescriptionHelper(PropertyEditorPropertyDescriptionCollection props, string basePath, PropertyEditorTreeTransformer builder, string type)
        {
            for (int i = 0; i < props.Count; i++)
            {
                PropertyEditorPropertyDescription property = props[i];
                if (property.ValueType != PropertyEditorValueType.Button)
                {
                    if (property.ComplexValues != null && property.ComplexValues.Count > 0)
                    {
                        for (int j = 0; j < property.ComplexValues.Count; j++)
                        {
                            PropertyEditorDescriptionObject complexValue = property.ComplexValues[j];
                            string path = basePath + property.PropertyPath + "[" + j + "]";
                            GetDescriptionHelper(complexValue.Properties, path, builder, complexValue.DescriptionType);
                        }
                    }
                    else if (property.ComplexValue != null)
                    {
                        string path = basePath + property.PropertyPath;
                        GetDescriptionHelper(property.ComplexValue.Properties, path, builder, property.ComplexValue.DescriptionType);
                    }
                    else if (property.ValueType != PropertyEditorValueType.EnumValue || property.PrimitiveValue != null)
                    {
                        builder.AddValue(basePath + property.PropertyPath, property.PrimitiveValue, type);
                    }
                }
            }
        }

        private void GetMethodRefContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetEventRefContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetEnumContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetDropDownContent(column, args);
        }

        private void GetDateContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetDataRefContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetColorCollectionContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetColorContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetDoubleCollectionContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        private void GetCollectionContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetBrushCollectionContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        private void GetBrushContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            GetInputEditorContent(column, args);
        }

        /// <summary>
        /// Turns PrimitiveValue into a bool. Null shows unchecked, "true" and "false" strings are
        /// parsed, and positive ints or doubles become true. Parsed and positive values are written
        /// back under DuringChange, with its earlier value restored, so the write does not rebuild
        /// the grid. Zero or negative numbers are left as they are and show unchecked.
        /// </summary>
        private void GetBooleanContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
            EnsureCheckbox(args, (NativeUICheckbox chk, bool wasNew) =>
            {
                chk.VerticalAlignment = NativeUIComponentVerticalAlignment.Center;
                if (!chk.DisableRipple)
                {
                    chk.DisableRipple = true;
                }
                PropertyEditorPropertyDescription item = GetRowItem(column, args.DataRow, args.RowItem);
                object value = item.PrimitiveValue;
                if (value == null)
                {
                    value = false;
                }
                bool parsed;
                if (value is string && bool.TryParse((string)value, out parsed))
                {
                    value = parsed;
                    bool wasDuringChange = DuringChange;
                    DuringChange = true;
                    item.PrimitiveValue = value;
                    DuringChange = wasDuringChange;
                }
                if (value is int && (int)value > 0)
                {
                    value = true;
                    bool wasDuringChange = DuringChange;
                    DuringChange = true;
                    item.PrimitiveValue = value;
                    DuringChange = wasDuringChange;
                }
                if (value is double && (double)value > 0d)
                {
                    value = true;
                    bool wasDuringChange = DuringChange;
                    DuringChange = true;
                    item.PrimitiveValue = value;
                    DuringChange = wasDuringChange;
                }
                bool isChecked = value is bool && (bool)value;
                chk.IsChecked = isChecked;
                chk.Tag = item;
                if (wasNew)
                {
                    chk.Change = new NativeUICheckboxChangeEventHandler(Chk_Change);
                }
            });
        }

        /// <summary>
        /// In horizontal mode, maps a cell to a description. Items per row is half the column
        /// count, and the column at position p covers item floor(p/2) of its row. With 6 columns,
        /// row 1 and column 4 give 1*3 + 2 = 5. An index past the last description, as in a partly
        /// filled last row, gives null. In vertical mode, the row object itself is returned.
        /// </summary>
        private PropertyEditorPropertyDescription GetRowItem(PropertyEditorPanelColumnDefinition c, int row, object rowItem)
        {
            if (IsHorizontal)
            {
                IList inner = ((HorizontalPropertyEditorPanelDataSource)ActualProperties).InnerSource;
                int itemsPerRow = (int)(Columns.Count / 2d);
                int rowStart = row * itemsPerRow;
                int index = GetColumnIndex(c);
                index = (int)Math.Floor(index / 2d) + rowStart;
                if (index > inner.Count - 1)
                {
                    return null;
                }
                return (PropertyEditorPropertyDescription)inner[index];
            }
            return (PropertyEditorPropertyDescription)rowItem;
        }

        /// <summary>
        /// Only columns built by CalculateColumns are in the map, and the dictionary indexer throws
        /// for any other column.
        /// </summary>
        private int GetColumnIndex(PropertyEditorPanelColumnDefinition c)
        {
            return _indexMap[c];
        }

        /// <summary>
        /// Stores the checkbox state as a bool, calls OnChanged, then forwards the edit.
        /// </summary>
        private void Chk_Change(object sender, NativeUICheckboxChangeEventArgs args)
        {
            NativeUICheckbox chk = (NativeUICheckbox)sender;
            PropertyEditorPropertyDescription item = (PropertyEditorPropertyDescription)chk.Tag;
            DuringChange = true;
            item.PrimitiveValue = chk.IsChecked;
            item.OnChanged();
            DuringChange = false;
            OnPropertyEdited(item);
        }

        private void GetArrayContent(PropertyEditorPanelColumnDefinition column, PropertyEditorPanelTemplateCellUpdatingEventArgs args)
        {
        }

        /// <summary>
        /// Forwards change notifications to the bound data source. ActualItemsSource is only built
        /// after a grid is supplied, which is why the Grid check comes first.
        /// </summary>
        public void NotifySetItem(int index, object oldItem, object newItem)
        {
            if (Grid != null)
            {
                ((ISupportsDataChangeNotifications)ActualItemsSource).NotifySetItem(index, oldItem, newItem);
            }
        }

        public void NotifyClearItems()
        {
            if (Grid != null)
            {
                ((ISupportsDataChangeNotifications)ActualItemsSource).NotifyClearItems();
            }
        }

        public void NotifyInsertItem(int index, object newItem)
        {
            if (Grid != null)
            {
                ((ISupportsDataChangeNotifications)ActualItemsSource).NotifyInsertItem(index, newItem);
            }
        }

        public void NotifyRemoveItem(int index, object oldItem)
        {
            if (Grid != null)
            {
                ((ISupportsDataChangeNotifications)ActualItemsSource).NotifyRemoveItem(index, oldItem);
            }
        }

        /// <summary>
        /// The setter notifies on every assignment, even of the same context, so the ActualContext
        /// case runs again each time.
        /// </summary>
        [JsonAPISuppressWidgetMember]
        public TypeDescriptionContext ActualDescriptionContext
        {
            get
            {
                return _actualDescriptionContext;
            }
            private set
            {
                TypeDescriptionContext oldValue = _actualDescriptionContext;
                _actualDescriptionContext = value;
                OnPropertyChanged(ActualContextPropertyName, oldValue, _actualDescriptionContext);
            }
        }

        [JsonAPITreatAsRef]
        public TypeDescriptionContext DescriptionContext
        {
            get
            {
                return _descriptionContext;
            }
            set
            {
                TypeDescriptionContext oldValue = _descriptionContext;
                _descriptionContext = value;
                OnPropertyChanged(DescriptionContextPropertyName, oldValue, _descriptionContext);
            }
        }

        /// <summary>
        /// Notifies on every assignment. Reassigning the same renderer still detaches the listener
        /// and marks it to be registered again on the next edit.
        /// </summary>
        [JsonAPITreatAsRef]
        public ComponentRenderer ComponentRenderer
        {
            get
            {
                return _componentRenderer;
            }
            set
            {
                ComponentRenderer oldValue = _componentRenderer;
                _componentRenderer = value;
                OnPropertyChanged(ComponentRendererPropertyName, oldValue, _componentRenderer);
            }
        }

        /// <summary>
        /// Assigning a target can bring in the default renderer through the Target case.
        /// </summary>
        [JsonAPITreatAsRef]
        public object Target
        {
            get
            {
                return _target;
            }
            set
            {
                object oldValue = _target;
                _target = value;
                OnPropertyChanged(TargetPropertyName, oldValue, _target);
            }
        }

        public string DescriptionType
        {
            get
            {
                return _descriptionType;
            }
            set
            {
                string oldValue = _descriptionType;
                _descriptionType = value;
                OnPropertyChanged(DescriptionTypePropertyName, oldValue, _descriptionType);
            }
        }

        /// <summary>
        /// Notifies on every assignment. The IsHorizontal case then wraps or unwraps
        /// ActualProperties to match.
        /// </summary>
        public bool IsHorizontal
        {
            get
            {
                return _isHorizontal;
            }
            set
            {
                bool oldValue = _isHorizontal;
                _isHorizontal = value;
                OnPropertyChanged(IsHorizontalPropertyName, oldValue, _isHorizontal);
            }
        }

        public bool IsWrappingEnabled
        {
            get
            {
                return _isWrappingEnabled;
            }
            set
            {
                bool oldValue = _isWrappingEnabled;
                _isWrappingEnabled = value;
                OnPropertyChanged(IsWrappingEnabledPropertyName, oldValue, _isWrappingEnabled);
            }
        }

        public bool IsIndirectModeEnabled
        {
            get
            {
                return _isIndirectModeEnabled;
            }
            set
            {
                bool oldValue = _isIndirectModeEnabled;
                _isIndirectModeEnabled = value;
                OnPropertyChanged(IsIndirectModeEnabledPropertyName, oldValue, _isIndirectModeEnabled);
            }
        }

        /// <summary>
        /// Only a different brush reference queues a rebind.
        /// </summary>
        public Brush BackgroundColor
        {
            get
            {
                return _BackgroundColor;
            }
            set
            {
                Brush oldValue = _BackgroundColor;
                _BackgroundColor = value;
                if (oldValue != _BackgroundColor)
                {
                    OnPropertyChanged(BackgroundColorPropertyName, oldValue, value);
                }
            }
        }

        public Brush TextColor
        {
            get
            {
                return _TextColor;
            }
            set
            {
                Brush oldValue = _TextColor;
                _TextColor = value;
                if (oldValue != _TextColor)
                {
                    OnPropertyChanged(TextColorPropertyName, oldValue, value);
                }
            }
        }

        private void CacheRecordCount()
        {
            IDataSource dataSource = ActualItemsSource;
            if (dataSource != null)
            {
                if (dataSource.ActualSchema == null)
                {
                    cachedRecordCount = -1;
                    return;
                }
                cachedRecordCount = ((IDataSourceSupportsCount)dataSource).ActualCount;
                return;
            }
            cachedRecordCount = -1;
        }
    }
}
