/*
 * Static handlers that attach color and list-style elements read from a chart part to the object
 * currently being built. Each handler casts the incoming part manager to ObjectModelPartManager.
 * Color handlers first ask it for a property setter among the allowed parent element types and
 * skip the element if none is found. Scheme and preset colors are read, stored on that parent and
 * passed to Push, so their nested transforms attach to them. Tint, shade, complement, inverse and
 * grayscale are stored on the enclosing color, and the remaining transforms are delegated to
 * SerializationUtils. List-style handlers fill the default and level paragraph properties of the
 * current text list style.
 */
using DML = Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using ObjectModelPartManager = Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers.ObjectModelChartPartManager;
using TElementType = Infragistics.Reveal.Documents.OfficeOpenXml.Core.ElementPropertyIds;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	internal partial class ChartDeserializer
	{
		#region Colors

		/// <summary>
		/// Reads a schemeClr element and attaches it to whichever fill, gradient stop or effect
		/// encloses it.
		/// </summary>
		public static void LoadSchemeClr( XmlPartManagerBase partManager )
		{
			// partManager must be an ObjectModelPartManager, because the cast result is used below
			// without a null check.
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			// Parent element types allowed to hold a scheme color. LoadPrstClr repeats this list,
			// so adding a new color-holding parent means changing both.
			var types = new[]{
					typeof( DML.CT_Color_DML ),
					typeof( DML.CT_AlphaInverseEffect ),
					typeof( DML.CT_SolidColorFillProperties ),
					typeof( DML.CT_GradientStop ),
					typeof( DML.CT_GlowEffect ),
					typeof( DML.CT_InnerShadowEffect ),
					typeof( DML.CT_OuterShadowEffect ),
					typeof( DML.CT_PresetShadowEffect ),
					typeof( DML.CT_ColorReplaceEffect ),
					typeof( DML.CT_DuotoneEffect ) };
			// Returns the property setter of the enclosing object when it is one of the listed
			// types; otherwise it returns null.
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			// When the enclosing element is not a listed type, the scheme color is neither read
			// nor pushed, and the element is dropped.
			if ( propSetter == null )
				return;

			var value = DML.CT_SchemeColor_DML.Read( objectModelPartManager );
			// The parent is keyed by the SchemeClrColor_DML id and decides for itself where to
			// store the value.
			propSetter.SetProperty( TElementType.SchemeClrColor_DML, value );
			// Push comes after SetProperty, so the parent already refers to this color before any
			// child tint, shade or modulation element is handled.
			Push( objectModelPartManager, value );
			return;
		}

		/// <summary>
		/// Reads a prstClr element. It accepts the same parents and follows the same read, store
		/// and push order as LoadSchemeClr.
		/// </summary>
		public static void LoadPrstClr( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			var types = new[]{
					typeof( DML.CT_Color_DML ), 
					typeof( DML.CT_AlphaInverseEffect ),
					typeof( DML.CT_SolidColorFillProperties ),
					typeof( DML.CT_GradientStop ),
					typeof( DML.CT_GlowEffect ),
					typeof( DML.CT_InnerShadowEffect ),
					typeof( DML.CT_OuterShadowEffect ),
					typeof( DML.CT_PresetShadowEffect ),
					typeof( DML.CT_ColorReplaceEffect ),
					typeof( DML.CT_DuotoneEffect ) };
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			if ( propSetter == null )
				return;

			var value = DML.CT_PresetColor.Read( objectModelPartManager );
			// Like the scheme color, the preset color is pushed here, so any transform
			// elements nested inside it find this value as their parent.
			propSetter.SetProperty( TElementType.PrstClrColor, value );
			Push( objectModelPartManager, value );
			return;
		}

		/// <summary>
		/// Records a tint transform on the color element that encloses it.
		/// </summary>
		public static void LoadTint( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			// Only color elements can take a transform. Scheme and preset colors qualify as
			// parents because LoadSchemeClr and LoadPrstClr push them.
			var types = new[]{
					typeof( DML.CT_ScRgbColor ), 
					typeof( DML.CT_SRgbColor_DML ),
					typeof( DML.CT_HslColor),
					typeof( DML.CT_SystemColor ),
					typeof( DML.CT_SchemeColor_DML ),
					typeof( DML.CT_PresetColor )};
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			if ( propSetter == null )
				return;

			// Reads the element's positive fixed percentage, the amount of tint to apply.
			var value = DML.DMLUtils.Read_CT_PositiveFixedPercentage( objectModelPartManager );
			propSetter.SetProperty( TElementType.TintTransform, value );
			return;
		}

		/// <summary>
		/// Records a shade transform on the enclosing color. It mirrors LoadTint except for the
		/// property id.
		/// </summary>
		public static void LoadShade( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			var types = new[]{
					typeof( DML.CT_ScRgbColor ), 
					typeof( DML.CT_SRgbColor_DML ),
					typeof( DML.CT_HslColor ),
					typeof( DML.CT_SystemColor ),
					typeof( DML.CT_SchemeColor_DML ),
					typeof( DML.CT_PresetColor ) };
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			if ( propSetter == null )
				return;

			// The shade amount is a positive fixed percentage, read the same way as in LoadTint.
			var value = DML.DMLUtils.Read_CT_PositiveFixedPercentage( objectModelPartManager );
			propSetter.SetProperty( TElementType.ShadeTransform, value );
			return;
		}

		/// <summary>
		/// Records a complement transform on the enclosing color.
		/// </summary>
		public static void LoadComp( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			var types = new[]{
					typeof( DML.CT_ScRgbColor ),
					typeof( DML.CT_SRgbColor_DML ),
					typeof( DML.CT_HslColor ),
					typeof( DML.CT_SystemColor ),
					typeof( DML.CT_SchemeColor_DML ),
					typeof( DML.CT_PresetColor ) };
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			if ( propSetter == null )
				return;

			// Nothing is read from the element. A new empty CT_ComplementTransform is enough to
			// mark that the transform is present.
			var value = new CT_ComplementTransform();
			propSetter.SetProperty( TElementType.CompTransform, value );
			return;
		}

		/// <summary>
		/// Records an inverse transform on the enclosing color. It uses the same parent types as
		/// the other transforms.
		/// </summary>
		public static void LoadInv( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			var types = new[]{
					typeof( DML.CT_ScRgbColor ), 
					typeof( DML.CT_SRgbColor_DML ),
					typeof( DML.CT_HslColor ),
					typeof( DML.CT_SystemColor ),
					typeof( DML.CT_SchemeColor_DML ),
					typeof( DML.CT_PresetColor ) };
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			if ( propSetter == null )
				return;
			// Although the XSD says that these types contain child elements or attributes
			// in reality they contain nothing so just record that the child in the parent
			// enum type

			var value = new CT_InverseTransform();
			propSetter.SetProperty( TElementType.InvTransform, value );
			return;
		}

		/// <summary>
		/// Records a grayscale transform on the enclosing color.
		/// </summary>
		public static void LoadGray( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			var types = new[]{
					typeof( DML.CT_ScRgbColor ), 
					typeof( DML.CT_SRgbColor_DML ),
					typeof( DML.CT_HslColor ),
					typeof( DML.CT_SystemColor ),
					typeof( DML.CT_SchemeColor_DML ),
					typeof( DML.CT_PresetColor ) };
			var propSetter = objectModelPartManager.GetISupportSetPropertyImpl( types );
			if ( propSetter == null )
				return;
			// Although the XSD says that these types contain child elements or attributes
			// in reality they contain nothing so just record that the child in the parent
			// enum type

			var value = new CT_GrayscaleTransform();
			propSetter.SetProperty( TElementType.GrayTransform, value );
			return;
		}

		/// <summary>
		/// From here down, each color handler only narrows the part manager type and hands off to
		/// the SerializationUtils method of the same name. The parent lookup and reading for these
		/// transforms live there, not in this class.
		/// </summary>
		public static void LoadAlpha( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadAlpha( objectModelPartManager );
		}

		public static void LoadAlphaOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadAlphaOff( objectModelPartManager );
		}

		public static void LoadAlphaMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadAlphaMod( objectModelPartManager );
		}

		/// <summary>
		/// Hue, hue offset and hue modulation are delegated in the same way.
		/// </summary>
		public static void LoadHue( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadHue( objectModelPartManager );
		}

		public static void LoadHueOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadHueOff( objectModelPartManager );
		}

		public static void LoadHueMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadHueMod( objectModelPartManager );
		}

		/// <summary>
		/// Saturation transforms are delegated to SerializationUtils.
		/// </summary>
		public static void LoadSat( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadSat( objectModelPartManager );
		}
		public static void LoadSatOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadSatOff( objectModelPartManager );
		}
		public static void LoadSatMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadSatMod( objectModelPartManager );
		}
		/// <summary>
		/// Luminance transforms are delegated to SerializationUtils.
		/// </summary>
		public static void LoadLum( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadLum( objectModelPartManager );
		}
		public static void LoadLumOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadLumOff( objectModelPartManager );
		}
		public static void LoadLumMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadLumMod( objectModelPartManager );
		}
		/// <summary>
		/// Red, green and blue channel transforms and their offset and modulation forms are each
		/// delegated to the matching SerializationUtils method.
		/// </summary>
		public static void LoadRed( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadRed( objectModelPartManager );
		}
		public static void LoadRedOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadRedOff( objectModelPartManager );
		}
		public static void LoadRedMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadRedMod( objectModelPartManager );
		}
		public static void LoadGreen( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadGreen( objectModelPartManager );
		}
		public static void LoadGreenOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadGreenOff( objectModelPartManager );
		}
		public static void LoadGreenMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadGreenMod( objectModelPartManager );
		}
		public static void LoadBlue( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadBlue( objectModelPartManager );
		}
		public static void LoadBlueOff( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadBlueOff( objectModelPartManager );
		}
		public static void LoadBlueMod( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadBlueMod( objectModelPartManager );
		}
		/// <summary>
		/// Gamma and inverse gamma carry no value here; they are handled entirely by
		/// SerializationUtils.
		/// </summary>
		public static void LoadGamma( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadGamma( objectModelPartManager );
		}
		public static void LoadInvGamma( XmlPartManagerBase partManager )
		{
			ObjectModelPartManager objectModelPartManager = partManager as ObjectModelPartManager;
			SerializationUtils.LoadInvGamma( objectModelPartManager );
		}
		#endregion

		#region ListStyles
		/// <summary>
		/// Reads defPPr, the default paragraph properties, into the text list style being built.
		/// </summary>
		public static void LoadDefPPr( XmlPartManagerBase partManager )
		{
			var objectModelPartManager = partManager as ObjectModelPartManager;
			// Fetches the current CT_TextListStyle_DML. When there is none, defPPr is skipped
			// without being read.
			var listStyle = Get<DML.CT_TextListStyle_DML>( objectModelPartManager, false );
			if ( listStyle == null )
				return;

			var value = DML.CT_TextParagraphProperties_DML.Read( objectModelPartManager );
			// The value is assigned directly to DefPPr rather than through SetProperty, because
			// the parent type is already known.
			listStyle.DefPPr = value;

			// Pushed so that elements nested inside defPPr attach to these paragraph properties
			// and not to the list style.
			Push( objectModelPartManager, value );
		}

		/// <summary>
		/// Level 1 paragraph properties. All nine level handlers pass only a property id, and
		/// LoadLvlpPrHelper does the rest of the work.
		/// </summary>
		public static void LoadLvl1pPr( XmlPartManagerBase partManager )
		{
			// Lvl1pPr tells the helper which level slot receives the value.
			LoadLvlpPrHelper( partManager, TElementType.Lvl1pPr );
		}

		/// <summary>
		/// Level 2 paragraph properties go to the Lvl2pPr slot.
		/// </summary>
		public static void LoadLvl2pPr( XmlPartManagerBase partManager )
		{
			LoadLvlpPrHelper( partManager, TElementType.Lvl2pPr );
		}

		/// <summary>
		/// Level 3 paragraph properties go to the Lvl3pPr slot.
		/// </summary>
		public static void LoadLvl3pPr( XmlPartManagerBase partManager )
		{
			var objectModelPartManager = partManager as ObjectModelPartManager;
			LoadLvlpPrHelper( partManager, TElementType.Lvl3pPr );
		}

		/// <summary>
		/// Level 4 paragraph properties go to the Lvl4pPr slot.
		/// </summary>
		public static void LoadLvl4pPr( XmlPartManagerBase partManager )
		{
			LoadLvlpPrHelper( partManager, TElementType.Lvl4pPr );
		}

		/// <summary>
		/// Level 5 paragraph properties go to the Lvl5pPr slot.
		/// </summary>
		public static void LoadLvl5pPr( XmlPartManagerBase partManager )
		{
			var objectModelPartManager = partManager as ObjectModelPartManager;
			LoadLvlpPrHelper( partManager, TElementType.Lvl5pPr );
		}

		/// <summary>
		/// Level 6 paragraph properties go to the Lvl6pPr slot.
		/// </summary>
		public static void LoadLvl6pPr( XmlPartManagerBase partManager )
		{
			LoadLvlpPrHelper( partManager, TElementType.Lvl6pPr );
		}

		/// <summary>
		/// Level 7 paragraph properties go to the Lvl7pPr slot.
		/// </summary>
		public static void LoadLvl7pPr( XmlPartManagerBase partManager )
		{
			var objectModelPartManager = partManager as ObjectModelPartManager;
			LoadLvlpPrHelper( partManager, TElementType.Lvl7pPr );
		}

		/// <summary>
		/// Level 8 paragraph properties go to the Lvl8pPr slot.
		/// </summary>
		public static void LoadLvl8pPr( XmlPartManagerBase partManager )
		{
			LoadLvlpPrHelper( partManager, TElementType.Lvl8pPr );
		}

		/// <summary>
		/// Level 9 paragraph properties go to the Lvl9pPr slot, the last level handled here.
		/// </summary>
		public static void LoadLvl9pPr( XmlPartManagerBase partManager )
		{
			LoadLvlpPrHelper( partManager, TElementType.Lvl9pPr );
		}
		#endregion // ListStyles
	}
}
