/*
 * Reads the format scheme (fmtScheme) of a DrawingML theme into a CT_StyleMatrix object tree.
 * RegisterElementCallbacks maps each DrawingML element name to one of the static handlers below.
 * When fmtScheme is reached, LoadFmtScheme creates the matrix and a FormatSchemeDeserializer and
 * pushes both onto the part manager's ContextStack. Most later handlers fetch their parent object
 * with Get, create or read their own object, attach it, and push it so that deeper elements can
 * find it; many others only forward to the SerializationUtils loader of the same name. When the
 * fmtScheme children are done, LoadFmtScheme_End stores the matrix in ThemePartInfo.FormatScheme
 * and pops the two entries. While the deserializer can be found, IsDeserializing reports true, and
 * that gates the extension-list handlers.
 */
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using System;
using System.Collections.Generic;
using t_excel2007 = Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
	/// <summary>
	/// Each instance carries the style matrix being built. Because LoadFmtScheme pushes an instance
	/// onto the context stack, finding one there is also how IsDeserializing tells that a fmtScheme
	/// element is being read.
	/// </summary>
	internal class FormatSchemeDeserializer
	{
		/// <summary>
		/// Set once, in LoadFmtScheme, to the same CT_StyleMatrix that is pushed next to this
		/// instance. LoadFmtScheme_End copies it into the theme part info, so the value published
		/// is whatever the child handlers attached to that matrix in the meantime.
		/// </summary>
		public t_excel2007.DML.CT_StyleMatrix FormatScheme { get; set; }
        /// <summary>
        /// Must run on the theme part manager before the part is read, because a handler is only
        /// reached for a name registered here. Every name is the full element name in the DrawingML
        /// main namespace. Only fmtScheme also registers a children-loaded callback, and that
        /// callback is what commits the finished matrix; every other element relies on its
        /// element-loaded callback alone.
        /// </summary>
        public static void RegisterElementCallbacks(XLSX.PartManagers.ObjectModelThemePartManager pm)
        {
            // Callbacks for <fmtScheme>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fmtScheme", LoadFmtScheme, true);
            // Pairs with the line above. LoadFmtScheme pushes two entries and LoadFmtScheme_End
            // pops two, so the two registrations have to stay together or the stack is left
            // unbalanced.
            pm.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fmtScheme", LoadFmtScheme_End, true);
            // Each of the four list elements puts a new list object on the style matrix and pushes
            // it. That gives the item handlers a parent to find: LoadEffectStyle needs the effect
            // list, LoadLn needs the line list, and LoadBlipFill, LoadGradFill and LoadGrpFill
            // include the fill lists in their parent searches.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bgFillStyleLst", LoadBgFillStyleLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effectStyleLst", LoadEffectStyleLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fillStyleLst", LoadFillStyleLst, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lnStyleLst", LoadLnStyleLst, true);

            // Callbacks for <blipFill>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blipFill", LoadBlipFill, true);

            // Callbacks for <gradFill>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gradFill", LoadGradFill, true);

            // Callbacks for <grpFill>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/grpFill", LoadGrpFill, true);

            // Callbacks for <noFill>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/noFill", LoadNoFill, true);

            // Callbacks for <pattFill>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/pattFill", LoadPattFill, true);

            // Callbacks for <solidFill>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/solidFill", LoadSolidFill, true);

            // Callbacks for <blip>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blip", LoadBlip, true);


            // srcRect, stretch and tile attach to the CT_BlipFillProperties_DML that LoadBlipFill
            // pushes. When Get finds no blip fill, these handlers return without reading or
            // pushing anything.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/srcRect", LoadSrcRect, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/stretch", LoadStretch, true);

	        pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tile", LoadTile, true);

            // Callbacks for <alphaBiLevel>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaBiLevel", LoadAlphaBiLevel, true);

            // Callbacks for <alphaCeiling>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaCeiling", LoadAlphaCeiling, true);

            // Callbacks for <alphaFloor>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaFloor", LoadAlphaFloor, true );

            // Callbacks for <alphaInv>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaInv", LoadAlphaInv, true);

            // Callbacks for <alphaMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaMod", LoadAlphaMod, true);

            // Callbacks for <alphaModFix>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaModFix", LoadAlphaModFix, true);

            // Callbacks for <alphaRepl>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaRepl", LoadAlphaRepl, true);

            // Callbacks for <biLevel>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/biLevel", LoadBiLevel, true);

            // Callbacks for <blur>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blur", LoadBlur, true);

            // Callbacks for <clrChange>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrChange", LoadClrChange, true);

            // Callbacks for <clrRepl>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrRepl", LoadClrRepl, true);

            // Callbacks for <duotone>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/duotone", LoadDuotone, true);

            // Callbacks for <extLst>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/extLst", LoadExtLst, true);

            // Callbacks for <fillOverlay>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fillOverlay", LoadFillOverlay, true);

            // Callbacks for <grayscl>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/grayscl", LoadGrayscl, true);

            // Callbacks for <hsl>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hsl", LoadHsl, true);

            // Callbacks for <lum>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lum", LoadLum, true);

            // Callbacks for <tint>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tint", LoadTint, true);

            // Callbacks for <hslClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hslClr", LoadHslClr, true);

            // Callbacks for <prstClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstClr", LoadPrstClr, true);

            // Callbacks for <schemeClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/schemeClr", LoadSchemeClr, true);

            // Callbacks for <scrgbClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/scrgbClr", LoadScrgbClr, true);

            // Callbacks for <alpha>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alpha", LoadAlpha, true);

            // Callbacks for <alphaOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/alphaOff", LoadAlphaOff, true);

            // Callbacks for <blue>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blue", LoadBlue, true);

            // Callbacks for <blueMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blueMod", LoadBlueMod, true);

            // Callbacks for <blueOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/blueOff", LoadBlueOff, true);

            // Callbacks for <comp>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/comp", LoadComp, true);

            // Callbacks for <gamma>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gamma", LoadGamma, true);

            // Callbacks for <gray>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/gray", LoadGray, true );

            // Callbacks for <green>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/green", LoadGreen, true);

            // Callbacks for <greenMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/greenMod", LoadGreenMod, true);

            // Callbacks for <greenOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/greenOff", LoadGreenOff, true);

            // Callbacks for <hue>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hue", LoadHue, true);

            // Callbacks for <hueMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hueMod", LoadHueMod, true);

            // Callbacks for <hueOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/hueOff", LoadHueOff, true);

            // Callbacks for <inv>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/inv", LoadInv, true );

            // Callbacks for <invGamma>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/invGamma", LoadInvGamma, true);

            // Callbacks for <lumMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lumMod", LoadLumMod, true);

            // Callbacks for <lumOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lumOff", LoadLumOff, true);

            // Callbacks for <red>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/red", LoadRed, true);

            // Callbacks for <redMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/redMod", LoadRedMod, true);

            // Callbacks for <redOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/redOff", LoadRedOff, true);

            // Callbacks for <sat>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/sat", LoadSat, true);

            // Callbacks for <satMod>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/satMod", LoadSatMod, true);

            // Callbacks for <satOff>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/satOff", LoadSatOff, true);

            // Callbacks for <shade>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/shade", LoadShade, true );

            // Callbacks for <cont>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/cont", LoadCont, true);
	        
            // The gradient, tile-rectangle and pattern-colour elements registered in this block
            // are loaded entirely by SerializationUtils. The handlers here only forward the part
            // manager.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrFrom", LoadClrFrom, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/clrTo", LoadClrTo, true);
            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/ext", LoadExt, true );

            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/fillRect", LoadFillRect, true );
            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/gsLst", LoadGsLst, true );
            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/lin", LoadLin, true );
            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/path", LoadPath, true );

            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/tileRect", LoadTileRect, true);

            pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/gs", LoadGs, true);
	        pm.RegisterOnElementLoadedCallback( "http://purl.oclc.org/ooxml/drawingml/main/fillToRect", LoadFillToRect, true);

            // Callbacks for <bgClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bgClr", LoadBgClr, true);
            // Callbacks for <fgClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/fgClr", LoadFgClr, true);

            // Callbacks for <effectStyle>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effectStyle", LoadEffectStyle, true);
            // effectDag is loaded by the shared loader. effectLst is handled locally because it
            // must be attached to the CT_EffectStyleItem pushed by LoadEffectStyle.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effectDag", LoadEffectDag, true);
            
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/effectLst", LoadEffectLst, true);

            // scene3d and sp3d are loaded by the shared loaders. backdrop, registered further
            // down, is handled locally and attaches to a CT_Scene3D found through Get.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/scene3d", LoadScene3d, true);

            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/sp3d", LoadSp3d, true);

            // Callbacks for <glow>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/glow", LoadGlow, true);

            // Callbacks for <innerShdw>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/innerShdw", LoadInnerShdw, true);

            // Callbacks for <outerShdw>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/outerShdw", LoadOuterShdw, true);

            // Callbacks for <prstShdw>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstShdw", LoadPrstShdw, true);

            // Callbacks for <reflection>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/reflection", LoadReflection, true);

            // Callbacks for <softEdge>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/softEdge", LoadSoftEdge, true);

            // Callbacks for <backdrop>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/backdrop", LoadBackdrop, true);

            // Callbacks for <camera>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/camera", LoadCamera, true);

            // Callbacks for <lightRig>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/lightRig", LoadLightRig, true);

            // Callbacks for <anchor>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/anchor", LoadAnchor, true);

            // Callbacks for <norm>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/norm", LoadNorm, true);

            // Callbacks for <up>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/up", LoadUp, true);

            // Callbacks for <rot>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/rot", LoadRot, true);

            // Callbacks for <bevelB>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bevelB", LoadBevelB, true);

            // Callbacks for <bevelT>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bevelT", LoadBevelT, true);

            // Callbacks for <contourClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/contourClr", LoadContourClr, true );

            // Callbacks for <extrusionClr>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/extrusionClr", LoadExtrusionClr, true );

            // Callbacks for <ln>
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ln", LoadLn, true);
            
            // Line detail elements (bevel, dash, ends, joins) and the dash stop ds all forward to
            // SerializationUtils.
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/bevel", LoadBevel, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/custDash", LoadCustDash, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/headEnd", LoadHeadEnd, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/miter", LoadMiter, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/prstDash", LoadPrstDash, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/round", LoadRound, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/tailEnd", LoadTailEnd, true);
            pm.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/ds", LoadDs, true);
        }

        /// <summary>
        /// Reads the fmtScheme name through CT_StyleMatrix.Read and builds an empty matrix carrying
        /// that name. It then wraps the matrix in a new deserializer and pushes the deserializer
        /// first and the matrix second. The order matters: the matrix sits on top, where the list
        /// handlers look for it, and LoadFmtScheme_End removes exactly these two entries with two
        /// pops.
        /// </summary>
        public static void LoadFmtScheme(XmlPartManagerBase partManager)
        {
            var pm = partManager as ObjectModelThemePartManager;
            var deserializer = Get<FormatSchemeDeserializer>(pm, false);

            string name;
            // Read supplies only the name attribute. The lists inside the scheme arrive later
            // through their own callbacks.
            t_excel2007.DML.CT_StyleMatrix.Read(pm, out name);

            var fmtScheme = new t_excel2007.DML.CT_StyleMatrix { Name = name };

            deserializer = new FormatSchemeDeserializer { FormatScheme = fmtScheme };

            // Pushed beneath the matrix so that IsDeserializing can find it for the whole
            // fmtScheme subtree, not just at the top level.
            pm.ContextStack.Push(deserializer);
            pm.ContextStack.Push(fmtScheme);
        }

        /// <summary>
        /// Runs after the fmtScheme children have been loaded. If Get returns no deserializer,
        /// nothing is stored and nothing is popped, which leaves the stack as it was when no
        /// matching start handler ran.
        /// </summary>
        public static void LoadFmtScheme_End(XmlPartManagerBase partManager)
        {
            var deserializer = Get<FormatSchemeDeserializer>(partManager, true);
            if (deserializer == null)
            {
                return;
            }

            var pm = partManager as ObjectModelThemePartManager;
            // Publishing here rather than in LoadFmtScheme means ThemePartInfo receives the matrix
            // only after its fill, effect, line and background lists have been attached.
            pm.ExcelDocumentManager.ThemePartInfo.FormatScheme = deserializer.FormatScheme;

            // The two pops undo the two pushes in LoadFmtScheme. They remove the right entries
            // only if every entry pushed by the child handlers has already been removed from the
            // stack.
            partManager.ContextStack.Pop();
            partManager.ContextStack.Pop();
        }

		/// <summary>
		/// Thin wrapper over SerializationUtils.Get that keeps the call sites short; the assert
		/// flag is passed through unchanged. Every caller that uses the result checks it for null
		/// first, so a failed lookup makes the handler return early instead of throwing.
		/// </summary>
		private static T Get<T>(XmlPartManagerBase partManager, bool assert = true)
		{
		    return t_excel2007.SerializationUtils.Get<T>( partManager, assert );
		}

		/// <summary>
		/// Assigns a new background fill list to the matrix and pushes it. A second bgFillStyleLst
		/// in the same scheme replaces the first, so only the last one is kept. When no matrix is
		/// found, nothing is created or pushed.
		/// </summary>
		public static void LoadBgFillStyleLst(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var fs = Get<t_excel2007.DML.CT_StyleMatrix>(pm, true);
			if (fs == null)
			{
				return;
			}

			var bgStyles = new t_excel2007.DML.CT_BackgroundFillStyleList();

			fs.BgFillStyleLst = bgStyles;
			pm.ContextStack.Push(bgStyles);
		}

		/// <summary>
		/// The EffectStyle collection is created here so that LoadEffectStyle can add items without
		/// checking for null. Like the other list handlers, a repeated effectStyleLst overwrites
		/// the earlier one on the matrix.
		/// </summary>
		public static void LoadEffectStyleLst(XmlPartManagerBase partManager)
		{
			var pm = partManager as XLSX.PartManagers.ObjectModelThemePartManager;
			var fs = Get<t_excel2007.DML.CT_StyleMatrix>(pm, true);
			if (fs == null)
			{
				return;
			}

			var effectStyles = new t_excel2007.DML.CT_EffectStyleList { EffectStyle = new List<t_excel2007.DML.CT_EffectStyleItem>() };

			fs.EffectStyleLst = effectStyles;
			pm.ContextStack.Push(effectStyles);
		}

		/// <summary>
		/// Creates the fill list that LoadBlipFill, LoadGradFill and LoadGrpFill name among their
		/// parent types. A repeated fillStyleLst replaces the earlier list on the matrix.
		/// </summary>
		public static void LoadFillStyleLst(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var fs = Get<t_excel2007.DML.CT_StyleMatrix>(pm, true);
			if (fs == null)
			{
				return;
			}

			var fills = new t_excel2007.DML.CT_FillStyleList();

			fs.FillStyleLst = fills;
			pm.ContextStack.Push(fills);
		}

		/// <summary>
		/// Acts as the parent for LoadLn, which appends one line entry per ln element to this
		/// list's Ln collection.
		/// </summary>
		public static void LoadLnStyleLst(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var fs = Get<t_excel2007.DML.CT_StyleMatrix>(pm, true);
			if (fs == null)
			{
				return;
			}

			var lines = new t_excel2007.DML.CT_LineStyleList();

			fs.LnStyleLst = lines;
			pm.ContextStack.Push(lines);
		}

		/// <summary>
		/// Reads the blip fill and attaches it to the nearest matching parent. It pushes the fill
		/// even when no parent is found, so LoadBlip, LoadSrcRect, LoadStretch and LoadTile still
		/// have an object to attach to; in that case the fill is simply not linked into the matrix.
		/// </summary>
		public static void LoadBlipFill(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			t_excel2007.DML.CT_BlipFillProperties_DML blipFill = t_excel2007.DML.CT_BlipFillProperties_DML.Read(pm);

            // The three parent types are the two fill lists and a fill overlay effect. A null
            // parent skips SetProperty, and the blip fill is then held only on the stack.
            Type[] parentTypes = { typeof( t_excel2007.DML.CT_BackgroundFillStyleList ), typeof( t_excel2007.DML.CT_FillStyleList ), typeof( t_excel2007.DML.CT_FillOverlayEffect ) };
            ISupportSetProperty parent = t_excel2007.SerializationUtils.GetISupportSetPropertyImpl( pm, parentTypes, false );

            if ( parent != null )
                parent.SetProperty( ElementPropertyIds.DMLCT_BaseImagePropertiesProperties_blip, blipFill );

            pm.ContextStack.Push( blipFill );
		}

		/// <summary>
		/// Reads flip and rotWithShape before creating the object and copies both onto a new
		/// gradient fill. Its parent search adds CT_LineProperties_DML to the three types
		/// LoadBlipFill uses, so a gradient inside an ln entry is attached to that line.
		/// </summary>
		public static void LoadGradFill(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;

		    ST_TileFlipMode? flip;
		    bool? rotWithShape;
			t_excel2007.DML.CT_GradientFillProperties.Read( partManager, out flip, out rotWithShape );

		    var gradFill = new t_excel2007.DML.CT_GradientFillProperties()
		    {
		        Flip = flip,
                RotWithShape = rotWithShape
		    };

		    Type[] parentTypes = { typeof( t_excel2007.DML.CT_BackgroundFillStyleList ), typeof( t_excel2007.DML.CT_FillStyleList ), typeof( t_excel2007.DML.CT_FillOverlayEffect ), typeof( t_excel2007.DML.CT_LineProperties_DML ) };
		    ISupportSetProperty parent = t_excel2007.SerializationUtils.GetISupportSetPropertyImpl( pm, parentTypes, false );

		    if ( parent != null )
		        parent.SetProperty( ElementPropertyIds.DMLCT_GradientFillPropertiesProperties_gsLst, gradFill );

			pm.ContextStack.Push(gradFill);
		}

        /// <summary>
        /// Uses the same three parent types as LoadBlipFill, but creates the group fill without
        /// reading any attributes. It is pushed whether or not a parent was found.
        /// </summary>
        public static void LoadGrpFill( XmlPartManagerBase partManager )
        {
            var pm = partManager as ObjectModelThemePartManager;

            Type[] parentTypes = { typeof( t_excel2007.DML.CT_BackgroundFillStyleList ), typeof( t_excel2007.DML.CT_FillStyleList ), typeof( t_excel2007.DML.CT_FillOverlayEffect ) };
            ISupportSetProperty parent = t_excel2007.SerializationUtils.GetISupportSetPropertyImpl( pm, parentTypes, false );

            var grpFill = new CT_GroupFillProperties();

            if ( parent != null )
                parent.SetProperty( ElementPropertyIds.DMLCT_GroupFillPropertiesProperties_GroupFillProperties, grpFill );

            pm.ContextStack.Push( grpFill );
        }

		/// <summary>
		/// noFill, pattFill and solidFill all hand the new object to LoadFillHelper together with
		/// their own property id. Attaching the object to a parent, and any pushing, happens inside
		/// that helper rather than here.
		/// </summary>
		public static void LoadNoFill( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelThemePartManager;

		    var noFill = new CT_NoFillProperties();

			t_excel2007.SerializationUtils.LoadFillHelper( pm, noFill, ElementPropertyIds.CT_NoFillProperties_NoFillProperties );
		}

		/// <summary>
		/// Reads the prst value first, stores it on a new pattern fill, and then passes the fill to
		/// LoadFillHelper with the pattern-fill property id.
		/// </summary>
		public static void LoadPattFill(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;

		    ST_PresetPatternVal? prst;
			t_excel2007.DML.CT_PatternFillProperties.Read( pm, out prst );

			var pattFill = new t_excel2007.DML.CT_PatternFillProperties
			{
                Prst = prst
		    };

		    t_excel2007.SerializationUtils.LoadFillHelper( partManager, pattFill, ElementPropertyIds.DMLCT_PatternFillPropertiesProperties_PatternFillProperties );
		}

		/// <summary>
		/// Creates an empty solid fill. The colour inside it is handled by the separate
		/// colour-element callbacks registered above.
		/// </summary>
		public static void LoadSolidFill(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;

		    var solidFill = new t_excel2007.DML.CT_SolidColorFillProperties();

		    t_excel2007.SerializationUtils.LoadFillHelper( pm, solidFill, ElementPropertyIds.CT_SolidColorFillProperties_SolidColorFillProperties );
		}

        /// <summary>
        /// Here the local variable pm holds the CT_BlipFillProperties_DML returned by Get, not the
        /// part manager. The blip is read from partManager, stored as that fill's Blip, and pushed;
        /// LoadExtLst names CT_Blip_DML as a parent type, so an extLst inside the blip attaches to
        /// it.
        /// </summary>
        public static void LoadBlip(XmlPartManagerBase partManager)
		{
			var pm = t_excel2007.SerializationUtils.Get<t_excel2007.DML.CT_BlipFillProperties_DML>( partManager );

			if (pm == null)
			{
				return;
			}

			var blip = t_excel2007.DML.CT_Blip_DML.Read(partManager);

			pm.Blip = blip;
			partManager.ContextStack.Push(blip);
		}

		/// <summary>
		/// Reads the rectangle with DMLUtils.Read_CT_RelativeRect, sets it as the blip fill's
		/// SrcRect, and pushes it. A second srcRect replaces the first.
		/// </summary>
		public static void LoadSrcRect( XmlPartManagerBase partManager )
		{
			var pm = partManager as ObjectModelThemePartManager;
			var fillInfo = Get<t_excel2007.DML.CT_BlipFillProperties_DML>(pm, true);

			if (fillInfo == null)
			{
				return;
			}

			var srcRect = DMLUtils.Read_CT_RelativeRect( pm );

			fillInfo.SrcRect = srcRect;
			pm.ContextStack.Push( srcRect );
		}

		/// <summary>
		/// Creates an empty stretch object without reading any attributes. It is stored on
		/// blipFill.Group.Stretch, despite the local name fillRect, and then pushed.
		/// </summary>
		public static void LoadStretch(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var blipFill = Get<t_excel2007.DML.CT_BlipFillProperties_DML>(pm, true);

			if (blipFill == null)
			{
				return;
			}

			var fillRect = new CT_StretchInfoProperties();

			( blipFill.Group ).Stretch = fillRect;
			pm.ContextStack.Push( fillRect );
		}

		/// <summary>
		/// Tile settings are parsed by DMLUtils.Read_CT_TileInfoProperties and stored on the same
		/// Group object that holds Stretch. Because Tile and Stretch are separate properties, one
		/// blip fill can keep both values.
		/// </summary>
		public static void LoadTile(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var blipFill = Get<t_excel2007.DML.CT_BlipFillProperties_DML>(pm, true);

			if (blipFill == null)
			{
				return;
			}

			var tileSettings = DMLUtils.Read_CT_TileInfoProperties(pm);

			( blipFill.Group ).Tile = tileSettings;
			pm.ContextStack.Push(tileSettings);
		}

		/// <summary>
		/// This handler and the blip-effect handlers that follow forward to the SerializationUtils
		/// loader of the same name. The second argument is fixed for each handler (null here) and
		/// is passed through unchanged.
		/// </summary>
		public static void LoadAlphaBiLevel(XmlPartManagerBase partManager)
		{
			t_excel2007.SerializationUtils.LoadAlphaBiLevel( partManager, null );
		}
		public static void LoadAlphaCeiling(XmlPartManagerBase partManager)
		{
			t_excel2007.SerializationUtils.LoadAlphaCeiling( partManager, null );
		}

		public static void LoadAlphaFloor(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlphaFloor( partManager, null );
		}

		public static void LoadAlphaInv(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlphaInv( partManager, null );
		}

		/// <summary>
		/// Unlike the neighbouring effect handlers, this one passes false rather than null as the
		/// fixed second argument.
		/// </summary>
		public static void LoadAlphaMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlphaMod( partManager, false );
		}

		public static void LoadAlphaModFix(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlphaModFix( partManager, null );
		}

		public static void LoadAlphaRepl(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlphaRepl( partManager, null );
		}

		public static void LoadBiLevel(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBiLevel( partManager, null );
		}

		public static void LoadBlur(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBlur( partManager, null );
		}

		public static void LoadClrChange(XmlPartManagerBase partManager)
		{
			t_excel2007.SerializationUtils.LoadClrChange( partManager, null );
		}

		public static void LoadClrRepl(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadClrRepl( partManager, null );
		}

		public static void LoadDuotone(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadDuotone( partManager, null );
		}

		/// <summary>
		/// Returns at once when no FormatSchemeDeserializer is found, so extension lists outside a
		/// fmtScheme are ignored by this handler. Otherwise it attaches a new list to the nearest
		/// of five parent types and pushes the list whether or not a parent matched, which gives
		/// LoadExt a list to append to.
		/// </summary>
		public static void LoadExtLst(XmlPartManagerBase partManager)
		{
			if (!IsDeserializing(partManager))
			{
				return;
			}

			var pm = partManager as ObjectModelThemePartManager;
            
            var extList = new t_excel2007.DML.CT_OfficeArtExtensionList();

            // The five parent types are the blip, the 3D scene, the backdrop, the 3D shape and the
            // line entry. All five receive the list through the same extLst property id.
            Type[] objectTypes = { typeof( t_excel2007.DML.CT_Blip_DML ), typeof( t_excel2007.DML.CT_Scene3D ), typeof( t_excel2007.DML.CT_Backdrop ), typeof( t_excel2007.DML.CT_Shape3D ), typeof( t_excel2007.DML.CT_LineProperties_DML ) };
            ISupportSetProperty objectElement = t_excel2007.SerializationUtils.GetISupportSetPropertyImpl( pm, objectTypes, false );

            if ( objectElement != null )
                objectElement.SetProperty( ElementPropertyIds.CT_OfficeArtExtensionListProperties_extLst, extList );

            pm.ContextStack.Push( extList );
		}

		/// <summary>
		/// Forwards with null as the second argument. The fill overlay object is one of the parent
		/// types that LoadBlipFill, LoadGradFill and LoadGrpFill search for.
		/// </summary>
		public static void LoadFillOverlay(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadFillOverlay( partManager, null );
		}

		public static void LoadGrayscl(XmlPartManagerBase partManager)
		{
			t_excel2007.SerializationUtils.LoadGrayscl( partManager, null );
		}

		public static void LoadHsl(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadHsl( partManager, null );
		}

		/// <summary>
		/// lum and tint pass false as the second argument, the same value the colour transform
		/// handlers below use.
		/// </summary>
		public static void LoadLum(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadLum( partManager, false );
		}

		public static void LoadTint(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadTint( partManager, false );
		}

		/// <summary>
		/// The four colour-element handlers take only the part manager, with no fixed second
		/// argument.
		/// </summary>
		public static void LoadHslClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadHslClr( partManager );
		}

		public static void LoadPrstClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadPrstClr( partManager );
		}

		public static void LoadSchemeClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadSchemeClr( partManager );
		}

		public static void LoadScrgbClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadScrgbClr( partManager );
		}

		/// <summary>
		/// Returns false without loading anything when no CT_StyleMatrix is found, so the caller
		/// can tell whether the colour belonged to a format scheme. Otherwise it loads the colour
		/// through SerializationUtils.LoadSrgbClr and returns true.
		/// </summary>
		public static bool LoadSrgbClr(XmlPartManagerBase partManager)
		{
			var fs = Get<t_excel2007.DML.CT_StyleMatrix>(partManager, false);
			if (fs == null)
			{
				return false;
			}

            t_excel2007.SerializationUtils.LoadSrgbClr( partManager );

            return true;
		}
		
		/// <summary>
		/// Works like LoadSrgbClr for system colours. It returns false and loads nothing when Get,
		/// called with assert false, finds no style matrix.
		/// </summary>
		public static bool LoadSysClr(XmlPartManagerBase partManager)
		{
			var fs = Get<t_excel2007.DML.CT_StyleMatrix>(partManager, false);
			if (fs == null)
			{
				return false;
			}

		    t_excel2007.SerializationUtils.LoadSysClr( partManager );

            return true;
		}

		/// <summary>
		/// Each colour transform handler from here on forwards to the SerializationUtils loader of
		/// the same name with false as the second argument.
		/// </summary>
		public static void LoadAlpha(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlpha( partManager, false );
		}

		public static void LoadAlphaOff(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAlphaOff( partManager, false );
		}

		public static void LoadBlue(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBlue( partManager, false );
		}

		public static void LoadBlueMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBlueMod( partManager, false );
		}

		public static void LoadBlueOff(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBlueOff( partManager, false );
		}

		public static void LoadComp(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadComp( partManager, false );
		}

		public static void LoadGamma(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGamma( partManager, false );
		}

		public static void LoadGray(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGray( partManager, false );
		}

		public static void LoadGreen(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGreen( partManager, false );
		}

		public static void LoadGreenMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGreenMod( partManager, false );
		}

		public static void LoadGreenOff(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGreenOff( partManager, false );

		}

		public static void LoadHue(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadHue( partManager, false );
		}

		public static void LoadHueMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadHueMod( partManager, false );
		}

		public static void LoadHueOff(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadHueOff( partManager, false );
		}

		public static void LoadInv(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadInv( partManager, false );
		}

		public static void LoadInvGamma(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadInvGamma( partManager, false );
		}

		public static void LoadLumMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadLumMod( partManager, false );
		}

		public static void LoadLumOff(XmlPartManagerBase partManager)
		{
            t_excel2007.SerializationUtils.LoadLumOff( partManager, false );
		}

		public static void LoadRed(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadRed( partManager, false );
		}

		public static void LoadRedMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadRedMod( partManager, false );
		}

		public static void LoadRedOff(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadRedOff( partManager, false );
		}

		public static void LoadSat(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadSat( partManager, false );
		}

		public static void LoadSatMod(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadSatMod( partManager, false );
		}

		public static void LoadSatOff(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadSatOff( partManager, false );
		}

		public static void LoadShade(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadShade( partManager, false );
		}

		/// <summary>
		/// Attaches a container only under a CT_AlphaModulateEffect. When Get finds none, the
		/// attributes are not read and nothing is pushed. Otherwise type and name are read through
		/// CT_EffectContainer.Read, copied into a new container, assigned as the effect's Cont, and
		/// pushed.
		/// </summary>
		public static void LoadCont(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var amEffect = Get<t_excel2007.DML.CT_AlphaModulateEffect>(pm, true);
			if (amEffect == null)
			{
				return;
			}

		    ST_EffectContainerType? type;
		    string name;

			t_excel2007.DML.CT_EffectContainer.Read( partManager, out type, out name );

		    var cont = new t_excel2007.DML.CT_EffectContainer
		    {
		        Type = type,
                Name = name
		    };

			amEffect.Cont = ( cont );
			pm.ContextStack.Push(cont);
		}

		/// <summary>
		/// clrFrom and clrTo forward to the shared loaders and take only the part manager.
		/// </summary>
		public static void LoadClrFrom(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadClrFrom( partManager );
		}

		public static void LoadClrTo(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadClrTo( partManager );
		}

		/// <summary>
		/// Gated by IsDeserializing in the same way as LoadExtLst, and it also needs the
		/// CT_OfficeArtExtensionList pushed there. It reads only the uri and appends a new
		/// extension to extList.Group.Ext; the extension is not pushed, so this handler leaves the
		/// stack unchanged.
		/// </summary>
		public static void LoadExt( XmlPartManagerBase partManager )
		{
			if (!IsDeserializing(partManager))
			{
				return;
			}

			var pm = partManager as ObjectModelThemePartManager;
			var extList = Get<t_excel2007.DML.CT_OfficeArtExtensionList>(pm, true);

			if (extList == null)
			{
				return;
			}

			string uri;

			t_excel2007.DML.CT_OfficeArtExtension.Read( pm, out uri );

		    var ext = new t_excel2007.DML.CT_OfficeArtExtension
		    {
		        Uri = uri
		    };

		    extList.Group.Ext.Add( ext );
		}

		/// <summary>
		/// fillRect, gsLst, lin, path, tileRect, gs and fillToRect are all loaded by the
		/// SerializationUtils loader of the same name.
		/// </summary>
		public static void LoadFillRect(XmlPartManagerBase partManager)
		{
			t_excel2007.SerializationUtils.LoadFillRect( partManager );
		}

		public static void LoadGsLst(XmlPartManagerBase partManager)
		{
            t_excel2007.SerializationUtils.LoadGsLst( partManager );
		}

		public static void LoadLin(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadLin( partManager );
		}

		public static void LoadPath(XmlPartManagerBase partManager)
		{
            t_excel2007.SerializationUtils.LoadPath( partManager );
		}

		public static void LoadTileRect(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadTileRect( partManager );
		}

		public static void LoadGs(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGs( partManager );
		}

		public static void LoadFillToRect(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadFillToRect( partManager );
		}

		/// <summary>
		/// bgClr and fgClr forward to the shared loaders.
		/// </summary>
		public static void LoadBgClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBgClr( partManager );
		}
		public static void LoadFgClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadFgClr( partManager );
		}

		/// <summary>
		/// Adds one new item per effectStyle element, so the items stay in document order. It
		/// depends on LoadEffectStyleLst having created the EffectStyle collection, and it pushes
		/// the item so that LoadEffectLst can find it.
		/// </summary>
		public static void LoadEffectStyle(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var effectStyles = Get<t_excel2007.DML.CT_EffectStyleList>(pm, true);
			if (effectStyles == null)
			{
				return;
			}

			var effectStyle = new t_excel2007.DML.CT_EffectStyleItem();

			effectStyles.EffectStyle.Add( effectStyle );
			pm.ContextStack.Push( effectStyle );
		}

		/// <summary>
		/// Forwards to the shared loader. Unlike effectLst, it does not go through the local
		/// CT_EffectStyleItem lookup.
		/// </summary>
		public static void LoadEffectDag(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadEffectDag(partManager);
		}

		/// <summary>
		/// Needs the CT_EffectStyleItem pushed by LoadEffectStyle and returns if none is found. The
		/// list is assigned to Group.EffectLst, so a second effectLst in the same item replaces the
		/// first, and it is pushed so later lookups can find it as a parent.
		/// </summary>
		public static void LoadEffectLst( XmlPartManagerBase partManager )
		{
			t_excel2007.DML.CT_EffectStyleItem effectStyle = Get<t_excel2007.DML.CT_EffectStyleItem>( partManager, true );

            if ( effectStyle == null )
			{
				return;
			}

			var effectList = new t_excel2007.DML.CT_EffectList();

            effectStyle.Group.EffectLst = effectList;

            partManager.ContextStack.Push( effectList );
		}

		/// <summary>
		/// scene3d and sp3d forward to the shared loaders. LoadBackdrop and LoadExtLst later look
		/// for CT_Scene3D and CT_Shape3D parents.
		/// </summary>
		public static void LoadScene3d(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadScene3d( partManager );
		}

		public static void LoadSp3d(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadSp3d( partManager );
		}

		/// <summary>
		/// The glow, shadow, reflection and soft-edge handlers each forward to the shared loader of
		/// the same name.
		/// </summary>
		public static void LoadGlow(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadGlow( partManager );
		}

		public static void LoadInnerShdw(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadInnerShdw( partManager );
		}

		public static void LoadOuterShdw(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadOuterShdw( partManager );
		}

		public static void LoadPrstShdw(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadPrstShdw( partManager );
		}

		public static void LoadReflection(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadReflection( partManager );
		}

		public static void LoadSoftEdge(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadSoftEdge( partManager );
		}
		
		/// <summary>
		/// Requires a CT_Scene3D returned by Get. It assigns a new backdrop to that scene,
		/// replacing any earlier one, and pushes it; LoadExtLst lists CT_Backdrop as a parent type,
		/// so an extLst inside the backdrop attaches to it.
		/// </summary>
		public static void LoadBackdrop(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var scene3d = Get<t_excel2007.DML.CT_Scene3D>(pm, true);

			if (scene3d == null)
			{
				return;
			}

			var backdrop = new t_excel2007.DML.CT_Backdrop();

			scene3d.Backdrop = backdrop;
			pm.ContextStack.Push(backdrop);
		}

		/// <summary>
		/// The camera, light rig and 3D vector handlers forward to their shared loaders.
		/// </summary>
		public static void LoadCamera(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadCamera( partManager );
		}

		public static void LoadLightRig(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadLightRig( partManager );
		}
		
		public static void LoadAnchor(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadAnchor( partManager );
		}

		public static void LoadNorm(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadNorm( partManager );
		}

		public static void LoadUp(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadUp( partManager );
		}

		public static void LoadRot(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadRot( partManager );
		}
		
		/// <summary>
		/// The bevel and 3D colour handlers forward to the shared loaders.
		/// </summary>
		public static void LoadBevelB(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBevelB( partManager );
		}

		public static void LoadBevelT(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBevelT( partManager );
		}
		
		public static void LoadContourClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadContourClr( partManager );
		}

		public static void LoadExtrusionClr(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadExtrusionClr( partManager );
		}

		/// <summary>
		/// Appends one CT_LineProperties_DML per ln to the list pushed by LoadLnStyleLst, then
		/// pushes it. LoadGradFill and LoadExtLst both list CT_LineProperties_DML as a parent type,
		/// so a gradient or extension list inside a line attaches to that line.
		/// </summary>
		public static void LoadLn(XmlPartManagerBase partManager)
		{
			var pm = partManager as ObjectModelThemePartManager;
			var lines = Get<t_excel2007.DML.CT_LineStyleList>(pm, true);

			if (lines == null)
			{
				return;
			}

			var line = new t_excel2007.DML.CT_LineProperties_DML();

			lines.Ln.Add(line);
			pm.ContextStack.Push(line);
		}

		/// <summary>
		/// Each line detail handler forwards to the SerializationUtils loader of the same name.
		/// </summary>
		public static void LoadBevel(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadBevel( partManager );
		}

		public static void LoadCustDash(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadCustDash( partManager );
		}

		public static void LoadHeadEnd(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadHeadEnd( partManager );
		}

		public static void LoadMiter(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadMiter( partManager );
		}

		public static void LoadPrstDash(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadPrstDash( partManager );
		}

		public static void LoadRound(XmlPartManagerBase partManager)
		{
		    t_excel2007.SerializationUtils.LoadRound( partManager );
		}

		public static void LoadTailEnd(XmlPartManagerBase partManager)
		{		    
		    t_excel2007.SerializationUtils.LoadTailEnd( partManager );
		}

		public static void LoadDs(XmlPartManagerBase partManager)
		{		    
		    t_excel2007.SerializationUtils.LoadDs( partManager );
		}

        /// <summary>
        /// Forwards to SerializationUtils.ReadColorInfo. It takes a chart style part manager, not
        /// the theme part manager that the element handlers receive.
        /// </summary>
        private static ColorInfo ReadColorInfo(ObjectModelChartStylePartManager pm, string elementName)
        {
            return t_excel2007.SerializationUtils.ReadColorInfo( pm, elementName );
        }

        /// <summary>
        /// Calls Get with assert false, so the result is false rather than an assertion when no
        /// deserializer is present. It becomes true once LoadFmtScheme has pushed a deserializer
        /// that Get can find.
        /// </summary>
        public static bool IsDeserializing(XmlPartManagerBase partManager)
		{
			var deserializer = Get<FormatSchemeDeserializer>(partManager, false);
			return deserializer != null;
        }
	}
}
