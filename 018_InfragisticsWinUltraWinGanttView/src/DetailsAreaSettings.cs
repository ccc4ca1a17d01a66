namespace Infragistics.Win.UltraWinGanttView
{
    #region Imports
    using System;
    using System.Runtime.Serialization;
    using Infragistics.Win.Design;
    using System.ComponentModel;
    using Infragistics.Win.Printing;
    using Infragistics.Shared;
    using Infragistics.Shared.Serialization;
    #endregion // Imports

    /// <summary>
    /// Represents the details area of a legend used to display specific text.
    /// </summary>
    [Serializable()]
    public class DetailsAreaSettings : SubObjectBaseWithAppearanceManager
    {
        /// <summary>
        /// Computed once per process from the current culture's resource string with both
        /// page-number tokens filled into its placeholders; a later culture change does not update
        /// it.
        /// </summary>
        private static readonly string DEFAULT_TEXTLEFT = string.Format(SR.GetString("DetailsArea_Default_TextLeft"),
            UltraGanttViewPrintDocument.VerticalPageNumberToken, UltraGanttViewPrintDocument.HorizontalPageNumberToken);

        #region Private Vars
        /// <summary>
        /// Only the left text starts non-empty; center and right start as null.
        /// </summary>
        private string textLeft = DEFAULT_TEXTLEFT;
        private string textCenter;
        private string textRight;
        /// <summary>
        /// Built on first use from the owning legend's print document and cleared whenever the
        /// owner changes.
        /// </summary>
        private HeaderFooterPageSection headerFooterPageSection;
        /// <summary>
        /// Stays null after deserialization until LegendSettings calls InitializeLegendSettings.
        /// </summary>
        private LegendSettings legendSettings = null;
        #endregion // Private Vars
        #region Constructor
        /// <summary>
        /// The owner may be stored as given; while it is null the formatted text methods return
        /// null.
        /// </summary>
        internal DetailsAreaSettings(LegendSettings legendSettings, Infragistics.Win.AppearancesCollection appearances)
            : base(appearances)
        {
            InitializeLegendSettings(legendSettings);
        }

        #region Serialization Constructor

        /// <summary>
        /// Initializes a new <see cref="DetailsAreaSettings"/> instance from serialized data.
        /// </summary>
        protected DetailsAreaSettings(SerializationInfo info, StreamingContext context) : base(info, context)
        {
            // Only the three text entries are read; missing ones keep their defaults, so an absent
            // TextLeft entry means the default text.
            SerializationInfoEnumerator e = info.GetEnumerator();

            while (e.MoveNext())
            {
                SerializationEntry entry = e.Current;

                switch (entry.Name)
                {
                    case "TextLeft":
                        // The current value is the fallback, so a failed read leaves the default
                        // left text.
                        this.textLeft = (string)Utils.DeserializeProperty(entry, typeof(string), this.textLeft);
                        break;
                    case "TextCenter":
                        this.textCenter = (string)Utils.DeserializeProperty(entry, typeof(string), this.textCenter);
                        break;
                    case "TextRight":
                        this.textRight = (string)Utils.DeserializeProperty(entry, typeof(string), this.textRight);
                        break;
                }
            }
        }

        #endregion // Serialization Constructor

        #endregion // Constructor

        #region Appearance

        /// <summary>
        /// Returns or sets a <see cref="Appearance"/> that will determine the display style of the details area.
        /// </summary>
        [LocalizedCategory("LC_Appearance")]
        [LocalizedDescription("LD_DetailsAreaSettings_P_Appearance")]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public AppearanceBase Appearance
        {
            get { return this.AppearanceManager.GetAppearance((int)DetailsAreaSettingsAppearanceManagerAppearanceIndex.DetailsAreaSettings); }
            set { this.AppearanceManager.SetAppearance((int)DetailsAreaSettingsAppearanceManagerAppearanceIndex.DetailsAreaSettings, value); }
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
            get { return this.AppearanceManager.HasAppearance((int)DetailsAreaSettingsAppearanceManagerAppearanceIndex.DetailsAreaSettings); }
        }

        /// <summary>
        /// Indicates whether the <see cref="Appearance"/> property needs to be persisted.
        /// </summary>
        /// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
        protected internal bool ShouldSerializeAppearance()
        {
            return this.AppearanceManager.ShouldSerializeAppearance((int)DetailsAreaSettingsAppearanceManagerAppearanceIndex.DetailsAreaSettings);
        }

        /// <summary>
        /// Resets the <see cref="Appearance"/> to its default value.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        public void ResetAppearance()
        {
            this.AppearanceManager.ResetAppearance((int)DetailsAreaSettingsAppearanceManagerAppearanceIndex.DetailsAreaSettings);
        }

        #endregion // Appearance

        #region TextLeft

        /// <summary>
        /// Returns or sets the text to render when this <see cref="DetailsAreaSettings"/> is rendered.
        /// </summary>
        [DefaultValue(null)]
        [Editor(typeof(MultiLineTextEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDescription("LD_DetailsAreaSettings_P_TextLeft")]
        [LocalizedCategory("LC_Appearance")]
        public string TextLeft
        {
            get { return this.textLeft; }
            set
            {
                // Uses string equality, so setting identical text raises no notification; null and
                // empty count as different values.
                if (value == this.textLeft)
                    return;

                this.textLeft = value;
                // Reuses the print document's TextLeft property id rather than one of this class's
                // own.
                this.NotifyPropChange(UltraPrintDocumentPropertyIds.TextLeft);
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TextLeft"/> property needs to be persisted.
        /// </summary>
        /// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
        protected internal bool ShouldSerializeTextLeft()
        {
            // Culture-sensitive comparison against the default; null compares unequal to the
            // default, so clearing the left text is persisted as a change.
            return string.Compare(this.textLeft, DEFAULT_TEXTLEFT) != 0;
        }

        /// <summary>
        /// Resets the <see cref="TextLeft"/> property to its default value.
        /// </summary>
        public void ResetTextLeft()
        {
            // Assigns through the setter so listeners are notified when the text actually changes.
            this.TextLeft = DEFAULT_TEXTLEFT;
        }

        private bool HasTextLeft
        {
            get { return null != this.textLeft && this.textLeft.Length > 0; }
        }

        #endregion // TextLeft

        #region TextCenter

        /// <summary>
        /// Returns or sets the text to render when this <see cref="DetailsAreaSettings"/> is rendered.
        /// </summary>
        [DefaultValue(null)]
        [Editor(typeof(MultiLineTextEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDescription("LD_DetailsAreaSettings_P_TextCenter")]
        [LocalizedCategory("LC_Appearance")]
        public string TextCenter
        {
            get { return this.textCenter; }
            set
            {
                if (value == this.textCenter)
                    return;

                this.textCenter = value;
                this.NotifyPropChange(UltraPrintDocumentPropertyIds.TextCenter);
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TextCenter"/> property needs to be persisted.
        /// </summary>
        /// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
        protected internal bool ShouldSerializeTextCenter()
        {
            // Null and empty both count as default here, so an empty string is not persisted and
            // loads back as null.
            return !String.IsNullOrEmpty(this.textCenter);
        }

        /// <summary>
        /// Resets the <see cref="TextCenter"/> property to its default value.
        /// </summary>
        public void ResetTextCenter()
        {
            // The default for center text is null, which TextCenter's DefaultValue(null) also
            // declares.
            this.TextCenter = null;
        }


        private bool HasTextCenter
        {
            get { return null != this.textCenter && this.textCenter.Length > 0; }
        }

        #endregion // TextCenter

        #region TextRight

        /// <summary>
        /// Returns or sets the text to render when this <see cref="DetailsAreaSettings"/> is rendered.
        /// </summary>
        [DefaultValue(null)]
        [Editor(typeof(MultiLineTextEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDescription("LD_DetailsAreaSettings_P_TextRight")]
        [LocalizedCategory("LC_Appearance")]
        public string TextRight
        {
            get { return this.textRight; }
            set
            {
                if (value == this.textRight)
                    return;

                this.textRight = value;
                this.NotifyPropChange(UltraPrintDocumentPropertyIds.TextRight);
            }
        }

        /// <summary>
        /// Indicates whether the <see cref="TextRight"/> property needs to be persisted.
        /// </summary>
        /// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
        protected internal bool ShouldSerializeTextRight()
        {
            // Same rule as TextCenter: only non-empty text is persisted.
            return !String.IsNullOrEmpty(this.textRight);
        }

        /// <summary>
        /// Resets the <see cref="TextRight"/> property to its default value.
        /// </summary>
        public void ResetTextRight()
        {
            this.TextRight = null;
        }

        private bool HasTextRight
        {
            get { return null != this.textRight && this.textRight.Length > 0; }
        }

        #endregion // TextRight

        #region HasText
        private bool HasText
        {
            // True when at least one of the three texts is non-empty.
            get { return this.HasTextLeft || this.HasTextCenter || this.HasTextRight; }
        }

        #endregion // HasText
        #region HeaderFooterPageSection
        private HeaderFooterPageSection HeaderFooterPageSection
        {
            get
            {
                // Built lazily because the owning legend may not be known when this object is
                // constructed or deserialized.
                if (null == this.headerFooterPageSection)
                {
                    // Without an owner no print document is available, so no section is created
                    // and null is returned; a later call retries.
                    if (null == this.legendSettings)
                        return null;

                    // we are going to piggyback off the implementation in the header/footer area
                    // settings
                    this.headerFooterPageSection = new HeaderFooterPageSection(this.legendSettings.UltraGanttViewPrintDocument, true);
                }

                return this.headerFooterPageSection;
            }
        }
        #endregion // HeaderFooterPageSection
        #region UltraGanttViewPrintDocument
        private UltraGanttViewPrintDocument UltraGanttViewPrintDocument
        {
            get
            {
                // Null until an owner is set through the constructor or InitializeLegendSettings.
                if (null == this.legendSettings)
                    return null;

                return this.legendSettings.UltraGanttViewPrintDocument;
            }
        }
        #endregion // UltraGanttViewPrintDocument
        #region Methods
        internal string GetFormattedTextLeft()
        {
            return this.GetFormattedText(this.textLeft);
        }

        internal string GetFormattedTextCenter()
        {
            return this.GetFormattedText(this.textCenter);
        }

        internal string GetFormattedTextRight()
        {
            return this.GetFormattedText(this.textRight);
        }

        /// <summary>
        /// Returns null when no print document can be reached; otherwise the document expands its
        /// tokens, such as the page numbers, using the header/footer section.
        /// </summary>
        internal string GetFormattedText(string original)
        {
            UltraGanttViewPrintDocument doc = this.UltraGanttViewPrintDocument;

            if (null == doc)
                return null;

            return doc.GetFormattedDetailsString(this.HeaderFooterPageSection, original);
        }
        #endregion // Methods
        #region Base class overrides

        #region InitializeLegendSettings
        internal void InitializeLegendSettings(LegendSettings legendSettings)
        {
            // The cached section belongs to the previous owner's document, so it is dropped and
            // rebuilt on next use.
            this.headerFooterPageSection = null;
            this.legendSettings = legendSettings;
        }
        #endregion // InitializeLegendSettings
		
		#region AppearanceManagerPropIds
		/// <summary>
		/// Returns an array describing the property ids of the objects that will be maintained by the AppearanceManager.
		/// </summary>
		protected override System.Enum[] AppearanceManagerPropIds
		{
			get
			{
				return new Enum[]
				{
					DetailsAreaSettingsPropertyIds.Appearance
				};
			}
		}
		#endregion // AppearanceManagerPropIds
		#region GetObjectData
		/// <summary>
		/// Returns the <see cref="SerializationInfo"/> with the data needed to serialize the sub object
		/// </summary>
		protected override void GetObjectData(SerializationInfo info, StreamingContext context)
		{
			// Each text is written only when it differs from its default; the names must match the
			// serialization constructor's case labels.
			base.GetObjectData(info, context);
			
			if ( this.ShouldSerializeTextLeft() )
				Utils.SerializeProperty(info, "TextLeft", this.textLeft);
			
			if ( this.ShouldSerializeTextCenter() )
				Utils.SerializeProperty(info, "TextCenter", this.textCenter);
			
			if ( this.ShouldSerializeTextRight() )
				Utils.SerializeProperty(info, "TextRight", this.textRight);
		}
		#endregion // GetObjectData
		#region Reset
		/// <summary>
		/// Resets properties to their default values.
		/// </summary>
		public override void Reset()
		{
			// Texts are reset through their setters, one notification per changed value, before
			// the base resets the appearance.
			this.ResetTextLeft();
			this.ResetTextCenter();
			this.ResetTextRight();

			base.Reset();
		}
		#endregion // Reset

        #region ShouldSerialize

        /// <summary>
        /// Indicates where any of the persistable properties have been modified
        /// </summary>
        /// <returns>True if any persistable property has been modified; otherwise false</returns>
        public override bool ShouldSerialize()
        {
            // Stops at the first modified item; a left text that was cleared to null counts as
            // modified.
            return base.ShouldSerialize() ||
                this.ShouldSerializeTextLeft() ||
                this.ShouldSerializeTextCenter() ||
                this.ShouldSerializeTextRight();
        }
        #endregion // ShouldSerialize

        #endregion // Base class overrides
    }
}
