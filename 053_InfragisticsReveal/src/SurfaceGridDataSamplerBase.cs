/*
 * Adapts an arbitrary data collection into a SurfaceGrid and exposes the grid's points as an
 * enumerable of XYZ with property and collection change notifications. Every property setter
 * stores a value only when it differs from the current one, then calls OnPropertyUpdated, which
 * reacts by property name. Setting ItemsSource or a member path re-registers columns on the
 * FastItemsSource; each new column assignment re-enters OnPropertyUpdated and is pushed into the
 * SurfaceGrid. Any change in the grid's own collection is relayed as a single Reset.
 */
using System.Collections;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Linq;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal
{
    public abstract class SurfaceGridDataSamplerBase : IEnumerable<XYZ>, INotifyCollectionChanged, INotifyPropertyChanged
    {
        public SurfaceGridDataSamplerBase()
        {
            // The grid must exist and be subscribed before FastItemsSource is assigned, because
            // that assignment reaches OnPropertyUpdated, which writes SurfaceGrid.FastItemsSource
            // and would throw on a null grid.
            this.SurfaceGrid = new SurfaceGrid();
            this.SurfaceGrid.CollectionChanged += HandleSurfaceGridCollectionChanged;

            // Goes through the private setter, so the grid receives this source at once; the X, Y
            // and Z columns stay null until ItemsSource or a member path is set. OnPropertyUpdated
            // is virtual, so an override runs here before any derived constructor body.
            this.FastItemsSource = new FastItemsSource();
        }

        #region Public properties
        private const string ItemsSourcePropertyName = "ItemsSource";
        private IEnumerable _ItemsSource;
        /// <summary>
        /// Gets or sets the <see cref="System.Collections.IEnumerable"/>used by the sampler to populate its FastItemsSource.
        /// </summary>
        public IEnumerable ItemsSource
        {
            get { return _ItemsSource; }
            set
            {
                // Compared by reference, so assigning the same collection instance again does not
                // re-register any column.
                if (value != this.ItemsSource)
                {
                    var oldValue = this.ItemsSource;
                    _ItemsSource = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<IEnumerable>(ItemsSourcePropertyName, oldValue,
                        this.ItemsSource));
                }
            }
        }


        private const string XMemberPathPropertyName = "XMemberPath";
        private string _XMemberPath;
        /// <summary>
        /// Gets or sets the member path used to retrieve the values from the <see cref="ItemsSource"/> and use them 
        /// as the X values of the corresponding points in the SurfaceGrid 
        /// </summary>
        public string XMemberPath
        {
            get { return _XMemberPath; }
            set
            {
                // String inequality compares contents, so assigning an equal path is a no-op and
                // keeps the existing column.
                if (value != this.XMemberPath)
                {
                    var oldValue = this.XMemberPath;
                    _XMemberPath = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<string>(XMemberPathPropertyName, oldValue,
                        this.XMemberPath));
                }
            }
        }


        private const string YMemberPathPropertyName = "YMemberPath";
        private string _YMemberPath;
        /// <summary>
        /// Gets or sets the member path used to retrieve the values from the <see cref="ItemsSource"/>    
        /// and use them as the Y values of the corresponding points in the SurfaceGrid.
        /// </summary>
        public string YMemberPath
        {
            get { return _YMemberPath; }
            set
            {
                if (value != this.YMemberPath)
                {
                    var oldValue = this.YMemberPath;
                    _YMemberPath = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<string>(YMemberPathPropertyName, oldValue,
                        this.YMemberPath));
                }
            }
        }


        private const string ZMemberPathPropertyName = "ZMemberPath";
        private string _ZMemberPath;
        /// <summary>
        /// Gets or sets the member path used to retrieve the values from the <see cref="ItemsSource"/>    
        /// and use them as the Z values of the corresponding points in the SurfaceGrid.
        /// </summary>
        public string ZMemberPath
        {
            get { return _ZMemberPath; }
            set
            {
                if (value != this.ZMemberPath)
                {
                    var oldValue = this.ZMemberPath;
                    _ZMemberPath = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<string>(ZMemberPathPropertyName, oldValue,
                        this.ZMemberPath));
                }
            }
        }


        private const string FastItemsSourcePropertyName = "FastItemsSource";
        private FastItemsSource _FastItemsSource;
        /// <summary>
        /// Private and assigned only in the constructor, so the FastItemsSource case in
        /// OnPropertyUpdated runs once per instance.
        /// </summary>
        private FastItemsSource FastItemsSource
        {
            get { return _FastItemsSource; }
            set
            {
                if (value != this.FastItemsSource)
                {
                    var oldValue = this.FastItemsSource;
                    _FastItemsSource = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<FastItemsSource>(FastItemsSourcePropertyName,
                        oldValue, this.FastItemsSource));
                }
            }
        }


        private const string XColumnPropertyName = "XColumn";
        private IFastItemColumn<double> _XColumn;
        /// <summary>
        /// The IFastItemColumn representing the X coordinates in the <see cref="FastItemsSource"/>.
        /// </summary>
        public IFastItemColumn<double> XColumn
        {
            get { return _XColumn; }
            // A column assigned here directly goes to the grid without being registered; the next
            // ItemsSource or XMemberPath change deregisters whatever this holds.
            set
            {
                if (value != this.XColumn)
                {
                    var oldValue = this.XColumn;
                    _XColumn = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<IFastItemColumn<double>>(XColumnPropertyName,
                        oldValue, this.XColumn));
                }
            }
        }


        private const string YColumnPropertyName = "YColumn";
        private IFastItemColumn<double> _YColumn;
        /// <summary>
        /// The IFastItemColumn representing the Y coordinates in the <see cref="FastItemsSource"/>.
        /// </summary>
        public IFastItemColumn<double> YColumn
        {
            get { return _YColumn; }
            set
            {
                if (value != this.YColumn)
                {
                    var oldValue = this.YColumn;
                    _YColumn = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<IFastItemColumn<double>>(YColumnPropertyName,
                        oldValue,
                        this.YColumn));
                }
            }
        }


        private const string ZColumnPropertyName = "ZColumn";
        private IFastItemColumn<double> _ZColumn;
        /// <summary>
        /// The IFastItemColumn representing the Z coordinates in the <see cref="FastItemsSource"/>.
        /// </summary>
        public IFastItemColumn<double> ZColumn
        {
            get { return _ZColumn; }
            set
            {
                if (value != this.ZColumn)
                {
                    var oldValue = this.ZColumn;
                    _ZColumn = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<IFastItemColumn<double>>(ZColumnPropertyName,
                        oldValue,
                        this.ZColumn));
                }
            }
        }
        #endregion

        #region Private properties - internal mechanics


        private const string SurfaceGridPropertyName = "SurfaceGrid";
        private SurfaceGrid _SurfaceGrid;
        /// <summary>
        /// The setter is private and used only in the constructor, so the CollectionChanged
        /// subscription made there always belongs to the current grid.
        /// </summary>
        internal SurfaceGrid SurfaceGrid
        {
            get { return _SurfaceGrid; }
            private set
            {
                if (value != this.SurfaceGrid)
                {
                    var oldValue = this.SurfaceGrid;
                    _SurfaceGrid = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<SurfaceGrid>(SurfaceGridPropertyName, oldValue,
                        this.SurfaceGrid));
                }
            }
        }
        #endregion

        /// <summary>
        /// Called by every setter after the backing field changes; the switch keeps the
        /// FastItemsSource and SurfaceGrid in step with the new value before listeners hear of it.
        /// </summary>
        protected virtual void OnPropertyUpdated(PropertyChangedEventArgs e)
        {
            switch (e.PropertyName)
            {
                case ItemsSourcePropertyName:
                    // All three old columns are released before the source is swapped, so no
                    // column is left registered against the previous collection.
                    this.FastItemsSource.DeregisterColumn(XColumn);
                    this.FastItemsSource.DeregisterColumn(YColumn);
                    this.FastItemsSource.DeregisterColumn(ZColumn);
                    this.FastItemsSource.ItemsSource = this.ItemsSource;
                    // Each assignment re-enters this method under the column's name, which copies
                    // the new column into the grid before the ItemsSource notification is raised.
                    this.XColumn = this.FastItemsSource.RegisterColumn(XMemberPath);
                    this.YColumn = this.FastItemsSource.RegisterColumn(YMemberPath);
                    this.ZColumn = this.FastItemsSource.RegisterColumn(ZMemberPath);
                    break;
                case XMemberPathPropertyName:
                    // Only the X column is rebuilt; for example, changing XMemberPath from "A" to
                    // "B" deregisters the column for "A", registers one for "B" and, through the
                    // XColumn setter, hands it to the grid, leaving Y and Z as they were.
                    this.FastItemsSource.DeregisterColumn(XColumn);
                    this.XColumn = this.FastItemsSource.RegisterColumn(XMemberPath);
                    break;
                case YMemberPathPropertyName:
                    this.FastItemsSource.DeregisterColumn(YColumn);
                    this.YColumn = this.FastItemsSource.RegisterColumn(YMemberPath);
                    break;
                case ZMemberPathPropertyName:
                    this.FastItemsSource.DeregisterColumn(ZColumn);
                    this.ZColumn = this.FastItemsSource.RegisterColumn(ZMemberPath);
                    break;
                // Reached only from the constructor's assignment, since the FastItemsSource setter
                // is private.
                case FastItemsSourcePropertyName:
                    SurfaceGrid.FastItemsSource = this.FastItemsSource;
                    break;
                // Column cases run both for direct assignment and for the nested assignments made
                // by the ItemsSource and member path cases.
                case XColumnPropertyName:
                    SurfaceGrid.XColumn = this.XColumn;
                    break;
                case YColumnPropertyName:
                    SurfaceGrid.YColumn = this.YColumn;
                    break;
                case ZColumnPropertyName:
                    SurfaceGrid.ZColumn = this.ZColumn;
                    break;
                // Both settings pass straight through; until one is first changed from its enum
                // default, the sampler does not push it and the grid keeps its own value.
                case DataInterpolationPropertyName:
                    SurfaceGrid.DataInterpolation = this.DataInterpolation;
                    break;
                case DistanceMeasurePropertyName:
                    SurfaceGrid.DistanceMeasure = this.DistanceMeasure;
                    break;
            }

            // Raised after the switch, so listeners see the grid already updated; nested
            // notifications arrive first, so setting ItemsSource raises each changed column's name
            // before ItemsSource itself.
            if (PropertyChanged != null)
            {
                PropertyChanged(this, e);
            }
        }

        /// <summary>
        /// Drops the grid's event details and reports a Reset from this sampler, so listeners must
        /// re-enumerate all points instead of applying incremental changes.
        /// </summary>
        void HandleSurfaceGridCollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (CollectionChanged != null)
            {
                CollectionChanged(this, new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
            }
        }

        /// <summary>
        /// Points come from the grid's computed surface, not directly from ItemsSource, so their
        /// count and values follow the grid's interpolation.
        /// </summary>
        public IEnumerator<XYZ> GetEnumerator()
        {
            return this.SurfaceGrid.GetEnumerator();
        }

        /// <summary>
        /// The non-generic enumerator reuses the generic one, so both yield the same sequence of
        /// XYZ points.
        /// </summary>
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        private const string DataInterpolationPropertyName = "DataInterpolation";
        private SurfaceGridDataInterpolation _DataInterpolation;
        public SurfaceGridDataInterpolation DataInterpolation
        {
            get { return _DataInterpolation; }
            set
            {
                // Enum values compare by value; an unchanged setting skips both the grid update
                // and the notification.
                if (DataInterpolation != value)
                {
                    var oldValue = DataInterpolation;
                    _DataInterpolation = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<SurfaceGridDataInterpolation>(DataInterpolationPropertyName,
                        oldValue,
                        DataInterpolation));
                }
            }
        }
        private const string DistanceMeasurePropertyName = "DistanceMeasure";
        private SurfaceGridDistanceMeasure _DistanceMeasure;
        public SurfaceGridDistanceMeasure DistanceMeasure
        {
            get { return _DistanceMeasure; }
            set
            {
                if (DistanceMeasure != value)
                {
                    var oldValue = DistanceMeasure;
                    _DistanceMeasure = value;
                    this.OnPropertyUpdated(new PropertyChangedEventArgs<SurfaceGridDistanceMeasure>(DistanceMeasurePropertyName,
                        oldValue,
                        DistanceMeasure));
                }
            }
        }
        /// <summary>
        /// Raised from OnPropertyUpdated for every accepted property change, including private and
        /// internal properties such as SurfaceGrid and FastItemsSource.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Raised only in response to the grid's changes, always with the Reset action.
        /// </summary>
        public event NotifyCollectionChangedEventHandler CollectionChanged;
    }
}
