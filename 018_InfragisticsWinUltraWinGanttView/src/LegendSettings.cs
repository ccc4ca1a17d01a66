namespace Infragistics.Win.UltraWinGanttView
{
	#region Imports
	using System;
	using System.ComponentModel;
	using System.Runtime.Serialization;
	using Infragistics.Shared;
	using Infragistics.Shared.Serialization;
    using Infragistics.Win;
	using Infragistics.Win.UltraWinGanttView.Internal;
	#endregion // Imports

	/// <summary>
	/// Represents a ShowLegend setting used by an <see cref="UltraGanttViewPrintDocument"/>.
	/// </summary>
	[Serializable()]
	public class LegendSettings : SubObjectBaseWithAppearanceManager
	{
		#region Constants

		/// <summary>
		/// Legend prints on every page unless changed; ShouldSerializeShowLegend and
		/// ResetShowLegend compare against this same constant, so changing it changes what counts
		/// as modified.
		/// </summary>
		private const ShowLegend DEFAULT_ShowLegend = Infragistics.Win.UltraWinGanttView.ShowLegend.OnEveryPage;

		/// <summary>
		/// Default details width is 2, inside the 0 to 5 range the DetailsAreaWidth setter
		/// enforces, so ResetDetailsAreaWidth never throws.
		/// </summary>
		private const float DEFAULT_DetailsAreaWidth = 2f;
		#endregion // Constants

		#region Private Vars

        /// <summary>
        /// Created lazily by the DetailsAreaSettings getter or restored by deserialization; null
        /// means never touched and nothing to persist.
        /// </summary>
        private DetailsAreaSettings detailsAreaSettings;
        /// <summary>
        /// Created lazily like detailsAreaSettings; while null it is treated as default by
        /// ShouldSerializeKeyAreaSettings.
        /// </summary>
        private KeyAreaSettings keyAreaSettings;
        /// <summary>
        /// Set through InitializePrintDocument, never by the serialization constructor, so a
        /// deserialized instance holds null here until the owner calls it.
        /// </summary>
        private UltraGanttViewPrintDocument ultraGanttViewPrintDocument;
		private ShowLegend showLegend     = DEFAULT_ShowLegend;
        private float detailsAreaWidth  = DEFAULT_DetailsAreaWidth;
		#endregion // Private Vars

        #region Constructor
        /// <summary>
        /// Initializes a new <see cref="LegendSettings"/>.
        /// </summary>
        /// <param name="ultraGanttViewPrintDocument">Associated UltraGanttViewPrintDocument.</param>
        /// <param name="appearances"></param>
        internal LegendSettings(UltraGanttViewPrintDocument ultraGanttViewPrintDocument, Infragistics.Win.AppearancesCollection appearances)
            : base (appearances)
		{
            // Routed through the same initializer the owner uses after deserialization, so both
            // paths store the document the same way.
            this.InitializePrintDocument(ultraGanttViewPrintDocument);
		}

		#region Serialization Constructor
		/// <summary>
		/// Initializes a new <see cref="LegendSettings"/> instance from serialized data.
		/// </summary>
        protected LegendSettings( SerializationInfo info, StreamingContext context) : base(info, context)
		{
			// Entries are read by name in whatever order they were written; unknown names are
			// ignored and absent ones keep their field initializer defaults.
			SerializationInfoEnumerator	e = info.GetEnumerator();

			while ( e.MoveNext() )
			{
				SerializationEntry		entry = e.Current;

				switch (entry.Name)
				{
					case "KeyAreaSettings":
						// Unhook any existing instance before replacing it so the old sub object
						// no longer forwards its changes to this legend.
						if (null != this.keyAreaSettings)
							this.keyAreaSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
						
						// The current field is passed as the fallback value, which during
						// construction is normally null.
						this.keyAreaSettings = (KeyAreaSettings)Utils.DeserializeProperty( entry, typeof(KeyAreaSettings), this.keyAreaSettings );
						
						// Rehook the restored instance so its property changes bubble up through
						// OnSubObjectPropChanged.
						if (null != this.keyAreaSettings)
							this.keyAreaSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
						
						break;
					case "DetailsAreaSettings":
						// Same unhook, restore, rehook sequence as for the key area settings.
						if (null != this.detailsAreaSettings)
							this.detailsAreaSettings.SubObjectPropChanged -= this.SubObjectPropChangeHandler;
						
						this.detailsAreaSettings = (DetailsAreaSettings)Utils.DeserializeProperty( entry, typeof(DetailsAreaSettings), this.detailsAreaSettings );
						// The restored details area has no back reference of its own; without this
						// call its formatted text methods return null because they cannot reach
						// the print document. This runs before the null check below, so a null
						// restored value would throw here.
						this.detailsAreaSettings.InitializeLegendSettings( this );
						
						if (null != this.detailsAreaSettings)
							this.detailsAreaSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
						
						break;
					case "DetailsAreaWidth":
						// Read back without the 0 to 5 range check that the property setter
						// applies.
						this.detailsAreaWidth = (float)Utils.DeserializeProperty( entry, typeof(float),  this.detailsAreaWidth);
						break;
					case "ShowLegend":
						// Read back without the enum validation that the property setter applies.
						this.showLegend = (ShowLegend)Utils.DeserializeProperty( entry, typeof(ShowLegend), this.showLegend );
						break;
				}
			}
		}
		#endregion Serialization Constructor

        #endregion // Constructor
		
		// little helper function
		internal static string GetKeyText(KeyType keyType)
		{
			// Builds a resource key from the enum member name, for example KeyType.Milestone gives
			// UltraGanttViewPrintDocument_Legend_Key_Milestone, so renaming a KeyType member needs
			// a matching resource string.
			return SR.GetString( string.Format("UltraGanttViewPrintDocument_Legend_Key_{0}", keyType.ToString()) );
		}

        #region UltraGanttViewPrintDocument

        /// <summary>
        /// Call after deserialization as well; the details area reaches the print document only
        /// through this stored reference.
        /// </summary>
        internal void InitializePrintDocument(UltraGanttViewPrintDocument ultraGanttViewPrintDocument)
        {
            this.ultraGanttViewPrintDocument = ultraGanttViewPrintDocument;
        }
        #endregion // UltraGanttViewPrintDocument

		#region Appearance

        /// <summary>
        /// Returns or sets a <see cref="Appearance"/> that will determine the display style of labels.
        /// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_LegendSettings_P_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase Appearance
		{
			get	{ return this.AppearanceManager.GetAppearance((int)LegendSettingsAppearanceManagerAppearanceIndex.LegendSettings); }
			set { this.AppearanceManager.SetAppearance((int)LegendSettingsAppearanceManagerAppearanceIndex.LegendSettings, value); }
		}

		/// <summary>
		/// Returns whether a <see cref="Appearance"/> has been allocated. (Read Only)
		/// </summary>
		/// <remarks>
		/// <para class="body">This property is useful because unlike other properties that return objects (such as Fonts), Appearance properties do not return default instances if the property has not been explicitly set. This is because an Appearance is a struct, which is a value type and cannot be set to null. Its IsDefault property can be used to determine if an Appearance has been allocated, however if you don't need to know specifically for which properties an Appearance has values, you can simply check the value of this property instead.</para> 
		/// <para class="body">Accessing an Appearance property will not cause an instance to count as having been allocated. Doing so lets you check for an allocated property before actually causing it by accessing it for its value.</para>
		/// </remarks>
		/// <seealso cref="ResetAppearance"/>
		[Browsable(false)]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public bool HasAppearance
		{
			get { return this.AppearanceManager.HasAppearance((int)LegendSettingsAppearanceManagerAppearanceIndex.LegendSettings); }
		}
		
		/// <summary>
		/// Indicates whether the <see cref="Appearance"/> property needs to be persisted.
		/// </summary>
		/// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
		protected internal bool ShouldSerializeAppearance()
		{
			return this.AppearanceManager.ShouldSerializeAppearance((int)LegendSettingsAppearanceManagerAppearanceIndex.LegendSettings);
		}
		
		/// <summary>
		/// Resets the <see cref="Appearance"/> to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			this.AppearanceManager.ResetAppearance((int)LegendSettingsAppearanceManagerAppearanceIndex.LegendSettings);
		}

		#endregion // Appearance

        #region DetailsAreaSettings
        /// <summary>
        /// A <see cref="DetailsAreaSettings"/> value that represents the style and text of the details area on a page.
        /// </summary>
        [LocalizedDescription("LD_UltraGanttViewPrintDocument_P_DetailsAreaSettings")]
        [LocalizedCategory("LC_Behavior")]
        [TypeConverter(typeof(ExpandableObjectConverter))]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public DetailsAreaSettings DetailsAreaSettings
        {
            get
            {
                // Created on first access and hooked once, so a getter used by the designer marks
                // nothing as modified until a setting actually changes.
                if (null == this.detailsAreaSettings)
                {
                    // Passes this legend as the owner so the new details area can resolve the
                    // print document for page-number tokens; a null appearances collection is
                    // given.
                    this.detailsAreaSettings = new DetailsAreaSettings(this, null);
                    this.detailsAreaSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
                }
                return this.detailsAreaSettings;
            }
        }


        /// <summary>
        /// Indicates whether the <see cref="DetailsAreaSettings"/> property needs to be persisted.
        /// </summary>
        /// <returns>True if the propert value has been changed and needs to be persisted; otherwise false</returns>
        protected internal bool ShouldSerializeDetailsAreaSettings()
        {
            // A details area that was never created counts as unchanged, so reading this does not
            // force creation.
            return null != this.detailsAreaSettings && this.detailsAreaSettings.ShouldSerialize();
        }

        /// <summary>
        /// Resets the <see cref="DetailsAreaSettings"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetDetailsAreaSettings()
        {
            // Nothing to reset when the object was never created, because it would already hold
            // defaults.
            if (null != this.detailsAreaSettings) this.detailsAreaSettings.Reset();
        }

        /// <summary>
        /// Here "has" means modified from defaults, not merely allocated.
        /// </summary>
        internal bool HasDetailsAreaSettings { get { return this.ShouldSerializeDetailsAreaSettings(); } }
        #endregion // DetailsAreaSettings
        #region KeyAreaSettings

        /// <summary>
        /// A <see cref="KeyAreaSettings"/> value that represents the style of the key area on a page.
        /// </summary>
        [LocalizedDescription("LD_LegendSettings_P_KeyAreaSettings")]
        [LocalizedCategory("LC_Behavior")]
        [TypeConverter(typeof(ExpandableObjectConverter))]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
		public KeyAreaSettings KeyAreaSettings
		{
			get 
			{ 
				// Lazy creation mirrors DetailsAreaSettings, but the key area keeps no back
				// reference to this legend.
				if (null == this.keyAreaSettings)
				{
					this.keyAreaSettings = new KeyAreaSettings(null);
					this.keyAreaSettings.SubObjectPropChanged += this.SubObjectPropChangeHandler;
				}
				return this.keyAreaSettings; 
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="KeyAreaSettings"/> property needs to be persisted.
		/// </summary>
		/// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
		protected internal bool ShouldSerializeKeyAreaSettings()
		{
			return null != this.keyAreaSettings && this.keyAreaSettings.ShouldSerialize();
		}
		
		/// <summary>
		/// Resets the <see cref="KeyAreaSettings"/> to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetKeyAreaSettings()
		{
			if ( null != this.keyAreaSettings) this.keyAreaSettings.Reset();
		}
		
		/// <summary>
		/// True only when the key area exists and differs from its defaults.
		/// </summary>
		internal bool HasKeyAreaSettings { get { return this.ShouldSerializeKeyAreaSettings(); } }
		
        #endregion // KeyAreaSettings
	

        #region ShowLegend

        /// <summary>
        /// Returns or sets the <see cref="UltraWinGanttView.ShowLegend"/> value, which determines the printing behavior of the chart's legend.
        /// </summary>
		[LocalizedCategory("LC_Behaviour")]
        [LocalizedDescription("LD_LegendSettings_P_ShowLegend")]
        public ShowLegend ShowLegend
		{
			get { return this.showLegend; }
			set 
			{ 
				// Assigning the current value is a no-op and raises no notification, and the enum
				// is validated only when the value actually changes.
				if ( this.showLegend != value )
				{
					// Rejects values that are not defined members of ShowLegend before the field
					// changes, so an invalid cast leaves the old value in place.
					GanttViewUtilities.ValidateEnum("ShowLegend", typeof(ShowLegend), value);

					this.showLegend = value;
					this.NotifyPropChange(LegendSettingsPropertyIds.ShowLegend);
				}
			}
		}

		/// <summary>
		/// Indicates whether the <see cref="ShowLegend"/> property needs to be persisted.
		/// </summary>
		/// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
		protected internal bool ShouldSerializeShowLegend() 
		{ 
			return this.showLegend != DEFAULT_ShowLegend;
		}
		/// <summary>
		/// Resets the <see cref="ShowLegend"/> property to its default value.
		/// </summary>
		public void ResetShowLegend()	
		{ 
			// Goes through the setter so listeners are notified when the reset changes the value.
			this.ShowLegend = DEFAULT_ShowLegend;
		}
        #endregion // ShowLegend

        #region DetailsAreaWidth

        /// <summary>
        /// Returns or sets a float value, which represents the width of the detail area as a fraction of the width of the printable area on the page.  Valid values lie between 0 and 5.
        /// </summary>
		[LocalizedCategory("LC_Behaviour")]
        [LocalizedDescription("LD_LegendSettings_P_DetailAreaWidth")]
        public float DetailsAreaWidth
        {
            get { return this.detailsAreaWidth; }
            set
            {
                // Equal values skip both the range check and the notification.
                if (this.detailsAreaWidth != value)
                {
                    // Bounds are inclusive: 0 and 5 are accepted, 5.01 or -0.5 throw and leave the
                    // old width in place.
                    if (value < 0 || value > 5)
                        throw new ArgumentOutOfRangeException("DetailAreaWidth", "DetailAreaWidth may not be less than 0 or greater than 5.");

                    this.detailsAreaWidth = value;
                    this.NotifyPropChange(LegendSettingsPropertyIds.DetailsAreaWidth);
                }
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="DetailsAreaWidth"/> property needs to be persisted.
        /// </summary>
        /// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
        protected internal bool ShouldSerializeDetailsAreaWidth()
        {
            // Exact float comparison with the default of 2; any other stored value, even 2.0001,
            // is persisted.
            return !(this.detailsAreaWidth == DEFAULT_DetailsAreaWidth);
        }
        /// <summary>
        /// Resets the <see cref="DetailsAreaWidth"/> property to its default value.
        /// </summary>
        public void ResetDetailsAreaWidth()
        {
            // Uses the setter so a reset notifies listeners; the default 2 passes the range check.
            this.DetailsAreaWidth = DEFAULT_DetailsAreaWidth;
        }
        #endregion // DetailsAreaWidth
		
        #region UltraGanttViewPrintDocument

        internal UltraGanttViewPrintDocument UltraGanttViewPrintDocument { get { return this.ultraGanttViewPrintDocument; } }

        #endregion // UltraGanttViewPrintDocument

		#region Base class overrides
		#region GetObjectData

		/// <summary>
		/// Returns the <see cref="SerializationInfo"/> with the data needed to serialize the sub object
		/// </summary>
		protected override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Base data, including appearances, is written first; each sub object and value is
			// then written only when it differs from its default.
			base.GetObjectData (info, context);

			// Keys written here must match the case labels in the serialization constructor, or
			// the value is silently dropped on load.
			if ( this.ShouldSerializeKeyAreaSettings() )
				Utils.SerializeProperty(info, "KeyAreaSettings", this.keyAreaSettings);
			
			if ( this.ShouldSerializeDetailsAreaSettings() )
				Utils.SerializeProperty(info, "DetailsAreaSettings", this.detailsAreaSettings);
			
			if ( this.ShouldSerializeDetailsAreaWidth() )
				Utils.SerializeProperty(info, "DetailsAreaWidth", this.detailsAreaWidth);
			
			if ( this.ShouldSerializeShowLegend() )
				Utils.SerializeProperty(info, "ShowLegend", this.showLegend);
		}

		#endregion // GetObjectData

		#region AppearanceManagerPropIds

		/// <summary>
		/// Returns an array describing the property ids of the objects that will be maintained by the AppearanceManager.
		/// </summary>
		protected override Enum[] AppearanceManagerPropIds
		{
			get
			{
				// A single appearance slot; the LegendSettings appearance index used by the
				// Appearance property must refer to this entry.
				return new Enum[]
				{
					LegendSettingsPropertyIds.Appearance
				};
			}
		}

		#endregion // AppearanceManagerPropIds

		#region OnSubObjectPropChanged
        /// <summary>
        /// Handles the propChange that is worthy of notification but didn't originiate from this object.
        /// </summary>
        /// <param name="propChange">Object identifying what property changed and how</param>
        protected override void OnSubObjectPropChanged(PropChangeInfo propChange)
        {
            // Changes from either child are rewrapped under the child's own property id so
            // listeners of the legend can tell which area changed; anything else falls to the base
            // handling.
            if (propChange.Source is DetailsAreaSettings)
            	this.NotifyPropChange( LegendSettingsPropertyIds.DetailsAreaSettings, propChange );
            else if (propChange.Source is KeyAreaSettings)
            	this.NotifyPropChange( LegendSettingsPropertyIds.KeyAreaSettings, propChange );
            else
                base.OnSubObjectPropChanged(propChange);
        }
		#endregion // OnSubObjectPropChanged

		#region Reset

		/// <summary>
		/// Resets all resettable (persistable) properties to their default values.
		/// </summary>
		public override void Reset()
		{
			// Children are only reset when they already exist, so resetting never creates them.
			base.Reset ();
			ResetDetailsAreaSettings();
			ResetKeyAreaSettings();
			ResetShowLegend();
            ResetDetailsAreaWidth();
		}

		#endregion // Reset

		#region ShouldSerialize
		
		/// <summary>
		/// Indicates if any (persistable) properties have been modified.
		/// </summary>
		/// <returns>True if a persistable property has been modified, otherwise false.</returns>
		public override bool ShouldSerialize()
		{
			// Short-circuits on the first modified item; none of these checks create the lazy sub
			// objects.
			return base.ShouldSerialize() ||
				this.ShouldSerializeDetailsAreaSettings() ||
				this.ShouldSerializeKeyAreaSettings() ||
				this.ShouldSerializeShowLegend() ||
				this.ShouldSerializeDetailsAreaWidth();
		}

		#endregion // ShouldSerialize

		#endregion // Base class overrides

        #region KeyType

        // static collection of values
		internal static readonly KeyType[] KeyTypes = (KeyType[])Enum.GetValues( typeof(KeyType) );
		// Key types
		//
		internal enum KeyType
		{
			Task,
			Progress,
			Milestone,
			Summary,
            Deadline
		}

		#endregion // KeyType
	}
}
