namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    using System;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
    using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

    /// <summary>
    /// (Shape Properties) These are the visual shape properties that can be applied to a picture. These correspond to the shape properties that can be applied to a picture.
    /// </summary>
    /// <remarks>
    /// <para class="body">This element specifies the visual shape properties that can be applied to a picture.  These are the same properties that are allowed to be modified by the user in the user interface.</para>
    /// </remarks>
    internal class CT_ShapeProperties_DML : ISupportSetProperty
    {

        #region Member Variables

        private CT_LineProperties_DML lnField;

        private CT_Scene3D scene3dField;

        private CT_Shape3D sp3dField;

        private CT_Transform2D xfrmField;

        private CT_OfficeArtExtensionList extLstField;

        private ST_BlackWhiteMode? bwModeField;

        /// <summary>
        /// The three element groups are built lazily; SetProperty walks them in geometry, fill,
        /// effect order.
        /// </summary>
        private EG_Geometry _group1;

        private EG_FillProperties _group2;

        private EG_EffectProperties _group3;

        #endregion
        //CT_ShapeProperties_DML

        #region Constructor
        /// <summary>
        /// Initializes a new instance of the <see cref="CT_ShapeProperties_DML"/> class.
        /// </summary>
        public CT_ShapeProperties_DML()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Ln
        /// <summary>
        /// Gets or sets the Ln value 
        /// </summary>
        /// <remarks>
        /// <para class="body">Specifies the outline properties to be applied to a path.  This is the outline that gets applied when a shape is stroked..</para>
        /// </remarks>
        public CT_LineProperties_DML Ln
        {
            get
            {
                return this.lnField;
            }
            set
            {
                this.lnField = value;
            }
        }
        #endregion //Ln
        #region Scene3d
        /// <summary>
        /// Gets or sets the Scene3d value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies the three-dimensional scene that is associated with this shape.  This scene is applied to *all* content that is contained within the shape, because the scene is associated with the parent group shape of all elements in the shape.</para>
        /// </remarks>
        public CT_Scene3D Scene3d
        {
            get
            {
                return this.scene3dField;
            }
            set
            {
                this.scene3dField = value;
            }
        }
        #endregion //Scene3d
        #region Sp3d
        /// <summary>
        /// Gets or sets the Sp3d value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies the three-dimensional shape that is associated with this shape.</para>
        /// </remarks>
        public CT_Shape3D Sp3d
        {
            get
            {
                return this.sp3dField;
            }
            set
            {
                this.sp3dField = value;
            }
        }
        #endregion //Sp3d
        #region Xfrm
        /// <summary>
        /// Gets or sets the Xfrm value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This element specifies the 2-D transform to be applied to this object.  If this is omitted, then the default transform on the shape is applied to the object.  If this is specified, then the values contained within here are applied completly to the parent object.  Hence if this is a group shape, then the transform is completly specified in this element, and no parent information is used (like, which child transform is applied to this object, or the size of the bounding rect).</para>
        /// </remarks>
        public CT_Transform2D Xfrm
        {
            get
            {
                return this.xfrmField;
            }
            set
            {
                this.xfrmField = value;
            }
        }
        #endregion //Xfrm
        #region ExtLst
        /// <summary>
        /// Gets or sets the ExtLst value 
        /// </summary>
        public CT_OfficeArtExtensionList ExtLst
        {
            get
            {
                return this.extLstField;
            }
            set
            {
                this.extLstField = value;
            }
        }
        #endregion //ExtLst
        #region BwMode
        /// <summary>
        /// Gets or sets the BwMode value 
        /// </summary>
        /// <remarks>
        /// <para class="body">This attribute describes how the picture should be rendered when the picture is rendered in black and white mode.</para>
        /// </remarks>
        public ST_BlackWhiteMode? BwMode
        {
            get
            {
                return this.bwModeField;
            }
            set
            {
                this.bwModeField = value;
            }
        }
        #endregion //BwMode

        #region Group1
        /// <summary>
        /// Gets the Group instance
        /// </summary>
        public EG_Geometry Group1
        {
            get 
            { 
                if (this._group1 == null)
                    this._group1 = new EG_Geometry();

                return this._group1;
            }
        }
        #endregion //Group1
        #region Group2
        /// <summary>
        /// Gets the Group instance
        /// </summary>
        public EG_FillProperties Group2
        {
            get 
            { 
                if (this._group2 == null)
                    this._group2 = new EG_FillProperties();

                return this._group2;
            }
        }
        #endregion //Group2
        #region Group3
        /// <summary>
        /// Gets the Group instance
        /// </summary>
        public EG_EffectProperties Group3
        {
            get 
            { 
                if (this._group3 == null)
                    this._group3 = new EG_EffectProperties();

                return this._group3;
            }
        }
        #endregion //Group3
        #endregion //Properties

        #region Methods
        #region Read
        internal static void Read(XmlPartManagerBase partManager, out ST_BlackWhiteMode? bwMode)
        {
			bwMode = null; 
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
			{
                var attrQualifiedName = av.AttributeName;
                string attrName = attrQualifiedName.GetStrictQualifiedName(partManager.DocumentManager);
				switch (attrName)
				{
					// A missing attribute leaves null, but text that does not parse becomes the
					// enum's default value instead of null, so on save a bad mode turns into an
					// explicit value.
					case "bwMode": bwMode = (ST_BlackWhiteMode?)XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_BlackWhiteMode)); break;
				}
			}
        }
        #endregion //Read

		#region Write
		internal static void Write(XmlPartManagerBase partManager, string elementName, ST_BlackWhiteMode? bwMode = null)        
		{
			partManager.XmlWriteManager.WriteStartElement(elementName, "a");
			string value = null;
			string attrName = null;
// A null mode writes no bwMode attribute, so an absent attribute stays absent.
if (bwMode != null)
{
    attrName = "bwMode"; value = XmlNamespaceDefinitionBase.GetEnumAttributeString(bwMode.Value); partManager.XmlWriteManager.WriteAttribute(attrName, value);
}
		}
		#endregion //Write
        #region SetProperty
        /// <summary>
        /// Sets the value of the specified property
        /// </summary>
        /// <param name="propId">Property identifier</param>
        /// <param name="value">Property value</param>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Named children are matched first; only ids not listed here fall through to the
            // element groups.
            switch (propId)
            {
                // A later ExtLst child overwrites an earlier one rather than merging with it.
                case ElementPropertyIds.ExtLst:        // ExtLst_CT_OfficeArtExtensionList
                    this.ExtLst = value as CT_OfficeArtExtensionList;
                    break;
                case ElementPropertyIds.Ln:            // Ln_CT_LineProperties
                    // Must be a CT_LineProperties_DML; any other type stores null and clears the
                    // line.
                    this.Ln = value as CT_LineProperties_DML;
                    break;
                case ElementPropertyIds.Scene3d:       // Scene3d_CT_Scene3D
                    this.Scene3d = value as CT_Scene3D;
                    break;
                case ElementPropertyIds.Sp3d:          // Sp3d_CT_Shape3D
                    this.Sp3d = value as CT_Shape3D;
                    break;
                case ElementPropertyIds.Xfrm:          // Xfrm_CT_Transform2D
                    this.Xfrm = value as CT_Transform2D;
                    break;
                // Only the first group that claims an id receives it. Getting Group1, Group2 or
                // Group3 creates that group even when no id matches, so after any unmatched id all
                // three are non-null.
                default:
                    // Element Groups
                    if (this.Group1.HasProperty(propId))
                        this.Group1.SetProperty(propId, value);
                    else if (this.Group2.HasProperty(propId))
                        this.Group2.SetProperty(propId, value);
                    else if (this.Group3.HasProperty(propId))
                        this.Group3.SetProperty(propId, value);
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
