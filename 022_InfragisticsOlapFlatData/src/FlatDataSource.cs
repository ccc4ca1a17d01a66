/*
 * Builds an OLAP cube over a flat in-memory sequence of same-typed objects. The constructors
 * record the item source and its element type and seed the options with a cube name. Dimension and
 * measure descriptor collections, filled by hand, by GenerateCube or by an adapter, describe how
 * item properties map to hierarchies, levels and measures. Before asynchronous initialization the
 * adapter may fill the items, empty dimensions are pruned, and the descriptors become cube
 * metadata on the shared FlatDataSourceOptions. Public events let handlers adjust descriptors and
 * supply measure aggregates, and a nested type converter supports designer code generation.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using System.Data.Common;
using System.Reflection;
using System.Windows.Forms;
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.FlatDataProvider;
using Infragistics.Olap.FlatData.Adapters;
using Infragistics.Olap.FlatData.Internal;
using Data = Infragistics.Olap.Core.Data;
using Utils = Infragistics.Olap.FlatData.Internal.Utils;

namespace Infragistics.Olap.FlatData
{
	/// <summary>
	/// Points designers at the nested converter, which recreates serialized instances through the
	/// four-argument adapter constructor.
	/// </summary>
	[TypeConverter(typeof(FlatDataSource.FlatDataSourceTypeConverter))]
    public class FlatDataSource : OlapDataSource
    {
        /// <summary>
        /// The descriptor collections and the aggregator below start null and are created on first
        /// access by their properties.
        /// </summary>
        private IEnumerable itemSource;
        private Type itemType;
        private DimensionDescriptorsCollection dimensionDescriptors;
        private MeasureDescriptorsCollection measureDescriptors;
        private MeasureAggregator measureAggregator;
        #region InitializeOlapAxisElementDescriptor

        public event InitializeOlapAxisElementDescriptorHandler InitializeOlapAxisElementDescriptor;
        /// <summary>
        /// Raises the event only when at least one handler is subscribed; the other On methods in
        /// this class follow the same pattern.
        /// </summary>
        protected internal void OnInitializeOlapAxisElementDescriptor(InitializeOlapAxisElementDescriptorEventArgs e)
        {
            if (this.InitializeOlapAxisElementDescriptor != null)
            {
                this.InitializeOlapAxisElementDescriptor(this, e);
            }
        }
        #endregion

        #region InitializeHierarchyDescriptor

        public event InitializeHierarchyDescriptorHandler InitializeHierarchyDescriptor;
        protected internal void OnInitializeHierarchyDescriptor(InitializeHierarchyDescriptorEventArgs e)
        {
            if (this.InitializeHierarchyDescriptor != null)
            {
                this.InitializeHierarchyDescriptor(this, e);
            }
        }
        #endregion

        #region InitializeMeasureDescriptor

        public event InitializeMeasureDescriptorHandler InitializeMeasureDescriptor;
        protected internal void OnInitializeMeasureDescriptor(InitializeMeasureDescriptorEventArgs e)
        {
            if (this.InitializeMeasureDescriptor != null)
            {
                this.InitializeMeasureDescriptor(this, e);
            }
        }
        #endregion

        #region AggregateMeasure

        public event AggregateMeasureHandler AggregateMeasure;
        /// <summary>
        /// Handlers receive the cell's items and descriptor and can supply their own Value for that
        /// cell.
        /// </summary>
        protected internal void OnAggregateMeasure(AggregateMeasureEventArgs e)
        {
            if (this.AggregateMeasure != null)
            {
                this.AggregateMeasure(this, e);
            }
        }
        #endregion

        /// <summary>
        /// The parameterless form skips item verification because there are no items yet; settings
        /// default to a new FlatDataSourceInitialSettings when null.
        /// </summary>
        public FlatDataSource(FlatDataSourceInitialSettings settings = null)
            : this(null, null, settings != null ? settings : new FlatDataSourceInitialSettings(), false)
        {
        }
        /// <summary>
        /// Verifies the items and infers the element type from the first item when itemType is
        /// null.
        /// </summary>
        public FlatDataSource(IEnumerable itemSource, Type itemType = null)
            : this(itemSource, itemType, new FlatDataSourceInitialSettings())
        {
        }
        public FlatDataSource(IEnumerable itemSource, Type itemType, FlatDataSourceInitialSettings settings)
            : this(itemSource, itemType, settings, true)
        {
        }
        /// <summary>
        /// Order matters: verification runs before the type is inferred, so a mixed or
        /// null-containing source throws before anything is stored. When itemType is still null,
        /// GetItemType uses the first item, and an empty source leaves it null. InitializeOptions
        /// then names the cube from these values.
        /// </summary>
        internal FlatDataSource(IEnumerable itemSource, Type itemType, FlatDataSourceInitialSettings settings, bool verifyItemSource)
            : base(settings)
        {
            if (verifyItemSource)
                this.VerifyItemSource(itemSource, itemType);

            if (itemType == null && itemSource != null)
                itemType = this.GetItemType(itemSource);

            this.itemSource = itemSource;
            this.itemType = itemType;
            this.InitializeOptions(settings, this.itemSource, this.itemType);
        }
        internal void InitializeOptions(FlatDataSourceInitialSettings settings, IEnumerable itemSource, Type itemType)
        {
            // The cube name is DefaultDimensionName when set, otherwise the item type's Name,
            // otherwise empty. The adapter constructor reaches this through this(settings) before
            // DefaultDimensionName is assigned and with no items, so the name is empty there;
            // OnBeforeInitializeAsync later overwrites Cube.
            string name = !string.IsNullOrEmpty(this.DefaultDimensionName) ? this.DefaultDimensionName : itemType != null ? itemType.Name : string.Empty;

            // Requires settings.Options to be a FlatDataSourceOptions, which is what the
            // FlatDataSourceInitialSettings constructor creates.
            FlatDataSourceOptions options = settings.Options as FlatDataSourceOptions;
            options.ItemsSource = itemSource;
            options.Cube = name;

            // Any existing metadata is replaced with a bare cube entry carrying only the name;
            // dimensions and measures are added later by CreateMetadata.
            options.DataSourceMetadata = new DataSourceMetadata();
            options.DataSourceMetadata.CubeMetadata = new CubeMetadata();
            options.DataSourceMetadata.CubeMetadata.Caption = name;
            options.DataSourceMetadata.CubeMetadata.Name = name;
        }

        /// <summary>
        /// Creates new instance of the <see cref="FlatDataSource"/> that is based on specific custom adapter.
        /// </summary>
        /// <param name="adapter">Data source adapter</param>
        /// <param name="displayName">Display name for the data source</param>
        /// <param name="defaultDimensionName">Default dimension name, which will contain generated members combined from all items.</param>
        /// <param name="settings">Initial settings for the data source.</param>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public FlatDataSource(FlatDataSourceAdapterBase adapter, string displayName = null, string defaultDimensionName = null, FlatDataSourceInitialSettings settings = null)
            : this(settings)
        {
            // The adapter is mandatory. Items are not loaded here; VerifyAdapter loads them during
            // initialization while ItemSource is still null.
            if (adapter == null) throw new ArgumentNullException("adapter");
            this.Adapter = adapter;
            this.DisplayName = displayName;
            this.DefaultDimensionName = defaultDimensionName;
        }

        /// <summary>
        /// Set by the adapter constructor or copied in from GenerateCube parameters; read from
        /// outside only through GetDefaultDimensionName.
        /// </summary>
        private string DefaultDimensionName { get; set; }
        [Browsable(false), EditorBrowsable(EditorBrowsableState.Never)]
        public string GetDefaultDimensionName()
        {
            return this.DefaultDimensionName;
        }
        /// <summary>
        /// Enumerates at most one element. Returns null for a null or empty source, and also when
        /// the first element itself is null.
        /// </summary>
        internal static object GetFirstItem(IEnumerable itemSource)
        {
            if (itemSource == null)
                return null;

            object tuple = null;
            foreach (var item in itemSource)
            {
                tuple = item;
                break;
            }

            return tuple;
        }
        /// <summary>
        /// The element type comes from the first item only; a null or empty source yields null.
        /// </summary>
        internal Type GetItemType(IEnumerable itemSource)
        {
            object tuple = GetFirstItem(itemSource);
            if (tuple == null)
                return null;

            return tuple.GetType();
        }

        /// <summary>
        /// Every item must be non-null and of exactly the same runtime type: the given itemType, or
        /// the first item's type when none is given. A subclass instance therefore counts as a
        /// mismatch; for example, with itemType object, any concrete item throws. The whole source
        /// is enumerated once.
        /// </summary>
        private void VerifyItemSource(IEnumerable itemSource, Type itemType)
        {
            if (itemSource == null) throw new ArgumentNullException("itemSource");

            foreach (var item in itemSource)
            {
                Type currentItemType = item != null ? item.GetType() : null;

                if (currentItemType == null)
                    throw new Exception(Infragistics.Shared.SR.GetString("FlatDataSource_Exception_NullItem"));

                if (itemType == null)
                {
                    itemType = currentItemType;
                }
                else if (currentItemType != itemType)
                {
                    throw new Exception(
                        Infragistics.Shared.SR.GetString("FlatDataSource_Exception_TypeMismatch", currentItemType.FullName, itemType.FullName));
                }
            }
        }
        /// <summary>
        /// Creates the provider over the flat options and registers one cube named after this
        /// instance's runtime type, the same name OnBeforeInitializeAsync assigns to options.Cube.
        /// Reading FlatDataOptions also fills in a default cube name when Cube is empty.
        /// </summary>
        internal override OlapDataSourceInternal CreateDataSourceInternal(InitialSettings settings)
        {
            FlatDataSourceInitialSettings flatSettings = settings as FlatDataSourceInitialSettings;
            FlatDataSourceInternal internalDataSource = new FlatDataSourceInternal(flatSettings != null ? flatSettings.FlatDataOptions : null);
            Data.Cube cube = new Data.Cube();
            cube.Name = this.GetType().Name;
            internalDataSource.Cubes.Add(cube);

            return internalDataSource;
        }

        /// <summary>
        /// Synchronizes the default dimension name in both directions. A name set only on this
        /// instance is copied into the parameters, and a name set only in the parameters is stored
        /// here. When both are set, each keeps its own. CubeGenerator then builds descriptors for
        /// this instance.
        /// </summary>
        public void GenerateCube(CubeGenerationParameters parameters = null)
        {
            if (parameters == null)
                parameters = new CubeGenerationParameters();

            if (string.IsNullOrEmpty(parameters.DefaultDimensionName) && !string.IsNullOrEmpty(this.DefaultDimensionName))
            {
                parameters.DefaultDimensionName = this.DefaultDimensionName;
            }
            else if (!string.IsNullOrEmpty(parameters.DefaultDimensionName) && string.IsNullOrEmpty(this.DefaultDimensionName))
            {
                this.DefaultDimensionName = parameters.DefaultDimensionName;
            }

            CubeGenerator generator = new CubeGenerator(this);
            generator.GenerateCube(parameters);
        }

        /// <summary>
        /// Rebuilds the cube metadata from scratch. It prunes dimensions that have no hierarchies,
        /// then asks each remaining dimension and each measure descriptor for its metadata, in
        /// collection order. Caption and name come from options.Cube, which the caller sets first.
        /// </summary>
        private void CreateMetadata(string cubeName, FlatDataSourceInitialSettings settings)
        {
            FlatDataSource thisObj = this;

            FlatDataSourceOptions options = settings.Options as FlatDataSourceOptions;
            options.DataSourceMetadata = new DataSourceMetadata();
            options.DataSourceMetadata.CubeMetadata = new CubeMetadata { Caption = options.Cube, Name = options.Cube };

            CubeMetadata cube = options.DataSourceMetadata.CubeMetadata;
            cube.DimensionsMetadata = new ArrayListCollection<DimensionMetadata>();
            cube.MeasuresDimensionMetadata = new MeasuresDimensionMetadata();
            cube.MeasuresDimensionMetadata.MeasuresMetadata = new ArrayListCollection<MeasureMetadata>();

            // Pruning changes the public DimensionDescriptors collection, so dimensions without
            // hierarchies are gone after initialization.
            this.CleanDimensionDescriptors(thisObj.DimensionDescriptors);

            foreach (var dim in thisObj.DimensionDescriptors)
            {
                DimensionMetadata dimensionMetadata = dim.CreateMetadata();
                cube.DimensionsMetadata.Add(dimensionMetadata);
            }

            foreach (var measure in thisObj.MeasureDescriptors)
            {
                MeasureMetadata measureMetadata = measure.CreateMetadata();
                cube.MeasuresDimensionMetadata.MeasuresMetadata.Add(measureMetadata);
            }
        }

        /// <summary>
        /// Runs before the asynchronous load, in this order. The adapter fills items first, since
        /// IsEmpty checks ItemSource. The emptiness check may then throw. The cube is renamed to
        /// the runtime type name, matching CreateDataSourceInternal. Finally, metadata is built.
        /// </summary>
        protected override void OnBeforeInitializeAsync()
        {
            this.VerifyAdapter();

            if (this.IsEmpty)
                throw new Exception(Infragistics.Shared.SR.GetString("FlatDataSource_Exception_IsEmpty"));

            FlatDataSourceOptions options = (this.GetInitialSettings() as FlatDataSourceInitialSettings).Options as FlatDataSourceOptions;
            options.Cube = this.GetType().Name;

            this.CreateMetadata(options.Cube, this.GetInitialSettings() as FlatDataSourceInitialSettings);
        }

        /// <summary>
        /// Works on a snapshot list. Dimensions that have hierarchies are dropped from the
        /// snapshot, leaving only the empty ones, which are then removed from the live collection
        /// by name. Editing the copy keeps the live collection unchanged while it is being
        /// enumerated.
        /// </summary>
        private void CleanDimensionDescriptors(DimensionDescriptorsCollection dimensions)
        {
            List<DimensionDescriptor> cleanDimensions = new List<DimensionDescriptor>(dimensions);

            for (int i = cleanDimensions.Count - 1; i >= 0; i--)
            {
                if (cleanDimensions[i].HierarchyDescriptors.Count > 0)
                {
                    cleanDimensions.RemoveAt(i);
                }
            }

            foreach (var dimensionDescriptor in cleanDimensions)
            {
                dimensions.Remove(dimensionDescriptor.Name);
            }
        }

        /// <summary>
        /// Initialization requires cube metadata, which OnBeforeInitializeAsync creates; missing
        /// metadata throws.
        /// </summary>
        protected override void VerifyCanInitialize()
        {
            DataSourceMetadata metadata = (this.settings as FlatDataSourceInitialSettings).FlatDataOptions.DataSourceMetadata;
            if (metadata == null || metadata.CubeMetadata == null)
            {
                throw new Exception(Infragistics.Shared.SR.GetString("FlatDataSource_Exception_NoCube"));
            }
        }
        /// <summary>
        /// The cube cannot be chosen by callers, so any attempt to set it throws.
        /// </summary>
        protected override void VerifyCanSetCube()
        {
            throw new Exception(Infragistics.Shared.SR.GetString("FlatDataSource_Exception_CannotSetCube"));
        }

        /// <summary>
        /// IsEmpty and SortLevels read the backing field directly, so they see null until this
        /// getter has run once.
        /// </summary>
        public DimensionDescriptorsCollection DimensionDescriptors
        {
            get
            {
                if (this.dimensionDescriptors == null)
                {
                    this.dimensionDescriptors = new DimensionDescriptorsCollection(this);
                }

                return this.dimensionDescriptors;
            }
        }

        public MeasureDescriptorsCollection MeasureDescriptors
        {
            get
            {
                if (this.measureDescriptors == null)
                {
                    this.measureDescriptors = new MeasureDescriptorsCollection(this);
                }

                return this.measureDescriptors;
            }
        }

        /// <summary>
        /// VerifyAdapter uses a null ItemSource to decide whether the adapter should fill it.
        /// </summary>
        public IEnumerable ItemSource
        {
            get { return this.itemSource; }
            internal set { this.itemSource = value; }
        }

        public Type ItemType
        {
            get { return this.itemType; }
            internal set { this.itemType = value; }
        }

        /// <summary>
        /// Returns underlying adapter for the data source.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public FlatDataSourceAdapterBase Adapter { get; internal set; }
        /// <summary>
        /// Fills items through the adapter only when an adapter exists and no items are present
        /// yet; a source given items directly never calls the adapter.
        /// </summary>
        private void VerifyAdapter()
        {
            FlatDataSourceAdapterBase adapter = this.Adapter;
            if (adapter == null)
                return;

            if (this.itemSource != null)
                return;

            adapter.Fill(this, null, null);
        }

        /// <summary>
        /// True when there are no items, when no dimension descriptors exist, or when no dimension
        /// has a hierarchy and there are no measures. One hierarchy or one measure is enough to
        /// count as non-empty; for example, zero hierarchies plus two measures gives false.
        /// </summary>
        private bool IsEmpty
        {
            get
            {
                if (this.itemSource == null)
                    return true;

                if (this.dimensionDescriptors == null || this.dimensionDescriptors.Count == 0)
                    return true;

                DimensionDescriptorsCollection dimensions = this.DimensionDescriptors;
                bool hierarchyAvailable = false;

                foreach (var item in dimensions)
                {
                    if (item.HierarchyDescriptors.Count > 0)
                    {
                        hierarchyAvailable = true;
                        break;
                    }
                }

                bool isValid = this.MeasureDescriptors.Count > 0;

                return !hierarchyAvailable && !isValid;
            }
        }
        public static bool IsNumericType(Type type)
        {
            return Utils.IsNumericType(type);
        }
        /// <summary>
        /// Created on first use with a back-reference to this source and reused afterwards.
        /// </summary>
        internal MeasureAggregator MeasureAggregator
        {
            get
            {
                if (this.measureAggregator == null)
                {
                    this.measureAggregator = new MeasureAggregator(this);
                }

                return this.measureAggregator;
            }
        }

        /// <summary>
        /// Replaces every level sort entry on the view with one entry per descriptor level, in
        /// dimension, hierarchy, level order, using unique names such as [Sales].[Region].[City].
        /// Each entry gets PrioritizedLevelSorting regardless of the behavior argument, and the
        /// given direction. With no dimension descriptors the view is left untouched.
        /// </summary>
        protected internal override void SortLevels(TableView tableView, ListSortDirection direction = ListSortDirection.Ascending, LevelSortBehavior behavior = LevelSortBehavior.None)
        {
            if (this.dimensionDescriptors == null || this.dimensionDescriptors.Count == 0)
                return;

            List<string> allLevels = new List<string>();
            foreach (var dimension in this.dimensionDescriptors)
            {
                string dimensionName = dimension.Name;
                foreach (var hierarchy in dimension.HierarchyDescriptors)
                {
                    string hierarchyName = hierarchy.Name;
                    foreach (var level in hierarchy.LevelDescriptors)
                    {
                        string levelName = level.Name;
                        allLevels.Add(String.Format("[{0}].[{1}].[{2}]", dimensionName, hierarchyName, levelName));
                    }
                }
            }

            tableView.LevelSortDirections.Clear();
            behavior = LevelSortBehavior.PrioritizedLevelSorting;
            foreach (var level in allLevels)
            {
                LevelSortDirection dir = new LevelSortDirection();
                dir.LevelUniqueName = level;
                dir.SortDirection = direction;
                dir.SortBehavior = behavior;
                tableView.LevelSortDirections.Add(dir);
            }
        }

        ///<summary>
        /// Triggers data refresh in the ItemsSource. If control parameter is passed,
        /// the refresh action will be scheduled on the thread on which the control was created.
        /// If the control is not specified, the refresh action will be performed instantly
        /// on the calling thread.
        ///</summary>
        ///<param name="control">Control which will be used for synchronization</param>
        public void RefreshItemSourceAsync(Control control = null)
        {
            this.ResetDataSourceInternal();
            this.InitializeAsync(control);
        }

        public sealed class FlatDataSourceTypeConverter : TypeConverter
        {
            public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
            {
                // Used for design time code generation.
                if (destinationType == typeof(InstanceDescriptor))
                {
                    return true;
                }

                return base.CanConvertTo(context, destinationType);
            }

            /// <summary>
            /// Produces an InstanceDescriptor for the adapter constructor, passing the current
            /// adapter, display name, default dimension name and initial settings in that parameter
            /// order. The constructor is looked up on the runtime type, so a derived type without a
            /// matching four-argument constructor falls back to the base conversion.
            /// </summary>
            public override object ConvertTo(ITypeDescriptorContext context, System.Globalization.CultureInfo culture, object value, Type destinationType)
            {
                if (destinationType == null)
                {
                    throw new System.ArgumentNullException(Infragistics.Shared.SR.GetString("LE_ArgumentNullException_20"));
                }

                // Used for design time code generation.
                if (destinationType == typeof(InstanceDescriptor) && value is FlatDataSource)
                {
                    FlatDataSource gridModel = (FlatDataSource)value;

                    ConstructorInfo ci;
                    List<Type> typeList = new List<Type>();
                    List<object> paramList = new List<object>();

                    typeList.Add(typeof(FlatDataSourceAdapterBase));
                    typeList.Add(typeof(string));
                    typeList.Add(typeof(string));
                    typeList.Add(typeof(FlatDataSourceInitialSettings));

                    paramList.Add(gridModel.Adapter);
                    paramList.Add(gridModel.DisplayName);
                    paramList.Add(gridModel.DefaultDimensionName);
                    paramList.Add(gridModel.GetInitialSettings());

                    ci = gridModel.GetType().GetConstructor(typeList.ToArray());

                    if (ci != null)
                    {
                        bool isComplete = true;
                        return new InstanceDescriptor(ci, paramList.ToArray(), isComplete);
                    }
                }

                return base.ConvertTo(context, culture, value, destinationType);
            }
        }
    }
}
