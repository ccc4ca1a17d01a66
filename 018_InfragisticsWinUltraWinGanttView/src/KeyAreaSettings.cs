namespace Infragistics.Win.UltraWinGanttView
{
    #region Imports
    using System;
    using System.Runtime.Serialization;
    using System.ComponentModel;
    using Infragistics.Shared;
    using Infragistics.Win;
    #endregion // Imports
    /// <summary>
    /// Represents settings for a particular print portion.
    /// </summary>
    [Serializable()]
    public class KeyAreaSettings : SubObjectBaseWithAppearanceManager
    {
        #region Private Vars

		/// <summary>
		/// One tenth of an inch converted to pixels, computed once when the type is first used; the
		/// same value is used for top and bottom.
		/// </summary>
		internal static readonly int leftRightMargin = Infragistics.Win.DrawUtility.InchesToPixels(0.1f, true);
		internal static readonly int topBottomMargin = Infragistics.Win.DrawUtility.InchesToPixels(0.1f, true);
        #endregion // Private Vars

        #region Constructor

		/// <summary>
		/// Holds no settings besides its appearance, so it keeps no reference to the owning legend.
		/// </summary>
		internal KeyAreaSettings(Infragistics.Win.AppearancesCollection appearances) : base(appearances)
        {
        }

        #region Serialization Constructor

        /// <summary>
        /// Initializes a new <see cref="KeyAreaSettings"/> instance from serialized data.
        /// </summary>
        protected KeyAreaSettings(SerializationInfo info, StreamingContext context) : base(info, context)
        {
        }

        #endregion //Serialization Constructor

        #endregion // Constructor


        #region Appearance

        /// <summary>
        /// Returns or sets a <see cref="Appearance"/> that will determine the display style of labels.
        /// </summary>
		[LocalizedCategory("LC_Appearance")]
		[LocalizedDescription("LD_KeyAreaSettings_P_Appearance")]
		[DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
		public AppearanceBase Appearance
		{
			get	{ return this.AppearanceManager.GetAppearance((int)KeyAreaSettingsAppearanceManagerAppearanceIndex.KeyAreaSettings); }
			set { this.AppearanceManager.SetAppearance((int)KeyAreaSettingsAppearanceManagerAppearanceIndex.KeyAreaSettings, value); }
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
			get { return this.AppearanceManager.HasAppearance((int)KeyAreaSettingsAppearanceManagerAppearanceIndex.KeyAreaSettings); }
		}
		
		/// <summary>
		/// Indicates whether the <see cref="Appearance"/> property needs to be persisted.
		/// </summary>
		/// <returns>True if the property value has been changed and needs to be persisted; otherwise false.</returns>
		protected internal bool ShouldSerializeAppearance()
		{
			return this.AppearanceManager.ShouldSerializeAppearance((int)KeyAreaSettingsAppearanceManagerAppearanceIndex.KeyAreaSettings);
		}
		
		/// <summary>
		/// Resets the <see cref="Appearance"/> to its default value.
		/// </summary>
		[EditorBrowsable(EditorBrowsableState.Advanced)]
		public void ResetAppearance()
		{
			this.AppearanceManager.ResetAppearance((int)KeyAreaSettingsAppearanceManagerAppearanceIndex.KeyAreaSettings);
		}

		#endregion // Appearance

        #region Base class overrides

        #region AppearanceManagerPropIds

        /// <summary>
        /// Returns an array describing the property ids of the objects that will be maintained by the AppearanceManager.
        /// </summary>
        protected override Enum[] AppearanceManagerPropIds
        {
            get
            {
                // A single appearance slot; the KeyAreaSettings appearance index used by the
                // Appearance property must refer to this entry.
                return new Enum[]
				{
					KeyAreaSettingsPropertyIds.Appearance
				};
            }
        }

        #endregion // AppearanceManagerPropIds


        #region Reset

        /// <summary>
        /// Resets all resettable (persistable) properties to their default values.
        /// </summary>
        public override void Reset()
        {
            // Only the appearance exists to reset, and that is handled by the base class.
            base.Reset ();
        }

        #endregion // Reset

        #region ShouldSerialize

        /// <summary>
        /// Indicates if any (persistable) properties have been modified.
        /// </summary>
        /// <returns>True if a persistable property has been modified, otherwise false.</returns>
        public override bool ShouldSerialize()
        {
            // Modified only when the base reports a changed appearance.
            return base.ShouldSerialize(); 
		}

        #endregion // ShouldSerialize

        #endregion // Base class overrides
    }
}
