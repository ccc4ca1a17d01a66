/*
 * Reads and writes DrawingML shadow, glow, gradient-stop and color-effect elements, each as a
 * small class deriving from CT_ColorEffectBase. On load, a static Read scans the current element's
 * attributes into nullable outputs, with null meaning the attribute was absent. On save, Save
 * calls the static Write to open the element and write its attributes, then lets Group write any
 * child content, then closes the element itself. Write never closes what it opens, so a caller
 * that uses Write directly must call WriteEndElement once its children are written. SetProperty on
 * every class only forwards to Group.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Globalization;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    /// <summary>
    /// Holds an outer shadow element's nine optional attributes and its Group of nested content.
    /// Each one stays null unless it was read from a file or set in code, and only non-null values
    /// are written back.
    /// </summary>
    internal class CT_OuterShadowEffect : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Member Variables
        /// <summary>
        /// Named defaults for each attribute. Because the matching fields are nullable, an
        /// attribute left out of the file stays distinguishable from one written with its default
        /// value, such as sx="100000".
        /// </summary>
        internal const bool DefaultRotWithShape = true;
        internal const int DefaultKy = 0;
        internal const int DefaultKx = 0;
        internal const int DefaultSy = 100000;
        internal const int DefaultSx = 100000;
        internal const int DefaultDir = 0;
        internal const long DefaultDist = 0;
        internal const long DefaultBlurRad = 0;
        internal const ST_RectAlignment DefaultAlgn = ST_RectAlignment.b;

        /// <summary>
        /// Backing fields for the properties below. Null means "do not write this attribute".
        /// </summary>
        private long? blurRadField;
        private long? distField;
        private int? dirField;
        private int? sxField;
        private int? syField;
        private int? kxField;
        private int? kyField;
        private ST_RectAlignment? algnField;
        private bool? rotWithShapeField;
        #endregion //Member

        #region Constructors
        public CT_OuterShadowEffect() { }
        #endregion //Constructors

        #region Public Properties
        public long? BlurRad
		{
			get { return this.blurRadField; }
			set { this.blurRadField = value; }
		}
		public long? Dist
		{
			get { return this.distField; }
			set { this.distField = value; }
		}
		public int? Dir
		{
			get { return this.dirField; }
			set { this.dirField = value; }
		}
		public int? Sx
		{
			get { return this.sxField; }
			set { this.sxField = value; }
		}
		public int? Sy
		{
			get { return this.syField; }
			set { this.syField = value; }
		}
		public int? Kx
		{
			get { return this.kxField; }
			set { this.kxField = value; }
		}
		public int? Ky
		{
			get { return this.kyField; }
			set { this.kyField = value; }
		}
		public ST_RectAlignment? Algn
		{
			get { return this.algnField; }
			set { this.algnField = value; }
		}
		public bool? RotWithShape
		{
			get { return this.rotWithShapeField; }
			set { this.rotWithShapeField = value; }
		}
		#endregion

		#region ISerializable

            /// <summary>
            /// Writing the attributes before Group.Save matters, because once child content has
            /// started an attribute can no longer be added to the open element.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                // The arguments are positional and follow Write's parameter order (algn, blurRad,
                // dir, dist, kx, ky, rotWithShape, sx, sy). That is not Read's out order, so keep
                // the two lists matched by name when editing either.
                CT_OuterShadowEffect.Write(partManager, elementName, this.Algn, this.BlurRad, this.Dir, this.Dist, this.Kx, this.Ky, this.RotWithShape, this.Sx, this.Sy);
                
                // Child content goes between the start tag from Write and the end tag below, so it
                // nests inside this element. With no Group the result is an empty element that
                // carries only attributes.
                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);

                // Closes the element that Write opened through partManager.XmlWriteManager. The
                // start and the end only balance if writer and that manager are the same writer.
                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 
    
        #region ISupportSetProperty

            /// <summary>
            /// Forwards the property to Group. When Group is null the value is dropped without any
            /// error.
            /// </summary>
            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty

        #region Reading and Writing

            #region Read

				// Returns an object holding the element's properties.
                internal static CT_OuterShadowEffect Read(XmlPartManagerBase partManager)
                {
                    // Locals that receive the parsed attributes. Attributes absent from the
                    // element come back null and stay null on the new object.
                    long? blurRad;
                    long? dist; 
                    int? dir; 
                    int? sx; 
                    int? sy; 
                    int? kx;
                    int? ky; 
                    ST_RectAlignment? algn;
                    bool? rotWithShape;
                    Read(partManager, out blurRad, out dist, out dir, out sx, out sy, out kx, out ky, out algn, out rotWithShape);
                    return new CT_OuterShadowEffect()
                        {
                            BlurRad = blurRad,
                            Dist = dist, 
                            Dir = dir,
                            Sx = sx,
                            Sy = sy,
                            Kx = kx, 
                            Ky = ky, 
                            Algn = algn,
                            RotWithShape = rotWithShape
                        };
                }

                /// <summary>
                /// Fills each out value from the reader's current element, so the reader must be
                /// positioned on that element's start. The attribute order in the file does not
                /// matter. If an attribute name repeats, the last one wins. Names that match no
                /// case are ignored.
                /// </summary>
                internal static void Read(XmlPartManagerBase partManager, out long? blurRad, out long? dist, out int? dir, out int? sx, out int? sy, out int? kx, out int? ky, out ST_RectAlignment? algn, out bool? rotWithShape)
                {
                    // Every out parameter must be assigned before returning. Starting at null also
                    // gives absent attributes their "not specified" value.
                    blurRad = null;
                    dist = null;
                    dir = null;
                    sx = null;
                    sy = null;
                    kx = null;
                    ky = null;
                    algn = null;
                    rotWithShape = null;

                    foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
                    {
                        QualifiedNameInfo name = attr.AttributeName; 
                        // Attribute names are compared in their strict qualified form from the
                        // document manager, so the unprefixed names in the cases below are what
                        // match.
                        switch (name.GetStrictQualifiedName(partManager.DocumentManager))
                        {
                            case "blurRad":
                                // Invariant culture makes the digits parse the same under any
                                // thread locale. For example, blurRad="40000" yields 40000L. Text
                                // that is not an integer throws FormatException, and that
                                // exception leaves Read uncaught.
                                blurRad = long.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;
                            
                            case "dist":
                                dist = long.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;

                            case "dir":
                                // dir and the scale and skew values below are int, so a value such
                                // as "3000000000" exceeds Int32.MaxValue and throws
                                // OverflowException. The long fields blurRad and dist accept it.
                                dir = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;

                            case "sx":
                                sx = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;

                            case "sy":
                                sy = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;

                            case "kx":
                                kx = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                               break;

                            case "ky":
                                ky = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;

                            case "algn":
                                // ST_RectAlignment.tl is passed as the second argument to the
                                // generic enum parser. What it returns for unrecognized text is
                                // decided there, not here.
                                algn = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_RectAlignment>(attr.Value, ST_RectAlignment.tl);
                                break;

                            case "rotWithShape":
                                // The bool is produced by ST_OnOff.ParseBool. Write turns it back
                                // into text with ST_OnOff.ToString, so the two stay paired.
                                rotWithShape = ST_OnOff.ParseBool(attr.Value);
                                break;
                        }
                    } // end for each
                }
            #endregion //Read
            
            #region Write
            /// <summary>
            /// Opens the element and writes only the attributes that have a value, leaving the
            /// element open for children. Every parameter defaults to null, so calling Write(pm,
            /// "outerShdw") produces a bare start tag. The attributes are emitted alphabetically by
            /// name, whatever order the arguments arrive in.
            /// </summary>
            internal static void Write(
                XmlPartManagerBase partManager,
                string elementName,
                ST_RectAlignment? algn = null,
                long? blurRad = null,
                int? dir = null,
                long? dist = null,
                int? kx = null,
                int? ky = null,
                bool? rotWithShape = null,
                int? sx = null,
                int? sy = null)
            {
                // The element is started under the "a" prefix. Any attribute must be written after
                // this call and before the caller writes child content.
                partManager.XmlWriteManager.WriteStartElement(elementName, "a");
                string value = null;
                string attr = null;

                #region Write attributes
                // The attr and value locals are reused by each block. Each block sets both, so
                // nothing carries over from an earlier attribute.
                if (algn.HasValue)
                {
                    attr = "algn";
                    value = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_RectAlignment>(algn.Value);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (blurRad.HasValue)
                {
                    attr = "blurRad";
                    value = blurRad.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (dir.HasValue)
                {
                    attr = "dir";
                    value = dir.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (dist.HasValue)
                {
                    attr = "dist";
                    value = dist.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (kx.HasValue)
                {
                    attr = "kx";
                    value = kx.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (ky.HasValue)
                {
                    attr = "ky";
                    value = ky.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (rotWithShape.HasValue)
                {
                    attr = "rotWithShape";
                    value = ST_OnOff.ToString(rotWithShape.Value);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (sx.HasValue)
                {
                    attr = "sx";
                    value = sx.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                if (sy.HasValue)
                {
                    attr = "sy";
                    value = sy.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                #endregion //Write attributes
            }
            #endregion Write

        #endregion //Reading and Writing

        #region Overrides
        /// <summary>
        /// Reports the runtime type's name, so a subclass reports its own class name rather than
        /// this one. Instance GetType does not return null, so the base.ToString branch is not
        /// reached.
        /// </summary>
        public override string ToString()
        {
            Type t = this.GetType();
            return (null != t) ? t.Name : base.ToString();
        }
        #endregion //Overrides
    }   
    
    /// <summary>
    /// Holds an inner shadow element with three optional attributes and a Group of nested content.
    /// Loading, saving and forwarding follow the same pattern as the outer shadow.
    /// </summary>
    internal class CT_InnerShadowEffect : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Member Variables
        /// <summary>
        /// Named defaults. The nullable fields below keep an omitted attribute separate from one
        /// written with these values.
        /// </summary>
        internal const int DefaultDir = 0;
        internal const long DefaultDist = 0;
        internal const long DefaultBlurRad = 0;

        /// <summary>
        /// Backing fields. Null means the attribute is left out on save.
        /// </summary>
        private long? blurRadField;
        private long? distField;
        private int? dirField;
        #endregion //Member

        #region Constructors
        public CT_InnerShadowEffect() { }

        #endregion //Constructors

        #region Public Properties
        public long? BlurRad
		{
			get { return this.blurRadField; }
			set { this.blurRadField = value; }
		}
		public long? Dist
		{
			get { return this.distField; }
			set { this.distField = value; }
		}
		public int? Dir
		{
			get { return this.dirField; }
			set { this.dirField = value; }
		}
		#endregion //Public Properties

		#region ISerializable

            /// <summary>
            /// Attributes first, then the Group children, then the end tag. Reversing any of these
            /// steps would produce malformed or misnested output.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                // Write takes blurRad, dir, dist in that order, while Read returns blurRad, dist,
                // dir. Dir is int? and Dist is long?, so passing them swapped into Write would
                // fail to compile.
                CT_InnerShadowEffect.Write(partManager, elementName, this.BlurRad, this.Dir, this.Dist);

                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);
                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 
    
        #region ISupportSetProperty

            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty

        #region Reading and Writing

            #region Read
                /// <summary>
                /// Returns null for each attribute the element lacks. For example, &lt;innerShdw
                /// dist="5"/&gt; gives blurRad null, dist 5 and dir null. Unknown attributes are
                /// skipped, and a malformed number throws out of the loop.
                /// </summary>
                internal static void Read(XmlPartManagerBase partManager, out long? blurRad, out long? dist, out int? dir)
                {
                    blurRad = null;
                    dist = null;
                    dir = null; 

                    // Reads only the attributes of the reader's current element. Child elements
                    // are not visited here.
                    foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
                    {
                        QualifiedNameInfo name = attr.AttributeName; 
                        switch (name.GetStrictQualifiedName(partManager.DocumentManager))
                        {
                            case "blurRad":
                                blurRad = long.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;
                            
                            case "dist":
                                dist = long.Parse(attr.Value, CultureInfo.InvariantCulture);
                                break;

                            case "dir":
                                dir = int.Parse(attr.Value, CultureInfo.InvariantCulture);
                                 break;
                        }
                    } // end for each
                }
            #endregion //Read
            
            #region Write
           /// <summary>
           /// Starts the element and writes the present attributes as blurRad, dir, dist. It leaves
           /// the element open so that Save can add children and close it.
           /// </summary>
           internal static void Write(
                XmlPartManagerBase partManager,
                string elementName,
                long? blurRad = null,
                int? dir = null,
                long? dist = null)
            {
                // Opened through partManager's writer. The matching end tag is written by the
                // caller, not here.
                partManager.XmlWriteManager.WriteStartElement(elementName, "a");
                string value = null;
                string attr = null;

                #region Write attributes
                if (blurRad.HasValue)
                {
                    attr = "blurRad";
                    value = blurRad.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }

                if (dir.HasValue)
                {
                    attr = "dir";
                    value = dir.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }

                if (dist.HasValue)
                {
                    attr = "dist";
                    value = dist.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                #endregion //Write attributes
            }
            #endregion //Write

        #endregion //Reading and Writing

        #region Overrides
        public override string ToString()
        {
            Type t = this.GetType();
            return (null != t) ? t.Name : base.ToString();
        }
        #endregion //Overrides

    }   
    
    /// <summary>
    /// Holds a glow element's single optional radius plus a Group of nested content. It follows the
    /// same read, write and forward pattern as the shadow classes.
    /// </summary>
    internal class CT_GlowEffect : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Member Variables
        /// <summary>
        /// Named default for rad. Rad stays null when the attribute is absent, so it can differ
        /// from this value.
        /// </summary>
        internal const long DefaultRad = 0;

        private long? radField;

        #endregion //Member Variables

        #region Constructors
        public CT_GlowEffect() { }

        #endregion //Constructors

        #region Public Properties
        public long? Rad
		{
			get { return this.radField; }
			set { this.radField = value; }
		}
        #endregion //Public Properties

        #region ISerializable
            /// <summary>
            /// Writes the start tag and the rad attribute, then the Group children, then closes the
            /// element. Without a Group, the result is an empty element carrying only rad when set.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                CT_GlowEffect.Write(partManager, elementName, this.Rad);

                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);
                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 

        #region Reading and Writing

            #region Read
                /// <summary>
                /// rad stays null unless a "rad" attribute is present. For example, rad="63500"
                /// gives 63500L. Other attribute names are ignored, and a non-numeric value throws
                /// FormatException.
                /// </summary>
                internal static void Read(XmlPartManagerBase partManager, out long? rad)
                {
                    rad = null;

                    foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
                    {
                        QualifiedNameInfo name = attr.AttributeName;
                        // With one attribute of interest, a single comparison replaces the switch
                        // the other classes use. A repeated "rad" keeps the last value.
                        string sName = name.GetStrictQualifiedName(partManager.DocumentManager);
                        if (sName == "rad")
                            rad = long.Parse(attr.Value, CultureInfo.InvariantCulture);
                    } // end for each     
                }
            #endregion //Read
            
            #region Write
            /// <summary>
            /// Writes rad only when it has a value and leaves the element open for the caller to
            /// close.
            /// </summary>
            internal static void Write(
                XmlPartManagerBase partManager,
                string elementName,
                long? rad = null)
            {
                partManager.XmlWriteManager.WriteStartElement(elementName, "a");
                string value = null;
                string attr = null;

                #region Write attributes
                // The invariant culture keeps the number free of locale-specific group separators,
                // so Read's long.Parse can read it back.
                if (rad.HasValue)
                {
                    attr = "rad";
                    value = rad.Value.ToString(CultureInfo.InvariantCulture);
                    partManager.XmlWriteManager.WriteAttribute(attr, value);
                }
                #endregion //Write attributes
            }
            #endregion //Write

        #endregion //Reading and Writing

        #region ISupportSetProperty
            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty
    }   
    
    /// <summary>
    /// Holds one gradient stop. Its position is not nullable, and it wraps whatever Group content
    /// is nested in the stop.
    /// </summary>
    internal class CT_GradientStop : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Constructors
        public CT_GradientStop()
        { }
        #endregion //Constructors

        #region Public Properties
        /// <summary>
        /// Pos is always written on save. A stop built in code without setting Pos writes whatever
        /// the type's default value formats to.
        /// </summary>
        public ST_PositiveFixedPercentage Pos { get; set; }

        #endregion //Public Properties

        #region ISerializable
            /// <summary>
            /// Start tag with pos, then the Group children, then the end tag. This is the same
            /// ordering rule as the other classes.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                CT_GradientStop.Write(partManager, elementName, this.Pos);
                
                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);

                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 

        #region ISupportSetProperty
            /// <summary>
            /// Forwards to Group and does nothing when Group is null.
            /// </summary>
            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty

        #region Reading and Writing
            
            #region Read
                /// <summary>
                /// Parses the position with the document manager's Conformance. The same setting is
                /// used when writing, so a document is read and written in one textual form.
                /// </summary>
                internal static void Read(XmlPartManagerBase partManager, out ST_PositiveFixedPercentage pos)
                {
                    // If the element has no "pos" attribute, the out value stays at the type's
                    // default.
                    pos = default(ST_PositiveFixedPercentage);

                    foreach (AttributeValue attr in partManager.XmlReadManager.CurrentElementAttributes)
                    {
                        QualifiedNameInfo name = attr.AttributeName;
                        string sName = name.GetStrictQualifiedName(partManager.DocumentManager);
                        // A repeated "pos" attribute overwrites the earlier value, so the last one
                        // is kept.
                        if (sName == "pos")
                            pos = ST_PositiveFixedPercentage.Parse(attr.Value, partManager.DocumentManager.Conformance);
                    } // end for each     
                }
            #endregion //Read
            
            #region Write
            /// <summary>
            /// Unlike the other Write methods, pos has no null check and is always emitted. The
            /// element is left open for the caller.
            /// </summary>
            internal static void Write(
                XmlPartManagerBase partManager,
                string elementName,
                ST_PositiveFixedPercentage pos)
            {
                partManager.XmlWriteManager.WriteStartElement(elementName, "a");
                string value = null;
                string attr = null;

                #region Write attributes
                attr = "pos";
                // The text produced depends on partManager.DocumentManager.Conformance, which
                // keeps it in step with ST_PositiveFixedPercentage.Parse on load.
                value = pos.ToString(partManager.DocumentManager.Conformance);
                partManager.XmlWriteManager.WriteAttribute(attr, value);
                #endregion //Write attributes
            }
            #endregion Write

        #endregion //Reading and Writing
    }   
    
    /// <summary>
    /// An element with no attributes of its own. Its content comes entirely from Group.
    /// </summary>
    internal class CT_DuotoneEffect : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Constructors
        public CT_DuotoneEffect() { }
        #endregion //Constructors
        
        #region ISerializable
            /// <summary>
            /// Opens the element directly on writer, because there are no attributes to write. It
            /// then nests the Group output and closes the element, so a null Group yields an empty
            /// element.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                writer.WriteStartElement(elementName, "a");
                
                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);

                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 

        #region ISupportSetProperty

            /// <summary>
            /// Forwards to Group when it exists. Otherwise the property is dropped without error.
            /// </summary>
            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty
    }   
    
    /// <summary>
    /// An attribute-less element whose content is written and set through Group alone.
    /// </summary>
    internal class CT_ColorReplaceEffect : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Constructors
        public CT_ColorReplaceEffect() { }
        #endregion //Constructors

        #region ISerializable
            /// <summary>
            /// Start, Group children, end, all through the same writer object, so the tags balance
            /// without help from partManager's writer.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                writer.WriteStartElement(elementName, "a");

                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);

                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 

        #region ISupportSetProperty

            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty
    }   
    
    /// <summary>
    /// An attribute-less element that serves only as a wrapper around Group content.
    /// </summary>
    internal class CT_AlphaInverseEffect : CT_ColorEffectBase, ISupportSetProperty
	{
        #region Constructors
        public CT_AlphaInverseEffect() { }
        #endregion //Constructors
        
        #region ISerializable

            /// <summary>
            /// Writes an empty wrapper when Group is null. Otherwise the Group output is placed
            /// between the start and end tags.
            /// </summary>
            public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
            {
                writer.WriteStartElement(elementName, "a");

                if (Group != null)
                    Group.Save(partManager, saveManager, writer, null);
                
                writer.WriteEndElement(); // elementName
            }
        #endregion //ISerializable 
    
        #region ISupportSetProperty

            /// <summary>
            /// Forwards the property to Group, and ignores it when there is no Group.
            /// </summary>
            public void SetProperty(ElementPropertyIds propId, object value)
            {
                if (Group != null)
                    Group.SetProperty(propId, value);
            }
        #endregion //ISupportSetProperty
    }
}
