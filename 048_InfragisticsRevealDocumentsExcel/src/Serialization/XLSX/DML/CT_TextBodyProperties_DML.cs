/*
 * Holds a text body's properties in memory and converts its XML attributes in both directions
 * through the part manager's reader and writer. Read walks the current element's attributes and
 * hands each recognized one back through an out parameter, leaving the rest null. Write starts an
 * element with "a" as its second argument and emits only the attributes whose arguments have
 * values. Neither static method touches an instance, so callers copy values between them and the
 * nullable properties. Child elements arrive through SetProperty, which stores three kinds
 * directly and passes every other id on to two groups that are created lazily.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using System;
using System.Globalization;

using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// CT_TextBodyProperties
	/// </summary>
	internal class CT_TextBodyProperties_DML : ISupportSetProperty
	{
		#region Members
		internal const bool DefaultUpright	= false;
		#endregion Members
        #region ISupportSetPropert Members
        /// <summary>
        /// Stores a parsed child object under the id it was read with. Each value is cast with as,
        /// so a value of the wrong type is stored as null instead of throwing.
        /// </summary>
        public void SetProperty(ElementPropertyIds propId, object value)
        {
            switch (propId)
            {
				case ElementPropertyIds.PrstTxWarp:
				this.PrstTxWarp = value as CT_PresetTextShape;
                    break;
				case ElementPropertyIds.Scene3d:
					this.Scene3d = value as CT_Scene3D;
                    break;
				case ElementPropertyIds.ExtensionList_OfficeArt_dml_wordprocessingDrawing:
					this.ExtLst = value as CT_OfficeArtExtensionList;
                    break;
				// Any other id is offered to Group1 first and then to Group2, so an id that both
				// groups accept goes only to Group1. An id that neither group accepts is dropped
				// without error. Reading Group1 here creates it even when the id ends up in Group2
				// or nowhere.
				default:
                    if (this.Group1.HasProperty(propId))       
                        this.Group1.SetProperty(propId, value);
                    else if (this.Group2.HasProperty(propId))       
                        this.Group2.SetProperty(propId, value);
					break;
			}
		}
		#endregion

		#region Properties
			#region PrstTxWarp
		public CT_PresetTextShape PrstTxWarp
		{
			get { return this.prstTxWarpField; }
			set { this.prstTxWarpField = value; }
		}
			#endregion PrstTxWarp
			#region Scene3d
		public CT_Scene3D Scene3d
		{
			get { return this.scene3dField; }
			set { this.scene3dField = value; }
		}
			#endregion Scene3d
			#region ExtLst
		public CT_OfficeArtExtensionList ExtLst
		{
			get { return this.extLstField; }
			set { this.extLstField = value; }
		}
			#endregion ExtLst
			#region Rot
		/// <summary>
		/// The attribute-backed values are nullable so that an absent attribute stays distinct from
		/// a written 0 or false. Read and Write pass these values as separate arguments and do not
		/// go through the properties.
		/// </summary>
		public int? Rot
		{
			get { return this.rotField; }
			set { this.rotField = value; }
		}
			#endregion Rot
			#region SpcFirstLastPara
		public bool? SpcFirstLastPara
		{
			get { return this.spcFirstLastParaField; }
			set { this.spcFirstLastParaField = value; }
		}
			#endregion SpcFirstLastPara
			#region VertOverflow
		public ST_TextVertOverflowType? VertOverflow
		{
			get { return this.vertOverflowField; }
			set { this.vertOverflowField = value; }
		}
			#endregion VertOverflow
			#region HorzOverflow
		public ST_TextHorzOverflowType? HorzOverflow
		{
			get { return this.horzOverflowField; }
			set { this.horzOverflowField = value; }
		}
			#endregion HorzOverflow
			#region Vert
		public ST_TextVerticalType? Vert
		{
			get { return this.vertField; }
			set { this.vertField = value; }
		}
			#endregion Vert
			#region Wrap
		public ST_TextWrappingType? Wrap
		{
			get { return this.wrapField; }
			set { this.wrapField = value; }
		}
			#endregion Wrap
			#region LIns
		/// <summary>
		/// The four insets and the column values are plain integers with no range check here, so
		/// any Int32 that Read parses is accepted as it is.
		/// </summary>
		public int? LIns
		{
			get { return this.lInsField; }
			set { this.lInsField = value; }
		}
			#endregion LIns
			#region TIns
		public int? TIns
		{
			get { return this.tInsField; }
			set { this.tInsField = value; }
		}
			#endregion TIns
			#region RIns
		public int? RIns
		{
			get { return this.rInsField; }
			set { this.rInsField = value; }
		}
			#endregion RIns
			#region BIns
		public int? BIns
		{
			get { return this.bInsField; }
			set { this.bInsField = value; }
		}
			#endregion BIns
			#region NumCol
		public int? NumCol
		{
			get { return this.numColField; }
			set { this.numColField = value; }
		}
			#endregion NumCol
			#region SpcCol
		public int? SpcCol
		{
			get { return this.spcColField; }
			set { this.spcColField = value; }
		}
			#endregion SpcCol
			#region RtlCol
		public bool? RtlCol
		{
			get { return this.rtlColField; }
			set { this.rtlColField = value; }
		}
			#endregion RtlCol
			#region FromWordArt
		public bool? FromWordArt
		{
			get { return this.fromWordArtField; }
			set { this.fromWordArtField = value; }
		}
			#endregion FromWordArt
			#region Anchor
		public ST_TextAnchoringType? Anchor
		{
			get { return this.anchorField; }
			set { this.anchorField = value; }
		}
			#endregion Anchor
			#region AnchorCtr
		public bool? AnchorCtr
		{
			get { return this.anchorCtrField; }
			set { this.anchorCtrField = value; }
		}
			#endregion AnchorCtr
			#region ForceAA
		public bool? ForceAA
		{
			get { return this.forceAAField; }
			set { this.forceAAField = value; }
		}
			#endregion ForceAA
			#region Upright
		public bool? Upright
		{
			get { return this.uprightField; }
			set { this.uprightField = value; }
		}
			#endregion Upright
			#region CompatLnSpc
		public bool? CompatLnSpc
		{
			get { return this.compatLnSpcField; }
			set { this.compatLnSpcField = value; }
		}
			#endregion CompatLnSpc
			#region Group1
		/// <summary>
		/// Created on first access and never replaced, so every call returns the same non-null
		/// instance. There is no setter, so content reaches the group only through its own
		/// SetProperty, as called from the default branch above.
		/// </summary>
		public EG_TextAutofit Group1 
		{
			get
			{
				if (this._group1 == null)
					this._group1 = new EG_TextAutofit(); 
				return this._group1; 
			}
		}

			#endregion Group1
			#region Group2
		/// <summary>
		/// Follows the same lazy pattern as Group1, and SetProperty consults it only after Group1
		/// declines an id.
		/// </summary>
		public EG_Text3D Group2 
		{
			get
			{
				if (this._group2 == null)
					this._group2 = new EG_Text3D(); 
				return this._group2; 
			}
		}

			#endregion Group2
		#endregion Properties

        #region Methods
            #region Read
        /// <summary>
        /// Reads only the attributes of the element the read manager currently points at. Child
        /// elements are not handled here.
        /// </summary>
        internal static void Read ( XmlPartManagerBase partManager, 
					out int? rot, 
					out bool? spcFirstLastPara, 
					out ST_TextVertOverflowType? vertOverflow, 
					out ST_TextHorzOverflowType? horzOverflow, 
					out ST_TextVerticalType? vert, 
					out ST_TextWrappingType? wrap, 
					out int? lIns, 
					out int? tIns, 
					out int? rIns, 
					out int? bIns, 
					out int? numCol, 
					out int? spcCol, 
					out bool? rtlCol, 
					out bool? fromWordArt, 
					out ST_TextAnchoringType? anchor, 
					out bool? anchorCtr, 
					out bool? forceAA, 
					out bool? upright, 
					out bool? compatLnSpc
			            )
        {
			// Every out starts as null, so an attribute missing from the element comes back null
			// instead of as a zero or false default.
			rot = null;
			spcFirstLastPara = null;
			vertOverflow = null;
			horzOverflow = null;
			vert = null;
			wrap = null;
			lIns = null;
			tIns = null;
			rIns = null;
			bIns = null;
			numCol = null;
			spcCol = null;
			rtlCol = null;
			fromWordArt = null;
			anchor = null;
			anchorCtr = null;
			forceAA = null;
			upright = null;
			compatLnSpc = null;
			// Attributes are matched by their strict qualified name. A name not listed below falls
			// through the switch and is ignored, and a name that appears twice keeps its later
			// value.
			foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qni = av.AttributeName;

                string attributeName = qni.GetStrictQualifiedName (partManager.DocumentManager);
                switch (attributeName)
                {
					case "rot":
		                // int.Parse with the invariant culture accepts an optional sign and
		                // digits, so "-5400000" gives -5400000. Text that is not a whole number
		                // throws FormatException, and a value outside Int32 throws
		                // OverflowException, which ends the whole read.
		                rot = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "spcFirstLastPara":
			        // On/off attributes go through ST_OnOff.ParseBool, the counterpart of the
			        // ST_OnOff.ToString calls in Write.
			        spcFirstLastPara = ST_OnOff.ParseBool (av.Value);
                        break;
					case "vertOverflow":
		                // Enum attributes go through ParseAttributeEnumValue, which takes a member
		                // of the target enum as its second argument. Write uses
		                // GetEnumAttributeString as the partner call.
		                vertOverflow = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextVertOverflowType>(av.Value, ST_TextVertOverflowType.overflow);
                        break;
					case "horzOverflow":
		                horzOverflow = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextHorzOverflowType>(av.Value, ST_TextHorzOverflowType.overflow);
                        break;
					case "vert":
		                vert = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextVerticalType>(av.Value, ST_TextVerticalType.horz);
                        break;
					case "wrap":
		                wrap = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextWrappingType>(av.Value, ST_TextWrappingType.none);
                        break;
					case "lIns":
		                lIns = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "tIns":
		                tIns = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "rIns":
		                rIns = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "bIns":
		                bIns = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "numCol":
		                numCol = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "spcCol":
		                spcCol = int.Parse (av.Value, CultureInfo.InvariantCulture);
                        break;
					case "rtlCol":
			        rtlCol = ST_OnOff.ParseBool (av.Value);
                        break;
					case "fromWordArt":
			        fromWordArt = ST_OnOff.ParseBool (av.Value);
                        break;
					case "anchor":
		                anchor = XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_TextAnchoringType>(av.Value, ST_TextAnchoringType.t);
                        break;
					case "anchorCtr":
			        anchorCtr = ST_OnOff.ParseBool (av.Value);
                        break;
					case "forceAA":
			        forceAA = ST_OnOff.ParseBool (av.Value);
                        break;
					case "upright":
			        upright = ST_OnOff.ParseBool (av.Value);
                        break;
					case "compatLnSpc":
			        compatLnSpc = ST_OnOff.ParseBool (av.Value);
                        break;
              }
         }
		}
            #endregion Read
            #region Write
        /// <summary>
        /// Every attribute argument defaults to null, so callers name only the attributes they set,
        /// and a null argument leaves its attribute out entirely. This method writes the start of
        /// the element and its attributes but never its end, so children and closing come after it
        /// returns.
        /// </summary>
        internal static void Write(XmlPartManagerBase partManager,
					string elementName, 
					ST_TextAnchoringType? anchor = null, 
					bool? anchorCtr = null, 
					int? bIns = null, 
					bool? compatLnSpc = null, 
					bool? forceAA = null, 
					bool? fromWordArt = null, 
					ST_TextHorzOverflowType? horzOverflow = null, 
					int? lIns = null, 
					int? numCol = null, 
					int? rIns = null, 
					int? rot = null, 
					bool? rtlCol = null, 
					int? spcCol = null, 
					bool? spcFirstLastPara = null, 
					int? tIns = null, 
					bool? upright = null, 
					ST_TextVerticalType? vert = null, 
					ST_TextVertOverflowType? vertOverflow = null, 
					ST_TextWrappingType? wrap = null
      				        )
        {
			partManager.XmlWriteManager.WriteStartElement (elementName, "a");
			string strValue = null;
			string attributeName;
			// Attributes are written in alphabetical order of name, which is not the order Read
			// checks them in. Read matches by name, so the order has no effect on reading.
			if (anchor.HasValue)
			{
				attributeName = "anchor";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextAnchoringType>(anchor.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (anchorCtr.HasValue)
			{
				attributeName = "anchorCtr";
				// Boolean values are written through ST_OnOff.ToString so that ST_OnOff.ParseBool
				// in Read can turn them back into the same bool.
				strValue = ST_OnOff.ToString (anchorCtr.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (bIns.HasValue)
			{
				attributeName = "bIns";
				// Integers use the invariant culture, so 91440 is written as "91440" with no group
				// separators under any current culture. This is the form that int.Parse in Read
				// accepts back.
				strValue = bIns.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (compatLnSpc.HasValue)
			{
				attributeName = "compatLnSpc";
				strValue = ST_OnOff.ToString (compatLnSpc.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (forceAA.HasValue)
			{
				attributeName = "forceAA";
				strValue = ST_OnOff.ToString (forceAA.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (fromWordArt.HasValue)
			{
				attributeName = "fromWordArt";
				strValue = ST_OnOff.ToString (fromWordArt.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (horzOverflow.HasValue)
			{
				attributeName = "horzOverflow";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextHorzOverflowType>(horzOverflow.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (lIns.HasValue)
			{
				attributeName = "lIns";
				strValue = lIns.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (numCol.HasValue)
			{
				attributeName = "numCol";
				strValue = numCol.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (rIns.HasValue)
			{
				attributeName = "rIns";
				strValue = rIns.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (rot.HasValue)
			{
				attributeName = "rot";
				// Rot is written exactly as stored, with no scaling or range check. For example,
				// -5400000 becomes "-5400000".
				strValue = rot.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (rtlCol.HasValue)
			{
				attributeName = "rtlCol";
				strValue = ST_OnOff.ToString (rtlCol.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (spcCol.HasValue)
			{
				attributeName = "spcCol";
				strValue = spcCol.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (spcFirstLastPara.HasValue)
			{
				attributeName = "spcFirstLastPara";
				strValue = ST_OnOff.ToString (spcFirstLastPara.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (tIns.HasValue)
			{
				attributeName = "tIns";
				strValue = tIns.Value.ToString (CultureInfo.InvariantCulture);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (upright.HasValue)
			{
				attributeName = "upright";
				strValue = ST_OnOff.ToString (upright.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (vert.HasValue)
			{
				attributeName = "vert";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextVerticalType>(vert.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (vertOverflow.HasValue)
			{
				attributeName = "vertOverflow";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextVertOverflowType>(vertOverflow.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
			if (wrap.HasValue)
			{
				attributeName = "wrap";
				strValue = XmlNamespaceDefinitionBase.GetEnumAttributeString<ST_TextWrappingType>(wrap.Value);
			partManager.XmlWriteManager.WriteAttribute (attributeName, strValue);
			}
		}
			#endregion Write
			#region ToString
		/// <summary>
		/// Returns the class name without its namespace, here "CT_TextBodyProperties_DML".
		/// </summary>
		public override string ToString()
		{
		    Type type = this.GetType();
			return type != null ? type.Name : base.ToString();
		}
			#endregion ToString
		#endregion Methods
		#region Private Members and Constructors
		/// <summary>
		/// Sets nothing, so every property starts as null and the two groups are made only on first
		/// access.
		/// </summary>
		public CT_TextBodyProperties_DML() {}
		private CT_PresetTextShape prstTxWarpField;
		private CT_Scene3D scene3dField;
		private CT_OfficeArtExtensionList extLstField;
		private int? rotField;
		private bool? spcFirstLastParaField;
		private ST_TextVertOverflowType? vertOverflowField;
		private ST_TextHorzOverflowType? horzOverflowField;
		private ST_TextVerticalType? vertField;
		private ST_TextWrappingType? wrapField;
		private int? lInsField;
		private int? tInsField;
		private int? rInsField;
		private int? bInsField;
		private int? numColField;
		private int? spcColField;
		private bool? rtlColField;
		private bool? fromWordArtField;
		private ST_TextAnchoringType? anchorField;
		private bool? anchorCtrField;
		private bool? forceAAField;
		private bool? uprightField;
		private bool? compatLnSpcField;
		/// <summary>
		/// These are the backing fields for Group1 and Group2. Each stays null until its getter
		/// first runs.
		/// </summary>
		private EG_TextAutofit _group1;
		private EG_Text3D _group2;
		#endregion Private Members and Constructors
	}
}
