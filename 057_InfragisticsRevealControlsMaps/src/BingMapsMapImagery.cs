using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.Diagnostics.CodeAnalysis;
using System.Net;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization.Json;
using System.Threading;
using System.Windows;
using StandardUri = System.Uri;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal.Controls.Maps
{
    /// <summary>
    /// Provides aerial, hybrid, and map imagery from Bing Maps.
    /// </summary>
    [TSWidget]
    [WidgetModule("GeographicMap")]
    [TSImportModule("igniteui-core/httpRequestUtil", "HttpRequestUtil")]
    [TSImportModule("igniteui-core/Uri", "Uri")]
    public class BingMapsMapImagery : GeographicMapImagery
    {       
        #region Dependency properties

        /// <summary>
        /// Identifies the <see cref="IsDeferredLoad"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty IsDeferredLoadProperty = DependencyProperty.Register("IsDeferredLoad", typeof(bool), typeof(BingMapsMapImagery), new PropertyMetadata(false, (o, e) => (o as BingMapsMapImagery).OnPropertyChanged(IsDeferredLoadPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="TilePath"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty TilePathProperty = DependencyProperty.Register("TilePath", typeof(string), typeof(BingMapsMapImagery), new PropertyMetadata(null, (o, e) => (o as BingMapsMapImagery).OnPropertyChanged(TilePathPropertyName, e.OldValue, e.NewValue)));
        /// <summary>
        /// Identifies the <see cref="SubDomains"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty SubDomainsProperty = DependencyProperty.Register("SubDomains", typeof(ObservableCollection<string>), typeof(BingMapsMapImagery), new PropertyMetadata(null, OnSubDomainsChanged));

        private static void OnSubDomainsChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
        {
            ((BingMapsMapImagery)d).OnPropertyChanged(SubDomainsPropertyName, e.OldValue, e.NewValue);
        }

        /// <summary>
        /// Identifies the <see cref="CultureName"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty CultureNameProperty = DependencyProperty.Register("CultureName", typeof(string), typeof(BingMapsMapImagery), new PropertyMetadata("en-US", (o, e) => (o as BingMapsMapImagery).OnPropertyChanged(CultureNamePropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ApiKey"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ApiKeyProperty = DependencyProperty.Register("ApiKey", typeof(string), typeof(BingMapsMapImagery), new PropertyMetadata(string.Empty, (o, e) => (o as BingMapsMapImagery).OnPropertyChanged(ApiKeyPropertyName, e.OldValue, e.NewValue)));

        /// <summary>
        /// Identifies the <see cref="ImageryStyle"/> dependency property.
        /// </summary>
        public static readonly DependencyProperty ImageryStyleProperty = DependencyProperty.Register("ImageryStyle", typeof(BingMapsImageryStyle), typeof(BingMapsMapImagery), new PropertyMetadata(BingMapsImageryStyle.AerialWithLabels, (o, e) => (o as BingMapsMapImagery).OnPropertyChanged(ImageryStylePropertyName, e.OldValue, e.NewValue)));
        #endregion

        #region Internal dependency properties

        [TSSuppressSynthesizedInitializer]
        internal BingMapsMapImageryView BingView { get; set; }

        internal const string IsDeferredLoadPropertyName = "IsDeferredLoad";
        internal const string TilePathPropertyName = "TilePath";
        string _actualTilePath;

        internal const string ActualTilePathPropertyName = "ActualTilePath";

        internal const string SubDomainsPropertyName = "SubDomains";
        ObservableCollection<string> _actualSubDomains;

        internal const string ActualSubDomainsPropertyName = "ActualSubDomains";

        internal const string BingImageryRestUriPropertyName = "BingImageryRestUri";
        string _bingImageryRestUri;

        const string DefaultBingUri = "https://dev.virtualearth.net/REST/v1/Imagery/Metadata/";

        internal const string ActualBingImageryRestUriPropertyName = "ActualBingImageryRestUri";
        string _actualBingImageryRestUri;

        internal const string CultureNamePropertyName = "CultureName";
        internal const string ApiKeyPropertyName = "ApiKey";
        internal const string ImageryStylePropertyName = "ImageryStyle";
        #endregion

        #region Constructors and destructors
        /// <summary>
        /// Initializes a new instance of the <see cref="BingMapsMapImagery"/> class.
        /// </summary>
        public BingMapsMapImagery()
            : base(new BingMapsTileSource())
        {
            // BingView must already exist at this point, so the base constructor is relied on to
            // create the view and call OnViewCreated before this line.
            BingView.OnInit();
            // The default endpoint is stored so that a later Validate has a URI to fall back on
            // when BingImageryRestUri is null.
            ActualBingImageryRestUri = DefaultBingUri; // we need to set the default value so that we can validate this when IsDeferredLoad changes
        }
        #endregion

        #region Overrides

        /// <summary>
        /// Creates the view.
        /// </summary>
        /// <returns></returns>
        protected override GeographicMapImageryView CreateView()
        {
            return new BingMapsMapImageryView(this);
        }

        protected override void OnViewCreated(GeographicMapImageryView view)
        {
            base.OnViewCreated(view);

            this.BingView = (BingMapsMapImageryView)view;
        }
        #endregion

        #region Public properties

        /// <summary>
        /// Gets a value indicating whether this instance is initialized.
        /// </summary>
        /// <value>
        /// <c>true</c> if this instance is initialized; otherwise, <c>false</c>.
        /// If <see cref="IsDeferredLoad"/> is set to <c>true</c>, the property will remain <c>false</c> until <see cref="RequestMapSettings"/> is called.
        /// </value>
        public bool IsInitialized { get; private set; }

        /// <summary>
        /// Gets or sets a value indicating whether map settings should be loaded immediately or is <see cref="RequestMapSettings"/> is used to load the settings.
        /// </summary>
        /// <value>
        /// <c>true</c> if map settings should be loaded immediately; <c>false</c> if <see cref="RequestMapSettings"/> will be called before them.
        /// </value>
        public bool IsDeferredLoad
        {
            get { return (bool)GetValue(IsDeferredLoadProperty); }
            set { SetValue(IsDeferredLoadProperty, value); }
        }

        /// <summary>
        /// Gets or sets the Bing tile path.
        /// </summary>
        /// <value>
        /// The Bing provided Uri that the tiled images for the map can be accessed from.
        /// </value>
        public string TilePath
        {
            get { return (string)GetValue(TilePathProperty); }
            set { SetValue(TilePathProperty, value); }
        }

        /// <summary>
        /// Gets the actual tile path.
        /// </summary>
        /// <value>
        /// The actual tile path.
        /// </value>
        public string ActualTilePath
        {
            get { return this._actualTilePath; }
            internal set
            {
                var oldValue = this._actualTilePath;
                this._actualTilePath = value;
                this.OnPropertyChanged(ActualTilePathPropertyName, oldValue, this._actualTilePath);
            }
        }

        /// <summary>
        /// Gets or sets the sub domains.
        /// </summary>
        /// <value>
        /// The sequence of domains that Bing tiled images may be provided from.
        /// </value>
        public ObservableCollection<string> SubDomains
        {
            get { return (ObservableCollection<string>)GetValue(SubDomainsProperty); }
            set { SetValue(SubDomainsProperty, value); }
        }

        /// <summary>
        /// Gets the actual sub domains.
        /// </summary>
        /// <value>
        /// The actual sub domains.
        /// </value>
        public ObservableCollection<string> ActualSubDomains
        {
            get { return this._actualSubDomains; }
            internal set
            {
                var oldValue = this._actualSubDomains;
                this._actualSubDomains = value;
                this.OnPropertyChanged(ActualSubDomainsPropertyName, oldValue, this._actualSubDomains);
            }
        }

        /// <summary>
        /// Gets or sets the URI of the Bing map resource to use for the bing maps imagery.
        /// </summary>
        /// <value>
        /// The bing imagery rest URI.
        /// </value>
        public string BingImageryRestUri
        {
            get { return this._bingImageryRestUri; }
            set
            {
                var oldValue = this._bingImageryRestUri;
                this._bingImageryRestUri = value;
                this.OnPropertyChanged(BingImageryRestUriPropertyName, oldValue, this._bingImageryRestUri);
            }
        }

        /// <summary>
        /// Gets the actual bing imagery rest URI.
        /// </summary>
        /// <value>
        /// The actual bing imagery rest URI.
        /// </value>
        public string ActualBingImageryRestUri
        {
            get { return this._actualBingImageryRestUri; }
            internal set
            {
                var oldValue = this._actualBingImageryRestUri;
                this._actualBingImageryRestUri = value;
                this.OnPropertyUpdated(ActualBingImageryRestUriPropertyName, oldValue, this._actualBingImageryRestUri);
            }
        }

        /// <summary>
        /// Gets or sets the culture name.
        /// </summary>
        /// <value>
        /// The culture name.
        /// </value>
        public string CultureName
        {
            get { return (string)GetValue(CultureNameProperty); }
            set { SetValue(CultureNameProperty, value); }
        }

        /// <summary>
        /// Gets or sets the API key.
        /// </summary>
        /// <value>
        /// The API key.
        /// </value>
        public string ApiKey
        {
            get { return (string)GetValue(ApiKeyProperty); }
            set { SetValue(ApiKeyProperty, value); }
        }

        /// <summary>
        /// Gets or sets the style of the imagery that should be displayed.
        /// </summary>
        /// <value>
        /// The imagery style.
        /// </value>
        public BingMapsImageryStyle ImageryStyle
        {
            get { return (BingMapsImageryStyle)GetValue(ImageryStyleProperty); }
            set { SetValue(ImageryStyleProperty, value); }
        }
        #endregion

        #region Methods

        /// <summary>
        /// Requests the map settings to be loaded.
        /// </summary>
        public void RequestMapSettings()
        {
            // The public entry point passes true so that the request still goes out when
            // IsDeferredLoad is set; internal callers pass false and are stopped in
            // InternalRequestMapSettings while loading is deferred.
            this.RequestMapSettings(true);
        }

        private void RequestMapSettings(bool calledByUser)
        {
            if (!this.ShouldRestBeUsed())
                return;

            // The request is queued on the dispatcher rather than run inline. This lets the
            // setters that trigger validation finish first, so the request reads the final ApiKey,
            // ImageryStyle and URI values.
            this.Dispatcher.BeginInvoke((ThreadStart)(() => 
            {
                InternalRequestMapSettings(calledByUser);
                return;
            }));
        }

        /// <summary>
        /// The REST metadata lookup is used only while both TilePath and SubDomains are null.
        /// Setting either one means the caller supplies the tile location directly, and no request
        /// is sent.
        /// </summary>
        private bool ShouldRestBeUsed()
        {
            // don't use rest if the mapitems use TilePath and Subdomain.
            if (this.TilePath == null && this.SubDomains == null)
                return true;
            return false;
        }

        /// <summary>
        /// IsInitialized is cleared before anything else. It only becomes true again inside
        /// InternalRequestMapSettings, after the key has passed the check.
        /// </summary>
        private void Validate()
        {
            this.IsInitialized = false;

            // With an unusable key, the actual tile path is set to empty and the actual sub
            // domains to null, so stale tiles from a previous key are not kept.
            if (!this.IsValidApiKey())
            {
                this.UpdateActualTilePathAndSubDomain("", null);
                return;
            }

            // When loading is deferred, nothing is requested here; the caller must call
            // RequestMapSettings.
            if (!this.IsDeferredLoad)
                this.RequestMapSettings(false);
        }

        /// <summary>
        /// A key counts as usable only when it is non-empty and at least 20 characters long. A
        /// shorter key is treated the same as no key, and no request is made.
        /// </summary>
        private bool IsValidApiKey()
        {
            var key = this.ApiKey;
            if (string.IsNullOrEmpty(key) || key.Length < 20)
                return false;

            return true;
        }

        /// <summary>
        /// Aborting the in-flight request makes its callback run without a usable response, so an
        /// older answer does not overwrite settings for newer property values.
        /// </summary>
        private void CancelPendingRequest()
        {
            var pending = _pendingBingRequest;
            _pendingBingRequest = null;
            if (pending != null)
                pending.Abort();
        }

        /// <summary>
        /// Both values are applied on the dispatcher because this method is also called from the
        /// web response callback, which does not run on the UI thread. A null list gives null
        /// ActualSubDomains rather than an empty collection.
        /// </summary>
        private void UpdateActualTilePathAndSubDomain(string tilePath, List<string> subDomains)
        {
            this.Dispatcher.BeginInvoke((ThreadStart)(() =>
            {
                // Assigning ActualTilePath raises a property change. An empty or null value sends
                // OnPropertyChanged back into Validate.
                if (tilePath != this.ActualTilePath)
                    this.ActualTilePath = tilePath;

                var obs = subDomains == null ? null : new ObservableCollection<string>(subDomains);
                if (this.ActualSubDomains != obs)
                    this.ActualSubDomains = obs;
                return;
            }));
        }

        void InternalRequestMapSettings(bool calledByUser)
        {
            // This repeats the deferred check because the setting may have changed between queuing
            // and running.
            if (!calledByUser && this.IsDeferredLoad == true)
                return;

            if (!IsValidApiKey())
            {
                this.IsInitialized = false;
                this.UpdateActualTilePathAndSubDomain("", null);
                return;
            }

            // IsInitialized is set before the request completes, so it reports that a request was
            // made, not that tiles arrived.
            this.IsInitialized = true;

            string bingUrl = null;
            // An explicit BingImageryRestUri takes priority over ActualBingImageryRestUri. Either
            // one must be a well-formed absolute URI; otherwise no request is made and the tile
            // settings are cleared.
            if (this.BingImageryRestUri != null)
            {
                if (StandardUri.IsWellFormedUriString(this.BingImageryRestUri, UriKind.Absolute))
                    bingUrl = this.BingImageryRestUri;
            }
            else
            {
                if (StandardUri.IsWellFormedUriString(this.ActualBingImageryRestUri, UriKind.Absolute))
                    bingUrl = this.ActualBingImageryRestUri;
            }

            if (bingUrl == null)
            {
                this.UpdateActualTilePathAndSubDomain("", null);
                return;
            }
            // Update the endpoint URI based on the selected imagery style.
            BingMapsImageryStyle style = this.ImageryStyle;

            // The imagery style's enum name is appended as the last path segment. For example, the
            // default URI with AerialWithLabels becomes ".../Imagery/Metadata/AerialWithLabels".
            bingUrl = bingUrl + style;
            string queryString = "key=" + ApiKey + "&include=ImageryProviders";
            string request = bingUrl + "?" + queryString;

            // The request is stored so that CancelPendingRequest can abort it when a relevant
            // property changes before the response arrives.
            _pendingBingRequest = WebRequest.Create(request);
            _pendingBingRequest.BeginGetResponse(new AsyncCallback(GetResponseCompleted), _pendingBingRequest);
        }

        private void GetResponseCompleted(IAsyncResult res)
        {
            // This runs on a thread-pool thread. The request comes from AsyncState, not from the
            // field, because the field may already hold a newer request.
            var request = (HttpWebRequest)res.AsyncState;
            if (request != _pendingBingRequest)
                return;
            if (!request.HaveResponse)
            {
                this.UpdateActualTilePathAndSubDomain("", null);
                return;
            }

            WebResponse response;
            try
            {
                // EndGetResponse throws for aborted requests and for HTTP or network failures.
                // Every such case clears the tile settings instead of propagating the exception.
                response = request.EndGetResponse(res);
            }
            catch(Exception)
            {
                this.UpdateActualTilePathAndSubDomain("", null);
                return;
            }

            var ser = new DataContractJsonSerializer(typeof(BingResponse));
            var mapResources = (BingResponse)ser.ReadObject(response.GetResponseStream());
            // Only the first resource of the first resource set is used. If either list is missing
            // or empty, the method returns without touching the current settings.
            if (mapResources.ResourceSets == null || mapResources.ResourceSets.Count < 1 ||
                mapResources.ResourceSets[0].Resources == null || mapResources.ResourceSets[0].Resources.Count < 1)
                return;

            string tilePath = mapResources.ResourceSets[0].Resources[0].ImageUrl;
            var subDomains = mapResources.ResourceSets[0].Resources[0].ImageUrlSubdomains;

            this.UpdateActualTilePathAndSubDomain(tilePath, subDomains);
        }

        [SuppressMessage("Microsoft.Usage", "CA2213:DisposableFieldsShouldBeDisposed", MessageId = "_pendingBingRequest", Justification = "Request is disposed in WebReq.Abort()")]
        private WebRequest _pendingBingRequest;
        #endregion

        #region Event Handlers

        /// <summary>
        /// Any edit to the current sub domain collection refreshes the view, revalidates, and
        /// re-raises SubDomains with the same collection as both old and new value, so listeners
        /// see content changes too.
        /// </summary>
        private void ActualSubDomains_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            // The GOT is watching a .NET PropertyChanged event to be notified when the SubDmains property changes, now it will also raise a PropertyChanged event
            // when the SubDmains collection changes.
            this.View.NeedsRefresh();
            this.Validate();
            this.OnPropertyChanged(SubDomainsPropertyName, this.ActualSubDomains, this.ActualSubDomains);
        }

        /// <summary>
        /// This is the single dispatch point for every property change. Each case runs its side
        /// effects first, and then OnPropertyUpdated forwards the change in every case.
        /// </summary>
        private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            switch (propertyName)
            {
                case ApiKeyPropertyName:
                    this.Validate();
                    break;

                case IsDeferredLoadPropertyName:
                    this.Validate();
                    break;

                // An explicit TilePath cancels any metadata request and replaces ActualTilePath
                // directly. Setting it to null or empty leads to Validate through the
                // ActualTilePath case.
                case TilePathPropertyName:
                    this.CancelPendingRequest();
                    this.ActualTilePath = (string)newValue;
                    this.BingView.OnTilePathPropertyChanged();
                    this.View.NeedsRefresh();
                    break;

                case CultureNamePropertyName:
                    this.BingView.OnCultureNamePropertyChanged();
                    this.View.NeedsRefresh();
                    break;

                case ImageryStylePropertyName:
                    this.Validate();
                    break;

                // The handler is moved from the old collection to the new one. Unsubscribing
                // before reassigning keeps only one collection attached.
                case SubDomainsPropertyName:
                    this.CancelPendingRequest();
                    var oldDomains = (ObservableCollection<string>)oldValue;
                    var newDomains = (ObservableCollection<string>)newValue;

                    if (this.ActualSubDomains != null)
                        this.ActualSubDomains.CollectionChanged -= ActualSubDomains_CollectionChanged;

                    this.ActualSubDomains = newDomains;

                    if (this.ActualSubDomains != null)
                        newDomains.CollectionChanged += ActualSubDomains_CollectionChanged;

                    this.BingView.OnSubDomainsPropertyChanged();
                    this.View.NeedsRefresh();
                    break;

                // A non-empty actual tile path needs nothing more. An empty or null path triggers
                // Validate, which may issue a new metadata request.
                case ActualTilePathPropertyName:
                    if (!string.IsNullOrEmpty((string)newValue))
                        break;
                    this.Validate();
                    break;

                // A user-supplied REST URI is copied into ActualBingImageryRestUri. That setter
                // raises only OnPropertyUpdated, so validation is done explicitly here.
                case BingImageryRestUriPropertyName:
                    this.ActualBingImageryRestUri = (string)newValue;
                    this.CancelPendingRequest();
                    this.Validate();
                    break;

                case ActualBingImageryRestUriPropertyName:
                    this.CancelPendingRequest();
                    this.Validate();
                    break;
            }

            this.OnPropertyUpdated(propertyName, oldValue, newValue);
        }

        #endregion
    }
}
