/*
 * XamListPanel is a WPF content control that wraps an inner ListPanel object and mirrors its
 * settings as dependency properties, keeping the two sides in step in both directions. A
 * dependency property change callback pushes the new value into the implementation through
 * SetInnerProperty, which records the implementation property name so the implementation's own
 * PropertyChanged echo for that name is dropped. Changes that start inside the implementation come
 * back through OnImplementation_PropertyChanged, which copies the values into the dependency
 * properties and then raises this control's PropertyChanged. Implementation events are forwarded
 * lazily: the inner event is hooked only when the first outer handler is added, and each set of
 * internal arguments is converted to its public type. The constructor wires up the implementation,
 * an execution context and a Grid container, and OnApplyTemplate later places that Grid inside the
 * template part PART_CONTENT.
 */
using Infragistics.Reveal;
using Infragistics.Reveal.Controls;
using Infragistics.Reveal.Controls.DataSource;
using Infragistics.Reveal.Controls.Inputs;
using Infragistics.Reveal.Controls.Layouts.ExportData;
using Infragistics.Reveal.Controls.Layouts.Implementation;
using System;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics.Reveal.Controls.Layouts
{

    public class XamListPanel : ContentControl, INotifyPropertyChanged, IWidgetExternalObject, IExternalListPanel
    {
        /// <summary>
        /// Identifies the <see cref="ActualDataSource"/> read-only dependency property. 	
        /// </summary>
        private static readonly DependencyPropertyKey ActualDataSourcePropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(nameof(ActualDataSource), typeof(IDataSource), typeof(XamListPanel),
                null, null);

        /// <summary>
        /// Identifies the <see cref="ActualDataSource"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty ActualDataSourceProperty = ActualDataSourcePropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="ActualRowHeight"/> read-only dependency property. 	
        /// </summary>
        private static readonly DependencyPropertyKey ActualRowHeightPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(nameof(ActualRowHeight), typeof(double), typeof(XamListPanel),
                DeviceUtils.ToPixelUnits(42.0d), null);

        /// <summary>
        /// Identifies the <see cref="ActualRowHeight"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty ActualRowHeightProperty = ActualRowHeightPropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="BackgroundColor"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty BackgroundColorProperty =
            DependencyPropertyUtilities.Register(nameof(BackgroundColor), typeof(Brush), typeof(XamListPanel),
                ListPanel.DefaultBackgroundColor, (d, e) =>
                {
                    // The callback sends the value through SetInnerProperty under the name
                    // "BackgroundColor", which is the name the implementation reports. Its own
                    // change notification for that name is therefore ignored instead of being
                    // copied back here.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.BackgroundColor = (Brush)v, nameof(BackgroundColor));
                });

        /// <summary>
        /// Identifies the <see cref="CellFontFamily"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty CellFontFamilyProperty =
            DependencyPropertyUtilities.Register("CellFontFamily", typeof(FontFamily), typeof(XamListPanel), new FontFamily("Verdana"),
                (d, e) =>
                {
                    // All four cell font properties share the implementation's single
                    // CellTextStyle. Each callback rebuilds that style with FontUtil, changing one
                    // aspect and passing fixed values for the others. The guard name is
                    // "CellTextStyle" rather than the property's own name because that is the name
                    // the implementation reports. Without it, the echo would run the CellTextStyle
                    // branch and rewrite all four font properties while this one is still being
                    // set.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.CellTextStyle = FontUtil.SetFontFamily(c.Implementation.CellTextStyle, (FontFamily)v, 13.0, FontWeights.Normal, System.Windows.FontStyles.Normal), "CellTextStyle");
                });

        /// <summary>
        /// Identifies the <see cref="CellFontSize"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty CellFontSizeProperty =
            DependencyPropertyUtilities.Register("CellFontSize", typeof(double), typeof(XamListPanel), 13.0, (d, e) =>
            {
                // Here the font family is passed as the string "Verdana", which matches the
                // CellFontFamily default. The size 13.0 passed by the other font callbacks matches
                // this property's default.
                SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.CellTextStyle = FontUtil.SetFontSize(c.Implementation.CellTextStyle, (double)v, "Verdana", FontWeights.Normal, System.Windows.FontStyles.Normal), "CellTextStyle");
            });

        /// <summary>
        /// Identifies the <see cref="CellFontStyle"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty CellFontStyleProperty =
            DependencyPropertyUtilities.Register("CellFontStyle", typeof(FontStyle), typeof(XamListPanel), System.Windows.FontStyles.Normal,
                (d, e) =>
                {
                    // This uses the same rebuild-one-aspect pattern and the same "CellTextStyle"
                    // guard as the other font callbacks.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.CellTextStyle = FontUtil.SetFontStyle(c.Implementation.CellTextStyle, (FontStyle)v, "Verdana", 13.0, FontWeights.Normal), "CellTextStyle");
                });

        /// <summary>
        /// Identifies the <see cref="CellFontWeight"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty CellFontWeightProperty =
            DependencyPropertyUtilities.Register("CellFontWeight", typeof(FontWeight), typeof(XamListPanel), FontWeights.Normal,
                (d, e) =>
                {
                    // This uses the same pattern again, here replacing only the weight in
                    // CellTextStyle.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.CellTextStyle = FontUtil.SetFontWeight(c.Implementation.CellTextStyle, (FontWeight)v, "Verdana", 13.0, System.Windows.FontStyles.Normal), "CellTextStyle");
                });

        /// <summary>
        /// Identifies the <see cref="HasUnevenSizes"/> read-only dependency property. 	
        /// </summary>
        private static readonly DependencyPropertyKey HasUnevenSizesPropertyKey =
            DependencyPropertyUtilities.RegisterReadOnly(nameof(HasUnevenSizes), typeof(bool), typeof(XamListPanel), false, null);

        /// <summary>
        /// Identifies the <see cref="HasUnevenSizes"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty HasUnevenSizesProperty = HasUnevenSizesPropertyKey.DependencyProperty;

        /// <summary>
        /// Identifies the <see cref="IsCustomRowHeightEnabled"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty IsCustomRowHeightEnabledProperty =
            DependencyPropertyUtilities.Register(nameof(IsCustomRowHeightEnabled), typeof(bool), typeof(XamListPanel),
                ListPanel.DefaultIsCustomRowHeightEnabled,
                (d, e) =>
                {
                    // The value is passed on unchanged. The implementation property is named
                    // IsCustomRowHeightEnabled, so the guard name and the notification name are
                    // the same.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.IsCustomRowHeightEnabled = (bool)v, nameof(IsCustomRowHeightEnabled));
                });

        /// <summary>
        /// Identifies the <see cref="ItemsSource"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty ItemsSourceProperty =
            DependencyPropertyUtilities.Register(nameof(ItemsSource), typeof(object), typeof(XamListPanel), null, (d, e) =>
            {
                // The object is handed to the implementation without conversion. Any change to
                // ActualDataSource that follows reaches this control only through the
                // implementation's notification, which is handled in
                // OnImplementation_PropertyChanged.
                SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.ItemsSource = v, nameof(ItemsSource));
            });

        /// <summary>
        /// Identifies the <see cref="Orientation"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty OrientationProperty = DependencyPropertyUtilities.Register(nameof(Orientation), typeof(ListPanelOrientation), typeof(XamListPanel),
                (ListPanelOrientation)ListPanel.DefaultOrientation, (d, e) =>
                {
                    // There are two casts: the first unboxes the public ListPanelOrientation, and
                    // the second converts it by numeric value to the Implementation enum. The two
                    // enums must keep matching underlying values. OnImplementation_PropertyChanged
                    // performs the reverse cast.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.Orientation = (Implementation.ListPanelOrientation)(ListPanelOrientation)v, nameof(Orientation));
                });

        /// <summary>
        /// Identifies the <see cref="RowHeight"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty RowHeightProperty =
            DependencyPropertyUtilities.Register(nameof(RowHeight), typeof(int), typeof(XamListPanel), -1,
                (d, e) =>
                {
                    // The registered default is -1, and the callback passes the int through
                    // unchanged.
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.RowHeight = (int)v, nameof(RowHeight));
                });

        /// <summary>
        /// Identifies the <see cref="TextColor"/> dependency property. 	
        /// </summary>
        public static readonly DependencyProperty TextColorProperty =
            DependencyPropertyUtilities.Register("TextColor", typeof(Brush), typeof(XamListPanel),
                ListPanel.DefaultTextColor,
                (d, e) =>
                {
                    // This follows the same pattern as BackgroundColor: the brush is passed
                    // through under the name "TextColor".
                    SetInnerProperty((XamListPanel)d, e.NewValue, (c, v) => c.Implementation.TextColor = (Brush)v, nameof(TextColor));
                });
        /// <summary>
        /// Every public method, property and event of this control reads or writes the wrapped
        /// object through this property.
        /// </summary>
        internal ListPanel Implementation => _implementation;
        /// <summary>
        /// The field is set once in the constructor and never reassigned, so the wrapper and its
        /// ListPanel stay paired for the control's lifetime.
        /// </summary>
        internal readonly ListPanel _implementation;
        /// <summary>
        /// This holds the name of the implementation property that a dependency property callback
        /// is writing right now, and is null when no write is in progress.
        /// OnImplementation_PropertyChangedImpl compares incoming notifications against it to drop
        /// echoes.
        /// </summary>
        protected string _innerPropertyBeingSet;
        /// <summary>
        /// The grid is created in OnCreateImplementation and handed to the implementation as its
        /// container. OnApplyTemplate then inserts it into the visual tree.
        /// </summary>
        private Grid _contentGrid;

        /// <summary>
        /// The public constructor creates a fresh ListPanel and runs the same setup as the internal
        /// constructor.
        /// </summary>
        public XamListPanel()
        : this(new ListPanel())
        {
        }

        /// <summary>
        /// The order matters. The back reference ExternalObject is set first, then the
        /// property-change subscription is added, and only then does OnCreateImplementation run.
        /// Any notification raised during that setup therefore already reaches this wrapper.
        /// </summary>
        internal XamListPanel(ListPanel impl)
        : base()
        {
            _implementation = impl;
            _implementation.ExternalObject = this;

            // The subscription is made only when the implementation implements
            // INotifyPropertyChanged. Otherwise no implementation-side change ever flows back into
            // the dependency properties.
            if (_implementation is INotifyPropertyChanged notifyPropertyChanged)
            {
                notifyPropertyChanged.PropertyChanged += OnImplementation_PropertyChangedImpl;
            }

            // OnCreateImplementation needs _implementation to be assigned already, because it sets
            // ExecutionContext and ExternalListPanel and supplies the container.
            OnCreateImplementation();
        }

        /// <summary>
        /// Gets the data source instance used by the `ListPanel`.
        /// </summary>
        public IDataSource ActualDataSource
        {  
             // The value is read like any dependency property. Only this class can write it,
             // through the private key.
             get { return (IDataSource)this.GetValue(ActualDataSourceProperty); }  
               // Read-only dependency properties must be set through their key.
               // OnImplementation_PropertyChanged also uses the key directly when it copies the
               // implementation's value.
               private set { this.SetValue(ActualDataSourcePropertyKey, value); }
        }
        /// <summary>
        /// Gets the final height of the row including the borders.
        /// 
        /// </summary>
        public double ActualRowHeight
        {  
             // The registered default is DeviceUtils.ToPixelUnits(42.0), and it is replaced
             // whenever the implementation reports ActualRowHeight.
             get { return (double)this.GetValue(ActualRowHeightProperty); }  
               private set { this.SetValue(ActualRowHeightPropertyKey, value); }
        }
        /// <summary>
        /// Gets or sets the background color of all the elements inside the `ListPanel`.
        /// 
        /// </summary>
        public Brush BackgroundColor
        {  
             get { return (Brush)this.GetValue(BackgroundColorProperty); }  
             set { this.SetValue(BackgroundColorProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the font family of the cells.
        /// 
        /// </summary>
        public FontFamily CellFontFamily
        {  
             get { return (FontFamily)this.GetValue(CellFontFamilyProperty); }  
             set { this.SetValue(CellFontFamilyProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the font size of the cells.
        /// 
        /// </summary>
        public double CellFontSize
        {  
             get { return (double)this.GetValue(CellFontSizeProperty); }  
             set { this.SetValue(CellFontSizeProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the font style of the cells.
        /// 
        /// </summary>
        public FontStyle CellFontStyle
        {  
             get { return (FontStyle)this.GetValue(CellFontStyleProperty); }  
             set { this.SetValue(CellFontStyleProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the the font weight of the cells.
        /// 
        /// </summary>
        public FontWeight CellFontWeight
        {  
             get { return (FontWeight)this.GetValue(CellFontWeightProperty); }  
             set { this.SetValue(CellFontWeightProperty, value); }  
        }
        /// <summary>
        /// Gets whether there are at least two cells, inside the listPanel, with different heights.
        /// </summary>
        public bool HasUnevenSizes
        {  
             get { return (bool)this.GetValue(HasUnevenSizesProperty); }  
               // Like the other read-only values, this is updated only from the implementation's
               // HasUnevenSizes notification.
               private set { this.SetValue(HasUnevenSizesPropertyKey, value); }
        }
        /// <summary>
        /// Gets or sets whether the height of an individual list panel item can be adjusted,
        /// for example through the <see cref="ItemHeightRequested"/> event.
        /// </summary>
        public bool IsCustomRowHeightEnabled
        {  
             get { return (bool)this.GetValue(IsCustomRowHeightEnabledProperty); }  
             set { this.SetValue(IsCustomRowHeightEnabledProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the data source providing data to be visualized by the `ListPanel`.
        /// </summary>
        [JsonAPITreatAsRef]
        [JsonAPIRefAlternate("BaseDataSource")]
        [TSWidgetMemberName("dataSource")]
        public object ItemsSource
        {  
             get { return this.GetValue(ItemsSourceProperty); }  
             set { this.SetValue(ItemsSourceProperty, value); }  
        }
        /// <summary>
        /// This explicit interface member exposes the wrapped ListPanel to code that works with the
        /// IWidgetExternalObject interface.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get { return this.Implementation; }
        }

        /// <summary>
        /// Gets or sets the orientation of the ListPanel.
        /// 
        /// </summary>
        public ListPanelOrientation Orientation
        {  
             get { return (ListPanelOrientation)this.GetValue(OrientationProperty); }  
             set { this.SetValue(OrientationProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the row height of the cells.
        /// </summary>
        public int RowHeight
        {  
             get { return (int)this.GetValue(RowHeightProperty); }  
             set { this.SetValue(RowHeightProperty, value); }  
        }
        /// <summary>
        /// Gets or sets the text color of the cells.
        /// 
        /// </summary>
        public Brush TextColor
        {  
             get { return (Brush)this.GetValue(TextColorProperty); }  
             set { this.SetValue(TextColorProperty, value); }  
        }
        /// <summary>
        /// Retrieves the data index of the given item.
        /// </summary>
        /// <param name="item">- the item.</param>
        /// <returns>The data index.</returns>
        public int DataIndexOfItem(object item) => Implementation.DataIndexOfItem(item);

        /// <summary>
        /// Retrieves the data index of the item with the given primary key.
        /// </summary>
        /// <param name="key">- the primary key of the item.</param>
        /// <returns>The data index.</returns>
        public int DataIndexOfPrimaryKey(object[] key) => Implementation.DataIndexOfPrimaryKey(key);

        /// <summary>
        /// Exports to serialized visual data.
        /// 
        /// </summary>
        /// <returns>Serialized visual data.</returns>
        public string ExportSerializedVisualData() => Implementation.ExportSerializedVisualData();

        /// <summary>
        /// Export the visual data from the listpanel.
        /// 
        /// </summary>
        /// <returns>The visual data of the listpanel.</returns>
        public ListPanelVisualData ExportVisualData() => Implementation.ExportVisualData();

        /// <summary>
        /// Returns the index of the first item currently visualized in the control.
        /// </summary>
        /// <returns>Returns the index of the visible item.</returns>
        public int GetFirstVisibleIndex() => Implementation.GetFirstVisibleIndex();

        /// <summary>
        /// Returns the index of the last item currently visualized in the control.
        /// </summary>
        /// <returns>Returns the index of the last visualized item.</returns>
        public int GetLastVisibleIndex() => Implementation.GetLastVisibleIndex();

        /// <summary>
        /// This forwarder and the Notify methods below pass straight to the implementation with no
        /// checks of their own. Index and item rules are whatever the implementation enforces.
        /// </summary>
        public void InvalidateVisibleItems() => Implementation.InvalidateVisibleItems();

        /// <summary>
        /// The Notify methods let a caller report changes to a collection that does not raise its
        /// own change events, forwarding index and item to the implementation.
        /// </summary>
        public void NotifyClearItems() => Implementation.NotifyClearItems();

        public void NotifyInsertItem(int index, object newItem) => Implementation.NotifyInsertItem(index, newItem);

        public void NotifyRemoveItem(int index, object oldItem) => Implementation.NotifyRemoveItem(index, oldItem);

        public void NotifySetItem(int index, object oldItem, object newItem) => Implementation.NotifySetItem(index, oldItem, newItem);

        /// <summary>
        /// This is the one-time setup shared by both constructors.
        /// </summary>
        private void OnCreateImplementation()
        {
            // The native inputs factory is registered before the implementation receives its
            // context and container.
            NativeUIInputsFactory.Register();

            // This key makes WPF look up the default style for XamListPanel. That style's template
            // must supply the PART_CONTENT element used in OnApplyTemplate.
            this.DefaultStyleKey = typeof(XamListPanel);
            // Every size change of the control is forwarded to the implementation by this handler.
            this.SizeChanged += XamButton_SizeChanged;

            this._contentGrid = new Grid();
            // The execution context is built on this control's Dispatcher, which ties the
            // implementation's scheduled work to the thread that owns the control.
            this.Implementation.ExecutionContext = new WPFExecutionContext(this.Dispatcher);
			// This gives the implementation this control as its IExternalListPanel, which is the
			// interface that declares OnContentSizeChanged and CreateLocalDataSource here.
			this.Implementation.ExternalListPanel = this;
            // The grid is handed over before any template exists. OnApplyTemplate later makes it
            // visible by placing it in PART_CONTENT.
            this.Implementation.ProvideContainer(_contentGrid);
        }

        /// <summary>
        /// For example, setting BackgroundColor makes SetInnerProperty set _innerPropertyBeingSet
        /// to "BackgroundColor". The implementation then raises "BackgroundColor", this check
        /// returns early, and the value is not copied back. A notification for any other name
        /// raised during that same write still passes through.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, PropertyChangedEventArgs e)
        {
            if (_innerPropertyBeingSet != null && e.PropertyName == _innerPropertyBeingSet)
            {
                return;
            }

            OnImplementation_PropertyChanged(e.PropertyName);
        }

        /// <summary>
        /// A null or empty name means that every property is refreshed from the implementation. A
        /// known name refreshes only the matching properties, and an unknown name changes no
        /// dependency property and raises nothing.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {
            if (string.IsNullOrEmpty(propertyName))
            {
                // Read-only properties are written with SetValue through their keys. Settable ones
                // use SetCurrentValue, which changes the effective value without replacing a
                // binding or a local value set by the application.
                this.SetValue(ActualDataSourcePropertyKey, Implementation.ActualDataSource);
                
                this.SetValue(ActualRowHeightPropertyKey, Implementation.ActualRowHeight);
                this.SetCurrentValue(BackgroundColorProperty, Implementation.BackgroundColor);
                // When a value differs, SetCurrentValue runs the property's change callback, which
                // writes CellTextStyle back under the "CellTextStyle" guard. The resulting echo is
                // dropped instead of re-entering this method. The fallbacks passed to FontUtil
                // match the registered font defaults.
                this.SetCurrentValue(CellFontFamilyProperty, FontUtil.GetFontFamily(Implementation.CellTextStyle, "Verdana"));
                this.SetCurrentValue(CellFontSizeProperty, FontUtil.GetFontSize(Implementation.CellTextStyle, 13.0));
                this.SetCurrentValue(CellFontWeightProperty, FontUtil.GetFontWeight(Implementation.CellTextStyle, FontWeights.Normal));
                this.SetCurrentValue(CellFontStyleProperty, FontUtil.GetFontStyle(Implementation.CellTextStyle, System.Windows.FontStyles.Normal));
                this.SetValue(HasUnevenSizesPropertyKey, Implementation.HasUnevenSizes);
                this.SetCurrentValue(IsCustomRowHeightEnabledProperty, Implementation.IsCustomRowHeightEnabled);
                this.SetCurrentValue(ItemsSourceProperty, Implementation.ItemsSource);
                // The implementation's enum is cast back to the public ListPanelOrientation by
                // numeric value.
                this.SetCurrentValue(OrientationProperty, (ListPanelOrientation)Implementation.Orientation);
                this.SetCurrentValue(RowHeightProperty, Implementation.RowHeight);
                this.SetCurrentValue(TextColorProperty, Implementation.TextColor);
            }
            else
            {
                switch (propertyName)
                {
                    case "ActualDataSource":
                        this.SetValue(ActualDataSourcePropertyKey, Implementation.ActualDataSource);
                        break;
                    case "ActualRowHeight":
                        this.SetValue(ActualRowHeightPropertyKey, Implementation.ActualRowHeight);
                        break;
                    case "BackgroundColor":
                        this.SetCurrentValue(BackgroundColorProperty, Implementation.BackgroundColor);
                        break;
                    // One implementation property feeds four dependency properties, and each is
                    // read from the same CellTextStyle with its own fallback.
                    case "CellTextStyle":
                        this.SetCurrentValue(CellFontFamilyProperty, FontUtil.GetFontFamily(Implementation.CellTextStyle, "Verdana"));
                        this.SetCurrentValue(CellFontSizeProperty, FontUtil.GetFontSize(Implementation.CellTextStyle, 13.0));
                        this.SetCurrentValue(CellFontWeightProperty, FontUtil.GetFontWeight(Implementation.CellTextStyle, FontWeights.Normal));
                        this.SetCurrentValue(CellFontStyleProperty, FontUtil.GetFontStyle(Implementation.CellTextStyle, System.Windows.FontStyles.Normal));
                        break;
                    case "HasUnevenSizes":
                        this.SetValue(HasUnevenSizesPropertyKey, Implementation.HasUnevenSizes);
                        break;
                    case "IsCustomRowHeightEnabled":
                        this.SetCurrentValue(IsCustomRowHeightEnabledProperty, Implementation.IsCustomRowHeightEnabled);
                        break;
                    case "ItemsSource":
                        this.SetCurrentValue(ItemsSourceProperty, Implementation.ItemsSource);
                        break;
                    case "Orientation":
                        this.SetCurrentValue(OrientationProperty, (ListPanelOrientation)Implementation.Orientation);
                        break;
                    case "RowHeight":
                        this.SetCurrentValue(RowHeightProperty, Implementation.RowHeight);
                        break;
                    case "TextColor":
                        this.SetCurrentValue(TextColorProperty, Implementation.TextColor);
                        break;
                    // Names with no matching dependency property are ignored.
                    default: break;
                }
            }

            // PropertyChanged is raised only after all the dependency properties have been
            // updated, so listeners that read the properties see the new values.
            if (string.IsNullOrEmpty(propertyName))
            {
                // An empty property name is the INotifyPropertyChanged convention for saying that
                // all properties may have changed.
                OnPropertyChanged("");
            }
            else
            {
                switch (propertyName)
                {
                    case "ActualDataSource":
                    case "ActualRowHeight":
                    case "BackgroundColor":
                    case "HasUnevenSizes":
                    case "IsCustomRowHeightEnabled":
                    case "ItemsSource":
                    case "Orientation":
                    case "RowHeight":
                    case "TextColor":
                        OnPropertyChanged(propertyName);
                        break;
                    // This control has no CellTextStyle property, so the change is reported under
                    // the four public font property names instead.
                    case "CellTextStyle":
                        OnPropertyChanged("CellFontFamily");
                        OnPropertyChanged("CellFontSize");
                        OnPropertyChanged("CellFontWeight");
                        OnPropertyChanged("CellFontStyle");
                        break;
                    default: break;
                }
            }
        }

        /// <summary>
        /// This forwards another container to the implementation. The constructor has already
        /// supplied _contentGrid through the same call.
        /// </summary>
        public void ProvideContainer(object container) => Implementation.ProvideContainer(container);

        /// <summary>
        /// The previous guard name is saved and restored rather than cleared. A setter that
        /// triggers another property's callback therefore gets the outer name back afterwards, and
        /// the finally block removes the guard even when the setter throws.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName)
            where T : XamListPanel
        {
            string oldInnerPropertyBeingSet = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;
            try
            {
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = oldInnerPropertyBeingSet;
            }
        }

        /// <summary>
        /// The implementation raises its event with internal argument types.
        /// WidgetUtilities.ToExternalObject converts them to the public type before the overridable
        /// method is called.
        /// </summary>
        private void OnContentRefreshed(object sender, Implementation.ListPanelContentRefreshedEventArgs args)
        {
            OnContentRefreshed((ListPanelContentRefreshedEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        /// <summary>
        /// Called before the <see cref="ContentRefreshed" /> event occurs.
        /// </summary>
        protected virtual void OnContentRefreshed(ListPanelContentRefreshedEventArgs e)
        {
            // If no handlers remain the delegate is null and nothing is invoked, but the inner
            // subscription is removed on the last removal anyway.
            _contentRefreshed?.Invoke(this, e);
        }
        private ListPanelContentRefreshedEventHandler _contentRefreshed;
        /// <summary>
        /// Fires when content refreshing is done. This event announces that all pending updates are finished. From this point the information about the size of the control can be viewed.
        /// </summary>
        public event ListPanelContentRefreshedEventHandler ContentRefreshed
        {
            // The delegate is captured before adding so that the change from empty to non-empty
            // can be detected. Only on that change is the implementation's event hooked, so this
            // wrapper holds at most one inner subscription per event.
            add
            {
                var handler = _contentRefreshed;
                _contentRefreshed += value;
                if (_contentRefreshed != null && handler == null) this.Implementation.ContentRefreshed += this.OnContentRefreshed;
            }
            // The inner event is unhooked only when the last handler is removed. Removing a
            // handler that was never added leaves the delegate as it was, and no unhook happens.
            remove
            {
                var handler = _contentRefreshed;
                _contentRefreshed -= value;
                if (_contentRefreshed == null && handler != null) this.Implementation.ContentRefreshed -= this.OnContentRefreshed;
            }
        }

        /// <summary>
        /// This converts the implementation's height-request arguments to the public type before
        /// the overridable method is called.
        /// </summary>
        private void OnItemHeightRequested(object sender, Implementation.ListPanelTemplateHeightRequestedEventArgs args)
        {
            OnItemHeightRequested((ListPanelTemplateHeightRequestedEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        /// <summary>
        /// Called before the <see cref="ItemHeightRequested" /> event occurs.
        /// </summary>
        protected virtual void OnItemHeightRequested(ListPanelTemplateHeightRequestedEventArgs e)
        {
            _itemHeightRequested?.Invoke(this, e);
        }
        private ListPanelTemplateHeightRequestedEventHandler _itemHeightRequested;
        /// <summary>
        /// Fires when the height of an item is requested.
        /// </summary>
        public event ListPanelTemplateHeightRequestedEventHandler ItemHeightRequested
        {
            add
            {
                var handler = _itemHeightRequested;
                _itemHeightRequested += value;
                // This uses the same first-handler hook as ContentRefreshed, so the implementation
                // raises height requests to this wrapper only while someone is listening.
                if (_itemHeightRequested != null && handler == null) this.Implementation.ItemHeightRequested += this.OnItemHeightRequested;
            }
            remove
            {
                var handler = _itemHeightRequested;
                _itemHeightRequested -= value;
                if (_itemHeightRequested == null && handler != null) this.Implementation.ItemHeightRequested -= this.OnItemHeightRequested;
            }
        }

        /// <summary>
        /// This converts the implementation's width-request arguments to the public type before the
        /// overridable method is called.
        /// </summary>
        private void OnItemWidthRequested(object sender, Implementation.ListPanelTemplateWidthRequestedEventArgs args)
        {
            OnItemWidthRequested((ListPanelTemplateWidthRequestedEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        /// <summary>
        /// Called before the <see cref="ItemWidthRequested" /> event occurs.
        /// </summary>
        protected virtual void OnItemWidthRequested(ListPanelTemplateWidthRequestedEventArgs e)
        {
            _itemWidthRequested?.Invoke(this, e);
        }
        private ListPanelTemplateWidthRequestedEventHandler _itemWidthRequested;
        public event ListPanelTemplateWidthRequestedEventHandler ItemWidthRequested
        {
            add
            {
                var handler = _itemWidthRequested;
                _itemWidthRequested += value;
                // This uses the same first-handler and last-handler pattern as the other forwarded
                // events.
                if (_itemWidthRequested != null && handler == null) this.Implementation.ItemWidthRequested += this.OnItemWidthRequested;
            }
            remove
            {
                var handler = _itemWidthRequested;
                _itemWidthRequested -= value;
                if (_itemWidthRequested == null && handler != null) this.Implementation.ItemWidthRequested -= this.OnItemWidthRequested;
            }
        }
        /// <summary>
        /// Raises the <see cref="PropertyChanged" /> event with the provided arguments.
        /// </summary>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // A new arguments object is created for each notification. A null or empty name is
            // passed through as is.
            _propertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
        private PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Occurs when a property value changes.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged
        {
            // This is a plain delegate field and is not forwarded to the implementation. The
            // implementation's PropertyChanged is already subscribed once in the constructor.
            add => _propertyChanged += value;
            remove => _propertyChanged -= value;
        }
        /// <summary>
        /// This converts the implementation's item-updating arguments to the public type before the
        /// overridable method is called.
        /// </summary>
        private void OnRowUpdating(object sender, Implementation.ListPanelTemplateItemUpdatingEventArgs args)
        {
            OnRowUpdating((ListPanelTemplateItemUpdatingEventArgs)WidgetUtilities.ToExternalObject(args));
        }
        /// <summary>
        /// Called before the <see cref="RowUpdating" /> event occurs.
        /// </summary>
        protected virtual void OnRowUpdating(ListPanelTemplateItemUpdatingEventArgs e)
        {
            _rowUpdating?.Invoke(this, e);
        }
        private ListPanelTemplateItemUpdatingEventHandler _rowUpdating;
        /// <summary>
        /// Fires when an item is created or recycled and is about to be updated to visualize different data
        /// </summary>
        public event ListPanelTemplateItemUpdatingEventHandler RowUpdating
        {
            add
            {
                var handler = _rowUpdating;
                _rowUpdating += value;
                // The implementation's RowUpdating is hooked only while at least one outer handler
                // exists.
                if (_rowUpdating != null && handler == null) this.Implementation.RowUpdating += this.OnRowUpdating;
            }
            remove
            {
                var handler = _rowUpdating;
                _rowUpdating -= value;
                if (_rowUpdating == null && handler != null) this.Implementation.RowUpdating -= this.OnRowUpdating;
            }
        }
        /// <summary>
        /// The constraint is not passed to the implementation. The desired size comes entirely from
        /// Implementation.GetDesiredSize(), and OnContentSizeChanged asks WPF to run this method
        /// again.
        /// </summary>
        protected override Size MeasureOverride(Size constraint)
        {
            if (Implementation != null)
            {
                Size desiredSize = Implementation.GetDesiredSize();

                if (!double.IsInfinity(desiredSize.Width) && !double.IsInfinity(desiredSize.Height) && !double.IsNaN(desiredSize.Width) && !double.IsNaN(desiredSize.Height))
                {
                    desiredSize = new Size(desiredSize.Width, desiredSize.Height);
                }

                return desiredSize;
            }

            return base.MeasureOverride(constraint);
        }

        /// <summary>
        /// The new data source receives the schema property list first and then the items. An
        /// itemsSource that is not IEnumerable becomes a null ItemsSource through the as cast.
        /// </summary>
        public IDataSource CreateLocalDataSource(object itemsSource, string[] schemaIncludedProperties)
        {
            LocalDataSource dataSource = new LocalDataSource();
            ((BaseDataSource)dataSource).SchemaIncludedProperties = schemaIncludedProperties;
            dataSource.ItemsSource = itemsSource as System.Collections.IEnumerable;

            return dataSource;
        }

        /// <summary>
        /// Invalidating the measure makes WPF call MeasureOverride again, which then reads the
        /// implementation's updated desired size.
        /// </summary>
        public void OnContentSizeChanged()
        {
            InvalidateMeasure();
        }

        private void XamButton_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            // The new size is passed to the implementation on every SizeChanged.
            Implementation.NotifySizeChanged(e.NewSize);
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // The template must contain a ContentControl named PART_CONTENT. If the part is
            // missing, RootContent is null and the next line throws. If the part is another type,
            // the cast throws.
            this.RootContent = (ContentControl)this.GetTemplateChild("PART_CONTENT");
            // The grid created at construction, which the implementation already uses as its
            // container, becomes visible only from this point.
            this.RootContent.Content = this._contentGrid;
        }

        /// <summary>
        /// This holds the PART_CONTENT element found in the most recently applied template.
        /// </summary>
        internal ContentControl RootContent { get; set; }
    }
}
