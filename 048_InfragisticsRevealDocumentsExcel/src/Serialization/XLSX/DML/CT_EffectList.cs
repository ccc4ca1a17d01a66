namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

    /// <summary>
    /// (Effect Container) This element specifies a list of effects.
    /// </summary>
    /// <remarks>
    /// <para>
    /// Effects defined in here are applied directly to the parent object, instead of being defined as part of references that are looked up in the theme.  Requires A Render Extension or Compatibility Layer Extension to support this element.    
    /// </para>
    /// </remarks>
    internal class CT_EffectList : ISupportSetProperty
    {

        #region Member Variables

        /// <summary>
        /// Each effect kind has at most one slot, so a repeated child element overwrites the
        /// earlier one and the last one read is kept.
        /// </summary>
        private CT_BlurEffect blurField;

        private CT_FillOverlayEffect fillOverlayField;

        private CT_GlowEffect glowField;

        private CT_InnerShadowEffect innerShdwField;

        private CT_OuterShadowEffect outerShdwField;

        private CT_PresetShadowEffect prstShdwField;

        private CT_ReflectionEffect reflectionField;

        private CT_SoftEdgesEffect softEdgeField;

        #endregion
        //CT_EffectList

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_EffectList"/> class.
        /// </summary>
        public CT_EffectList()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Blur
        /// <summary>
        /// Gets or sets the Blur value 
        /// </summary>
        /// <remarks>
        /// <para class="body">Allows you to specify a blur effect to a shape or control.</para>
        /// </remarks>
        public CT_BlurEffect Blur
        {
            get
            {
                return this.blurField;
            }
            set
            {
                this.blurField = value;
            }
        }
        #endregion //Blur
        #region FillOverlay
        /// <summary>
        /// Gets or sets the FillOverlay value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies an additional fill on the shape or control that the effects are applied to.</para>
        /// </remarks>
        public CT_FillOverlayEffect FillOverlay
        {
            get
            {
                return this.fillOverlayField;
            }
            set
            {
                this.fillOverlayField = value;
            }
        }
        #endregion //FillOverlay
        #region Glow
        /// <summary>
        /// Gets or sets the Glow value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies a glow effect on the parent element.</para>
        /// </remarks>
        public CT_GlowEffect Glow
        {
            get
            {
                return this.glowField;
            }
            set
            {
                this.glowField = value;
            }
        }
        #endregion //Glow
        #region InnerShdw
        /// <summary>
        /// Gets or sets the InnerShdw value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element describes an inner shadow based on the shape or control geometry.</para>
        /// </remarks>
        public CT_InnerShadowEffect InnerShdw
        {
            get
            {
                return this.innerShdwField;
            }
            set
            {
                this.innerShdwField = value;
            }
        }
        #endregion //InnerShdw
        #region OuterShdw
        /// <summary>
        /// Gets or sets the OuterShdw value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element describes an outer shadow based on the shape or control geometry.</para>
        /// </remarks>
        public CT_OuterShadowEffect OuterShdw
        {
            get
            {
                return this.outerShdwField;
            }
            set
            {
                this.outerShdwField = value;
            }
        }
        #endregion //OuterShdw
        #region PrstShdw
        /// <summary>
        /// Gets or sets the PrstShdw value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element describes a preset shadow effect based on the shape or control geometry.</para>
        /// </remarks>
        public CT_PresetShadowEffect PrstShdw
        {
            get
            {
                return this.prstShdwField;
            }
            set
            {
                this.prstShdwField = value;
            }
        }
        #endregion //PrstShdw
        #region Reflection
        /// <summary>
        /// Gets or sets the Reflection value 
        /// </summary>
        /// <remarks>
        /// <para class="body">Specifies a reflection shadow on a shape or control.</para>
        /// </remarks>
        public CT_ReflectionEffect Reflection
        {
            get
            {
                return this.reflectionField;
            }
            set
            {
                this.reflectionField = value;
            }
        }
        #endregion //Reflection
        #region SoftEdge
        /// <summary>
        /// Gets or sets the SoftEdge value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies a soft edges effect where the edges of the shape fade out slightly.</para>
        /// </remarks>
        public CT_SoftEdgesEffect SoftEdge
        {
            get
            {
                return this.softEdgeField;
            }
            set
            {
                this.softEdgeField = value;
            }
        }
        #endregion //SoftEdge
        #endregion //Properties

        #region Methods

        #region SetProperty
        /// <summary>
        /// Sets the value of the specified property
        /// </summary>
        /// <param name="propId">Property identifier</param>
        /// <param name="value">Property value</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Routes each child id to its slot; ids not listed here are ignored without error.
            switch (propId)
            {
                case ElementPropertyIds.Blur:          // Blur_CT_BlurEffect
                    // With "as", a value of the wrong type stores null and clears an effect that
                    // was already set.
                    this.Blur = value as CT_BlurEffect;
                    break;
                case ElementPropertyIds.FillOverlay:   // FillOverlay_CT_FillOverlayEffect
                    this.FillOverlay = value as CT_FillOverlayEffect;
                    break;
                case ElementPropertyIds.Glow:          // Glow_CT_GlowEffect
                    this.Glow = value as CT_GlowEffect;
                    break;
                case ElementPropertyIds.InnerShdw:     // InnerShdw_CT_InnerShadowEffect
                    this.InnerShdw = value as CT_InnerShadowEffect;
                    break;
                case ElementPropertyIds.OuterShdw:     // OuterShdw_CT_OuterShadowEffect
                    this.OuterShdw = value as CT_OuterShadowEffect;
                    break;
                case ElementPropertyIds.PrstShdw:      // PrstShdw_CT_PresetShadowEffect
                    // A preset shadow is held separately from the inner and outer shadows, so all
                    // three can be non-null at the same time.
                    this.PrstShdw = value as CT_PresetShadowEffect;
                    break;
                case ElementPropertyIds.Reflection:    // Reflection_CT_ReflectionEffect
                    this.Reflection = value as CT_ReflectionEffect;
                    break;
                case ElementPropertyIds.SoftEdge:      // SoftEdge_CT_SoftEdgesEffect
                    this.SoftEdge = value as CT_SoftEdgesEffect;
                    // A SoftEdge assigned here replaces any earlier SoftEdge from the same list.
                    break;
            }
        }
        #endregion //SetProperty
        #region ToString
        /// <summary>
        /// Returns the name of the type
        /// </summary>
        /// <returns>The name of the type</returns>
        public override string ToString()
        {
            Type t = this.GetType();
            return (t == null) ? base.ToString() : t.Name;
        }
        #endregion //ToString
        #endregion //Methods
    }
}
