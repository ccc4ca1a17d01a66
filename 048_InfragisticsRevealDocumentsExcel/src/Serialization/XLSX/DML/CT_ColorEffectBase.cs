/*
 * Models a DrawingML effect that carries a color, and the preset shadow effect built on it. The
 * shadow reads and writes its prst, dist and dir attributes, and hands its color to a color-choice
 * group that is created only when first needed. Read is static and returns the attribute values
 * through out parameters, so the caller has to build the object. Save opens the element through
 * the static Write, lets the group write its children, and then closes the element. SetProperty
 * forwards every property id and value to that group unchanged.
 */
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Diagnostics;
namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
    #region CT_ColorEffectBase
    /// <summary>
    /// CT_ColorEffectBase (EffectBase)
    /// </summary>
    internal class CT_ColorEffectBase
    {
        #region Instance fields
        /// <summary>
        /// Backing store for Group; it stays null until the getter first runs.
        /// </summary>
        EG_ColorChoice_DML _group;
        #endregion //Instance fields

        #region Properties

        #region Group

        /// <summary>
        /// Created on first read, so callers never get null, and merely reading the property
        /// allocates an empty color-choice group.
        /// </summary>
        public EG_ColorChoice_DML Group
        {
            get
            {
                if (this._group == null)
                {
                    this._group = new EG_ColorChoice_DML();
                }
                return this._group;
            }
        }

        #endregion //Group

        #endregion //Properties

        #region ToString
		public override string ToString()
		{
			return this.GetType() == null ? base.ToString() : this.GetType().Name;
		}
		#endregion //ToString

	}
    #endregion //CT_ColorEffectBase
    #region CT_PresetShadowEffect
    /// <summary>
    /// CT_PresetShadowEffect
    /// </summary>
    internal class CT_PresetShadowEffect : CT_ColorEffectBase, ISupportSetProperty
    {
        #region Constants
        /// <summary>
        /// Zero values for direction and distance. Read does not apply them: a missing dir or dist
        /// stays null.
        /// </summary>
        internal const int DefaultDir = 0;
        internal const long DefaultDist = 0L;
        #endregion //Constants

        #region Constructor
        public CT_PresetShadowEffect()
        {
        }
        #endregion //Constructor

        #region Properties

        #region Prst
        ST_PresetShadowVal prstField;
        public ST_PresetShadowVal Prst
        {
            get
            {
                return this.prstField;
            }
            set
            {
                this.prstField = value;
            }
        }

        #endregion //Prst

        #region Dist
		/// <summary>
		/// Null means the dist attribute was absent when read. Write then leaves the attribute out,
		/// so its absence survives a read and save.
		/// </summary>
		private Nullable<long> distField;
		public Nullable<long> Dist 
		{
			get 
			{
				return this.distField;
			}
			set 
			{
				this.distField = value;
			}
		}
		#endregion //Dist

        #region Dir
		/// <summary>
		/// Null means the dir attribute was absent when read, and Write then leaves it out.
		/// </summary>
		private Nullable<int> dirField;
		public Nullable<int> Dir 
		{
			get 
			{
				return this.dirField;
			}
			set 
			{
				this.dirField = value;
			}
		}
		#endregion //Dir

		#endregion //Properties

		#region Save
		/// <summary>
		/// Called to save the element out to XLSX.
		/// </summary>
		/// <param name="partManager">The part manager to whom the element belongs.</param>
		/// <param name="saveManager">The <see cref="WorkbookSaveManagerExcel2007"/> performing the save operation.</param>
		/// <param name="writer">The XmlWriteManager to write to.</param>
		public void Save(XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
        {
            // Write start element manually because tag name changes
            CT_PresetShadowEffect.Write(partManager, elementName, Dir, Dist, Prst);

            // Write has already opened the element under the caller's name. Reading Group creates
            // it if needed, so this branch always runs, and the group writes its color children
            // before the end tag closes the element that Write opened.
            if (this.Group != null)
            {
                this.Group.Save(partManager, saveManager, writer, null);
            }
            //Write an end tag
            writer.WriteEndElement();
        }
        #endregion //Save

        #region ISupportSetProperty Members

        public void SetProperty(ElementPropertyIds propId, object value)
        {
            // Every property goes to the color-choice group; the shadow keeps no properties of its
            // own here.
            if (this.Group != null)
            {
                this.Group.SetProperty(propId, value);
            }
        }

        #endregion //ISupportSetProperty Members

        #region Read
        /// <summary>
        /// Reads the attributes of the current element.
        /// </summary>
        /// <param name="partManager"></param>
        /// <param name="prst"></param>
        /// <param name="dist"></param>
        /// <param name="dir"></param>
        internal static void Read(XmlPartManagerBase partManager, out ST_PresetShadowVal prst, out Nullable<long> dist, out Nullable<int> dir)
        {
            // Values used when an attribute is missing: prst falls back to shdw1, and dist and dir
            // stay null to mark that they were absent.
            prst = ST_PresetShadowVal.shdw1;

            dist = null;

            dir = null;

            foreach (var att in partManager.XmlReadManager.CurrentElementAttributes)
            {
                var attrName = att.AttributeName;
                // Attributes are matched by their strictly qualified name, as resolved through the
                // document manager.
                var name = attrName.GetStrictQualifiedName(partManager.DocumentManager);
                switch (name)
                {
                    case "prst":
						// A prst string that fails to parse also falls back to shdw1, the same as
						// a missing attribute.
						prst = NamespaceDefinitions.XmlNamespaceDefinitionBase.ParseAttributeEnumValue<ST_PresetShadowVal>(att.Value, ST_PresetShadowVal.shdw1);
                        break;
                    case "dist":
                        // Parsed with the invariant culture. A non-numeric or out-of-range value
                        // throws FormatException or OverflowException and ends the read.
                        dist = long.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    case "dir":
                        dir = int.Parse(att.Value, System.Globalization.CultureInfo.InvariantCulture);
                        break;
                    // An unknown attribute only raises an assertion in debug builds; otherwise it
                    // is ignored.
                    default:
                        //Unaccounted attribute encountered
                        Debug.Assert(false, "Unaccounted attribute: " + name);
                        break;
                }
            }
        }
        #endregion //Read

        #region Write
        /// <summary>
        /// Writes the start tag of the element and its attributes.
        /// </summary>
        /// <param name="partManager"></param>
        internal static void Write(XmlPartManagerBase partManager, string elementName, Nullable<int> dir, Nullable<long> dist, ST_PresetShadowVal prst)
        {
            // Opens the element with prefix "a" and leaves it open; the caller must write any
            // children and then call WriteEndElement.
            partManager.XmlWriteManager.WriteStartElement(elementName, "a");
            string value = null;
            string name = null;

            // Optional attribute: dir
            if (dir != null)
            {
                name = "dir";
                // Attributes are written in the order dir, dist, prst, with numbers in the
                // invariant culture; for example, a dir of 5400000 becomes the text "5400000".
                value = dir.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                //Write attribute
                partManager.XmlWriteManager.WriteAttribute(name, value);
            }

            // Optional attribute: dist
            if (dist != null)
            {
                name = "dist";
                value = dist.Value.ToString(System.Globalization.CultureInfo.InvariantCulture);
                //Write attribute
                partManager.XmlWriteManager.WriteAttribute(name, value);
            }

            // Required attribute: prst
            name = "prst";
            // prst is written on every call, even when it only holds the shdw1 fallback from Read.
            value = NamespaceDefinitions.XmlNamespaceDefinitionBase.GetEnumAttributeString(prst);
            //Write attribute
            partManager.XmlWriteManager.WriteAttribute(name, value);
        }
        #endregion //Write


		#region ToString
		public override string ToString()
		{
			return this.GetType() == null ? base.ToString() : this.GetType().Name;
		}
		#endregion //ToString
	}
    #endregion //CT_PresetShadowEffect
}
