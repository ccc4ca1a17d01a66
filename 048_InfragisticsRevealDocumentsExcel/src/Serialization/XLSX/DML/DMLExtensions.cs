/*
 * Serializes a tree of DrawingML model objects (fills, effects, 3D scene and shape settings, text
 * bodies, geometry) into XML through extension methods that all share the name Save, so a parent
 * writes a child with child.Save(...) and overload resolution on the child's static type picks the
 * matching writer. Most overloads take one of two shapes: open the element with
 * writer.WriteStartElement(name, "a") or with the type's static Write, which also receives the
 * attribute values; then save non-null children in a fixed order and close with
 * writer.WriteEndElement. Overloads that hand the element to a DMLUtils.Write_ helper and write no
 * end tag themselves rely on that helper to produce the complete element. The XmlWriteManager is
 * the shared state: every start must meet exactly one end on the same writer, or all later output
 * lands under the wrong parent. Parents test optional child properties for null before calling,
 * and only a few overloads guard a null instance themselves.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.Serialization;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML
{
	/// <summary>
	/// Static so its members can be extension methods. Every Save overload here has the same
	/// parameter list after the instance (part manager, save manager, writer, element name), so a
	/// new model type is supported by adding one more overload of that shape.
	/// </summary>
	internal static class DMLExtensions
	{
		/// <summary>
		/// Writes the stretch element with an optional fillRect child. The start and end tags are
		/// written unconditionally, so a null FillRect still produces an empty element rather than
		/// no element.
		/// </summary>
		public static void Save(this CT_StretchInfoProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.FillRect != null)
			{
				instance.FillRect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillRect");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The whole element, attributes and end tag included, is handed to the DMLUtils helper. No
		/// WriteEndElement follows because this overload opens nothing on the writer itself.
		/// </summary>
		public static void Save(this CT_TileInfoProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_TileInfoProperties(partManager, instance, elementName);
		}

		/// <summary>
		/// Same delegation as the tile overload above. The relative rectangle is written entirely
		/// by the DMLUtils helper, and nothing is left open on the writer.
		/// </summary>
		public static void Save(this CT_RelativeRect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_RelativeRect(partManager, instance, elementName);
		}

		/// <summary>
		/// A null instance writes nothing at all, so callers may pass an absent blip without
		/// checking. Otherwise one blip element is written, holding one child per non-null effect
		/// property in the fixed order below.
		/// </summary>
		public static void Save(this CT_Blip_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/blip")
		{
			if (instance == null)
				return;

			// Opens the blip element with the values carried in CState. It stays open through all
			// the effect children below and is closed by the final WriteEndElement of this method.
			CT_Blip_DML.Write(partManager, elementName, instance.CState);
			if (instance.AlphaBiLevel != null)
			{
				// alphaBiLevel is written inline from its Thresh value instead of through its own
				// Save overload. The WriteEndElement right after it closes only this child, not
				// the blip.
				CT_AlphaBiLevelEffect.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/alphaBiLevel", instance.AlphaBiLevel.Thresh);
				writer.WriteEndElement();
			}

			if (instance.AlphaCeiling != null)
			{
				// The model stores nothing for alphaCeiling that gets written, so an empty element
				// is all that marks the property as set. alphaFloor below is handled the same way.
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/alphaCeiling", "a");
				writer.WriteEndElement();
			}
			if (instance.AlphaFloor != null)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/alphaFloor", "a");
				writer.WriteEndElement();
			}
			if (instance.AlphaInv != null)
			{
				// From here on most children go through their own Save overloads, which open and
				// close their elements, so this method writes no end tag for them.
				instance.AlphaInv.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaInv");
			}

			if (instance.AlphaMod != null)
			{
				instance.AlphaMod.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaMod");
			}

			if (instance.AlphaModFix != null)
			{
				instance.AlphaModFix.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaModFix");
			}

			if (instance.AlphaRepl != null)
			{
				instance.AlphaRepl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/alphaRepl");
			}

			if (instance.BiLevel != null)
			{
				instance.BiLevel.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/biLevel");
			}

			if (instance.Blur != null)
			{
				instance.Blur.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blur");
			}

			if (instance.ClrChange != null)
			{
				instance.ClrChange.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrChange");
			}

			if (instance.ClrRepl != null)
			{
				instance.ClrRepl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/clrRepl");
			}

			if (instance.Duotone != null)
			{
				instance.Duotone.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/duotone");
			}

			// The extension list sits between duotone and fillOverlay in this sequence. Moving any
			// of these blocks changes the child order in the written blip.
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}

			if (instance.FillOverlay != null)
			{
				instance.FillOverlay.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillOverlay");
			}

			if (instance.Grayscl != null)
			{
				instance.Grayscl.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/grayscl");
			}

			if (instance.Hsl != null)
			{
				// hsl, lum and tint are written inline in the same way as alphaBiLevel: the static
				// Write opens the element with its attributes, and the line after it closes that
				// element.
				CT_HSLEffect.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/hsl", instance.Hsl.Hue, instance.Hsl.Lum, instance.Hsl.Sat);
				writer.WriteEndElement();
			}

			if (instance.Lum != null)
			{
				CT_LuminanceEffect.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/lum", instance.Lum.Bright, instance.Lum.Contrast);
				writer.WriteEndElement();
			}

			if (instance.Tint != null)
			{
				CT_TintEffect.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/tint", instance.Tint.Amt, instance.Tint.Hue);
				writer.WriteEndElement();
			}

			// Closes the blip opened by CT_Blip_DML.Write. For example, a blip with only
			// AlphaCeiling and Tint set is written as the blip element holding an empty
			// alphaCeiling element followed by a tint element.
			writer.WriteEndElement();
		}

		/// <summary>
		/// A null instance writes nothing. The single optional child, Group, is passed the fixed
		/// name hslClr, and it sits inside the alphaInv wrapper opened here.
		/// </summary>
		public static void Save(this CT_AlphaInverseEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/alphaInv")
		{
			if (instance == null)
				return;

			writer.WriteStartElement(elementName, "a");

			if (instance.Group != null)
				instance.Group.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/hslClr");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes alphaMod with an optional cont child that is built inline from the container's
		/// Name and Type. The inner end tag closes cont and the outer one closes alphaMod, so the
		/// two pairs nest. Only the container's attributes are written on this path, not its Group
		/// contents.
		/// </summary>
		public static void Save(this CT_AlphaModulateEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/alphaMod")
		{
			if (instance == null)
				return;

			writer.WriteStartElement(elementName, "a");

			if (instance.Cont != null)
			{
				CT_EffectContainer.Write(partManager, "http://purl.oclc.org/ooxml/drawingml/main/cont", instance.Cont.Name, instance.Cont.Type);
				writer.WriteEndElement();
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// A leaf writer with a null guard. Write opens the element carrying the Amt value, and the
		/// end tag closes it at once, so the element never has children.
		/// </summary>
		public static void Save(this CT_AlphaModulateFixedEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/alphaModFix")
		{
			if (instance == null)
				return;

			CT_AlphaModulateFixedEffect.Write(partManager, elementName, instance.Amt);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A leaf writer like alphaModFix. The single value A becomes the element's attribute data,
		/// and a null instance is skipped.
		/// </summary>
		public static void Save(this CT_AlphaReplaceEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/alphaRepl")
		{
			if (instance == null)
				return;

			CT_AlphaReplaceEffect.Write(partManager, elementName, instance.A);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A leaf writer with a null guard that writes only the Thresh value. The element is closed
		/// immediately after Write opens it.
		/// </summary>
		public static void Save(this CT_BiLevelEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/biLevel")
		{
			if (instance == null)
				return;

			CT_BiLevelEffect.Write(partManager, elementName, instance.Thresh);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The same leaf shape as biLevel, carrying Thresh, for the alpha variant. A caller that
		/// wants alphaBiLevel in the output passes that name explicitly.
		/// </summary>
		public static void Save(this CT_AlphaBiLevelEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/biLevel")
		{
			if (instance == null)
				return;

			CT_AlphaBiLevelEffect.Write(partManager, elementName, instance.Thresh);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes only an empty element. The null guard means a null instance produces no element
		/// at all.
		/// </summary>
		public static void Save(this CT_AlphaCeilingEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/biLevel")
		{
			if (instance == null)
				return;

			writer.WriteStartElement(elementName, "a");

			writer.WriteEndElement();
		}

		/// <summary>
		/// A null-guarded leaf writer. Grow and Rad are handed to Write, and the element closes
		/// with no children.
		/// </summary>
		public static void Save(this CT_BlurEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/blur")
		{
			if (instance == null)
				return;

			CT_BlurEffect.Write(partManager, elementName, instance.Grow, instance.Rad);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write opens clrChange with the UseA value. The colours are written in the order clrFrom,
		/// then clrTo, through DMLUtils.Save_CT_Color. That helper receives the part manager and
		/// save manager but not this writer, and both colours are written before the closing tag
		/// below.
		/// </summary>
		public static void Save(this CT_ColorChangeEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName = "http://purl.oclc.org/ooxml/drawingml/main/clrChange")
		{
			if (instance == null)
				return;

			CT_ColorChangeEffect.Write(partManager, elementName, instance.UseA);

			//From
			if (instance.ClrFrom != null)
				DMLUtils.Save_CT_Color(partManager, saveManager, instance.ClrFrom, "http://purl.oclc.org/ooxml/drawingml/main/clrFrom");

			//To
			if (instance.ClrTo != null)
				DMLUtils.Save_CT_Color(partManager, saveManager, instance.ClrTo, "http://purl.oclc.org/ooxml/drawingml/main/clrTo");
			writer.WriteEndElement();
		}

		/// <summary>
		/// Has no null guard: a null instance throws when Name is read. Write opens the element
		/// with Name, and the four style lists follow in the order background fill, effect, fill,
		/// line, each skipped when null.
		/// </summary>
		public static void Save(this CT_StyleMatrix instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_StyleMatrix.Write(partManager, elementName, instance.Name);

			if (instance.BgFillStyleLst != null)
				instance.BgFillStyleLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bgFillStyleLst");

			if (instance.EffectStyleLst != null)
				instance.EffectStyleLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effectStyleLst");

			if (instance.FillStyleLst != null)
				instance.FillStyleLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillStyleLst");

			if (instance.LnStyleLst != null)
				instance.LnStyleLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lnStyleLst");

			writer.WriteEndElement();
		}

		/// <summary>
		/// Items are typed only as ISaveToXLSX, and each supplies its own ElementName, so one list
		/// can hold fill elements with different names. The interface's Save takes the writer
		/// before the element name and the save manager last. A null List and an empty List both
		/// give an empty wrapper.
		/// </summary>
		public static void Save(this CT_BackgroundFillStyleList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.List != null)
			{
				foreach (ISaveToXLSX fillStyle in instance.List)
				{
					// The element name comes from the item, not from this method. A list holding a
					// solid fill and a gradient fill therefore writes two differently named
					// children in list order.
					fillStyle.Save(partManager, writer, fillStyle.ElementName, saveManager);
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each entry becomes an effectStyle element, written in list order. Entries are not
		/// null-checked, so EffectStyle must not contain null items.
		/// </summary>
		public static void Save(this CT_EffectStyleList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.EffectStyle != null)
			{
				foreach (CT_EffectStyleItem effect in instance.EffectStyle)
				{
					effect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/effectStyle");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The same shape as the background fill list. Each ISaveToXLSX element names itself, and a
		/// missing or empty list leaves an empty wrapper.
		/// </summary>
		public static void Save(this CT_FillStyleList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.List != null)
			{
				foreach (ISaveToXLSX element in instance.List)
				{
					element.Save(partManager, writer, element.ElementName, saveManager);
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each CT_LineProperties_DML entry is written as an ln element. With three entries, the
		/// output is the wrapper holding three ln children in list order.
		/// </summary>
		public static void Save(this CT_LineStyleList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Ln != null)
			{
				foreach (CT_LineProperties_DML lineProperty in instance.Ln)
				{
					lineProperty.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ln");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write opens the element with the Dpi and RotWithShape attributes. Children follow as
		/// blip, srcRect, then Group; Group is saved with a null element name, so no name is chosen
		/// here for that last child.
		/// </summary>
		public static void Save(this CT_BlipFillProperties_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_BlipFillProperties_DML.Write(partManager, elementName, instance.Dpi, instance.RotWithShape);
			if (instance.Blip != null)
			{
				instance.Blip.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blip");
			}
			if (instance.SrcRect != null)
			{
				instance.SrcRect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/srcRect");
			}
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element: nothing from the instance is read, and only an empty element is
		/// written under the given name.
		/// </summary>
		public static void Save(this CT_GroupFillProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element like the group fill above. Its presence in the output is the only
		/// information it carries.
		/// </summary>
		public static void Save(this CT_NoFillProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write puts the Prst value on the element. bgClr is written before fgClr, and either one
		/// may be absent.
		/// </summary>
		public static void Save(this CT_PatternFillProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_PatternFillProperties.Write(partManager, elementName, instance.Prst);
			if (instance.BgClr != null)
			{
				instance.BgClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bgClr");
			}
			if (instance.FgClr != null)
			{
				instance.FgClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fgClr");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The wrapper is opened here, and the colour choice held in Group is saved inside it with
		/// a null element name.
		/// </summary>
		public static void Save(this CT_SolidColorFillProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes an empty element only; no data is read from the instance. Unlike the ceiling
		/// effect's overload, there is no null guard, so callers check for null first.
		/// </summary>
		public static void Save(this CT_AlphaFloorEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// The wrapper is opened here, and its content is whatever Group writes when saved with a
		/// null element name.
		/// </summary>
		public static void Save(this CT_ColorReplaceEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The same wrapper-around-Group shape as the colour replacement overload above. The
		/// wrapper is written even when Group is null, and then it is empty.
		/// </summary>
		public static void Save(this CT_DuotoneEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The extension list wrapper is always written once this is called. Its entries come from
		/// Group, and none are written when Group is null.
		/// </summary>
		public static void Save(this CT_OfficeArtExtensionList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets the Blend attribute. The Group child, saved without an element name, follows
		/// inside the element.
		/// </summary>
		public static void Save(this CT_FillOverlayEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_FillOverlayEffect.Write(partManager, elementName, instance.Blend);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes an empty element; the instance carries nothing that is written.
		/// </summary>
		public static void Save(this CT_GrayscaleEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf: Hue, Lum and Sat are handed to Write, and the element closes
		/// immediately.
		/// </summary>
		public static void Save(this CT_HSLEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_HSLEffect.Write(partManager, elementName, instance.Hue, instance.Lum, instance.Sat);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Bright and Contrast; no children are written.
		/// </summary>
		public static void Save(this CT_LuminanceEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_LuminanceEffect.Write(partManager, elementName, instance.Bright, instance.Contrast);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Amt and Hue, closed right after Write opens it.
		/// </summary>
		public static void Save(this CT_TintEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TintEffect.Write(partManager, elementName, instance.Amt, instance.Hue);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Delegates the whole element to DMLUtils. No end tag follows because nothing is opened on
		/// the writer here.
		/// </summary>
		public static void Save(this CT_PositiveFixedPercentage instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_PositiveFixedPercentage(partManager, instance, elementName);
		}

		/// <summary>
		/// The same delegation as the positive fixed percentage overload; the helper writes the
		/// complete element.
		/// </summary>
		public static void Save(this CT_FixedPercentage instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_FixedPercentage(partManager, instance, elementName);
		}

		/// <summary>
		/// Delegates to DMLUtils, which is relied on to open and close the element.
		/// </summary>
		public static void Save(this CT_Percentage instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_Percentage(partManager, instance, elementName);
		}

		/// <summary>
		/// A marker transform: writes an empty element and reads nothing from the instance.
		/// </summary>
		public static void Save(this CT_ComplementTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker transform written as an empty element under the given name.
		/// </summary>
		public static void Save(this CT_GammaTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker transform; only an empty element is produced.
		/// </summary>
		public static void Save(this CT_GrayscaleTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// The angle value is written entirely by the DMLUtils helper, including the end tag.
		/// </summary>
		public static void Save(this CT_PositiveFixedAngle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_PositiveFixedAngle(partManager, instance, elementName);
		}

		/// <summary>
		/// Delegates the whole element to DMLUtils, so this method leaves the writer's depth
		/// unchanged.
		/// </summary>
		public static void Save(this CT_PositivePercentage instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_PositivePercentage(partManager, instance, elementName);
		}

		/// <summary>
		/// Delegates to DMLUtils like the other value wrappers; no WriteEndElement is needed here.
		/// </summary>
		public static void Save(this CT_Angle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_Angle(partManager, instance, elementName);
		}

		/// <summary>
		/// The instance is not read; only the named element is written.
		/// </summary>
		public static void Save(this CT_InverseTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			// no content
			writer.WriteEndElement();
		}

		/// <summary>
		/// The instance is not read; only the named element is written.
		/// </summary>
		public static void Save(this CT_InverseGammaTransform instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			// no content
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Name and Type, and the contained effects come from Group. Unlike the inline
		/// cont written inside the alphaMod overload, this path also writes the Group's contents.
		/// </summary>
		public static void Save(this CT_EffectContainer instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_EffectContainer.Write(partManager, elementName, instance.Name, instance.Type);

			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Rad.
		/// </summary>
		public static void Save(this CT_AlphaOutsetEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_AlphaOutsetEffect.Write(partManager, elementName, instance.Rad);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets the Blend attribute. The cont child goes through the CT_EffectContainer
		/// overload above, so its Group contents are included.
		/// </summary>
		public static void Save(this CT_BlendEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_BlendEffect.Write(partManager, elementName, instance.Blend);
			if (instance.Cont != null)
			{
				instance.Cont.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cont");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf: the Ref value is written, and the element closes immediately.
		/// </summary>
		public static void Save(this CT_EffectReference instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_EffectReference.Write(partManager, elementName, instance.Ref);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The wrapper is opened here, with Group saved inside it under a null element name.
		/// </summary>
		public static void Save(this CT_FillEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Rad, and Group is saved inside the element before it closes.
		/// </summary>
		public static void Save(this CT_GlowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_GlowEffect.Write(partManager, elementName, instance.Rad);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();

		}

		/// <summary>
		/// Write sets BlurRad, Dir and Dist, and Group is saved inside the element before it
		/// closes.
		/// </summary>
		public static void Save(this CT_InnerShadowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_InnerShadowEffect.Write(partManager, elementName, instance.BlurRad, instance.Dir, instance.Dist);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write receives all nine shadow attributes in one call: Algn, BlurRad, Dir, Dist, Kx, Ky,
		/// RotWithShape, Sx and Sy. Group follows as the only child content.
		/// </summary>
		public static void Save(this CT_OuterShadowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_OuterShadowEffect.Write(partManager, elementName, instance.Algn, instance.BlurRad, instance.Dir, instance.Dist, instance.Kx, instance.Ky, instance.RotWithShape, instance.Sx, instance.Sy);

			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();

		}

		/// <summary>
		/// Write sets Dir, Dist and Prst, and Group follows inside the element.
		/// </summary>
		public static void Save(this CT_PresetShadowEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_PresetShadowEffect.Write(partManager, elementName, instance.Dir, instance.Dist, instance.Prst);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Fourteen attributes are passed to Write, and no child content is written, so the element
		/// closes straight after.
		/// </summary>
		public static void Save(this CT_ReflectionEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_ReflectionEffect.Write(partManager, elementName, instance.Algn, instance.BlurRad, instance.Dir, instance.Dist, instance.EndA, instance.EndPos, instance.FadeDir, instance.Kx, instance.Ky, instance.RotWithShape, instance.StA, instance.StPos, instance.Sx, instance.Sy);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Tx and Ty.
		/// </summary>
		public static void Save(this CT_RelativeOffsetEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_RelativeOffsetEffect.Write(partManager, elementName, instance.Tx, instance.Ty);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Rad.
		/// </summary>
		public static void Save(this CT_SoftEdgesEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_SoftEdgesEffect.Write(partManager, elementName, instance.Rad);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying the six values Kx, Ky, Sx, Sy, Tx and Ty.
		/// </summary>
		public static void Save(this CT_TransformEffect instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TransformEffect.Write(partManager, elementName, instance.Kx, instance.Ky, instance.Sx, instance.Sy, instance.Tx, instance.Ty);
			writer.WriteEndElement();
		}

		/// <summary>
		/// The wrapper is opened under the given name, and the actual colour choice is written by
		/// Group with a null element name.
		/// </summary>
		public static void Save(this CT_Color_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Only the Uri attribute is written. No content is written between start and end, so the
		/// element closes directly.
		/// </summary>
		public static void Save(this CT_OfficeArtExtension instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_OfficeArtExtension.Write(partManager, elementName, instance.Uri);

			writer.WriteEndElement();
		}

		/// <summary>
		/// Each stop becomes a gs element in list order. A null Gs leaves an empty gradient stop
		/// list.
		/// </summary>
		public static void Save(this CT_GradientStopList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Gs != null)
			{
				foreach (CT_GradientStop gradientStop in instance.Gs)
				{
					gradientStop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gs");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Ang and Scaled.
		/// </summary>
		public static void Save(this CT_LinearShadeProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_LinearShadeProperties.Write(partManager, elementName, instance.Ang, instance.Scaled);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets the Path attribute. fillToRect is written only when FillToRect is present,
		/// and the end tag is written either way.
		/// </summary>
		public static void Save(this CT_PathShadeProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_PathShadeProperties.Write(partManager, elementName, instance.Path);
			if(instance.FillToRect!=null)
			instance.FillToRect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillToRect");
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Pos, and Group supplies the stop's content with a null element name.
		/// </summary>
		public static void Save(this CT_GradientStop instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_GradientStop.Write(partManager, elementName, instance.Pos);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The children are written in the order scene3d, sp3d, then Group. Any of them may be
		/// absent, which leaves an empty effectStyle element.
		/// </summary>
		public static void Save(this CT_EffectStyleItem instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			// Scene 3D
			if (instance.Scene3d != null)
			{
				instance.Scene3d.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/scene3d");
			}
			if (instance.Sp3d != null)
			{
				instance.Sp3d.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/sp3d");
			}
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The children are written in the fixed order blur, fillOverlay, glow, innerShdw,
		/// outerShdw, prstShdw, reflection, softEdge. An EffectList with every property null still
		/// yields an empty wrapper.
		/// </summary>
		public static void Save(this CT_EffectList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");

			if (instance.Blur != null)
			{
				instance.Blur.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blur");
			}
			if (instance.FillOverlay != null)
			{
				instance.FillOverlay.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/fillOverlay");
			}
			if (instance.Glow != null)
			{
				instance.Glow.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/glow");
			}
			if (instance.InnerShdw != null)
			{
				instance.InnerShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/innerShdw");
			}
			if (instance.OuterShdw != null)
			{
				instance.OuterShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/outerShdw");
			}
			if (instance.PrstShdw != null)
			{
				instance.PrstShdw.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/prstShdw");
			}
			if (instance.Reflection != null)
			{
				instance.Reflection.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/reflection");
			}
			if (instance.SoftEdge != null)
			{
				instance.SoftEdge.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/softEdge");
			}


			writer.WriteEndElement();
		}

		/// <summary>
		/// The children are written in the order backdrop, camera, extLst, lightRig, each only when
		/// set.
		/// </summary>
		public static void Save(this CT_Scene3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Backdrop != null)
			{
				instance.Backdrop.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/backdrop");
			}
			if (instance.Camera != null)
			{
				instance.Camera.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/camera");
			}
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}
			if (instance.LightRig != null)
			{
				instance.LightRig.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lightRig");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets ContourW, ExtrusionH, PrstMaterial and Z. The children follow as bevelB,
		/// bevelT, contourClr, extLst and extrusionClr.
		/// </summary>
		public static void Save(this CT_Shape3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_Shape3D.Write(partManager, elementName, instance.ContourW, instance.ExtrusionH, instance.PrstMaterial, instance.Z);
			if (instance.BevelB != null)
			{
				instance.BevelB.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bevelB");
			}
			if (instance.BevelT != null)
			{
				instance.BevelT.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/bevelT");
			}
			if (instance.ContourClr != null)
			{
				instance.ContourClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/contourClr");
			}
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}
			if (instance.ExtrusionClr != null)
			{
				instance.ExtrusionClr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extrusionClr");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The children are written in the order anchor, extLst, norm, up, each through its own
		/// overload.
		/// </summary>
		public static void Save(this CT_Backdrop instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Anchor != null)
			{
				instance.Anchor.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/anchor");
			}
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}
			if (instance.Norm != null)
			{
				instance.Norm.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/norm");
			}
			if (instance.Up != null)
			{
				instance.Up.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/up");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Fov, Zoom and Prst. The optional rot child is written through the
		/// SphereCoords overload's name rot.
		/// </summary>
		public static void Save(this CT_Camera instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_Camera.Write(partManager, elementName, instance.Fov, instance.Zoom, instance.Prst);
			if (instance.Rot != null)
			{
				instance.Rot.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rot");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Dir and Rig, followed by an optional rot child.
		/// </summary>
		public static void Save(this CT_LightRig instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_LightRig.Write(partManager, elementName, instance.Dir, instance.Rig);
			if (instance.Rot != null)
			{
				instance.Rot.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rot");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying X, Y and Z.
		/// </summary>
		public static void Save(this CT_Point3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_Point3D.Write(partManager, elementName, instance.X, instance.Y, instance.Z);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Dx, Dy and Dz.
		/// </summary>
		public static void Save(this CT_Vector3D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_Vector3D.Write(partManager, elementName, instance.Dx, instance.Dy, instance.Dz);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Lat, Lon and Rev.
		/// </summary>
		public static void Save(this CT_SphereCoords instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_SphereCoords.Write(partManager, elementName, instance.Lat, instance.Lon, instance.Rev);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying H, Prst and W.
		/// </summary>
		public static void Save(this CT_Bevel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_Bevel.Write(partManager, elementName, instance.H, instance.Prst, instance.W);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element: an empty element is written under the given name.
		/// </summary>
		public static void Save(this CT_LineJoinBevel instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each dash stop becomes a ds element in list order. A null Ds leaves an empty wrapper.
		/// </summary>
		public static void Save(this CT_DashStopList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Ds != null)
			{
				foreach (CT_DashStop ds in instance.Ds)
				{
					ds.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ds");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The line end is written entirely by the DMLUtils helper, so no end tag follows here.
		/// </summary>
		public static void Save(this CT_LineEndProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_LineEndProperties(partManager, instance, elementName);
		}

		/// <summary>
		/// Delegates the whole miter join element to DMLUtils.
		/// </summary>
		public static void Save(this CT_LineJoinMiterProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_LineJoinMiterProperties(partManager, instance, elementName);
		}

		/// <summary>
		/// Delegates the whole preset dash element to DMLUtils.
		/// </summary>
		public static void Save(this CT_PresetLineDashProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_PresetLineDashProperties(partManager, instance, elementName);
		}

		/// <summary>
		/// A marker element like the bevel join: only an empty element is written.
		/// </summary>
		public static void Save(this CT_LineJoinRound instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		
		}

		/// <summary>
		/// Each dash stop is written by the DMLUtils helper. The dash stop list above relies on
		/// that to keep its own start and end balanced.
		/// </summary>
		public static void Save(this CT_DashStop instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_DashStop(partManager, instance, elementName);
		}

		/// <summary>
		/// A marker element whose presence alone is written.
		/// </summary>
		public static void Save(this CT_TextUnderlineFillFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element whose presence alone is written.
		/// </summary>
		public static void Save(this CT_TextUnderlineLineFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// The wrapper is opened here, and its fill content comes from Group, saved without an
		/// element name.
		/// </summary>
		public static void Save(this CT_TextUnderlineFillGroupWrapper instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Delegates to DMLUtils, which takes the element name before the instance, unlike the
		/// percentage helpers.
		/// </summary>
		public static void Save(this CT_TextFont instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_TextFont(partManager, elementName, instance);
		}

		/// <summary>
		/// Unlike most DMLUtils delegations, this one is followed by an end tag: Write_CT_Hyperlink
		/// opens the element, and the children and the closing WriteEndElement come from here.
		/// </summary>
		public static void Save(this CT_Hyperlink instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_Hyperlink(partManager, elementName, instance);
			// The type test also rejects null, so a missing ExtLst, or one of another type, writes
			// no extLst element.
			if(instance.ExtLst is CT_OfficeArtExtensionList)
			    (instance.ExtLst as CT_OfficeArtExtensionList).Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			if (instance.Snd != null)
			{
				instance.Snd.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/snd");
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// The embedded audio element is written entirely by the DMLUtils helper.
		/// </summary>
		public static void Save(this CT_EmbeddedWAVAudioFile instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_EmbeddedWAVAudioFile(partManager, elementName, instance);
		}

		/// <summary>
		/// Passes null rather than "a" as the prefix when opening the element. The content comes
		/// from Group, saved without an element name.
		/// </summary>
		public static void Save(this CT_FillProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Idx, and Group follows inside the element.
		/// </summary>
		public static void Save(this CT_StyleMatrixReference_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_StyleMatrixReference_DML.Write(partManager, elementName, instance.Idx);

			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Like the fill properties overload, this opens the element with a null prefix and writes
		/// Group inside it.
		/// </summary>
		public static void Save(this CT_EffectProperties instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.Group != null)
			{
				instance.Group.Save(partManager, saveManager, writer, null);
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element; only an empty element is written.
		/// </summary>
		public static void Save(this CT_TextBulletColorFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element; only an empty element is written.
		/// </summary>
		public static void Save(this CT_TextBulletSizeFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Val.
		/// </summary>
		public static void Save(this CT_TextBulletSizePercent instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextBulletSizePercent.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Val.
		/// </summary>
		public static void Save(this CT_TextBulletSizePoint instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextBulletSizePoint.Write(partManager, elementName, instance.Val);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element; only an empty element is written.
		/// </summary>
		public static void Save(this CT_TextBulletTypefaceFollowText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element; only an empty element is written.
		/// </summary>
		public static void Save(this CT_TextNoBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying StartAt and Type.
		/// </summary>
		public static void Save(this CT_TextAutonumberBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextAutonumberBullet.Write(partManager, elementName, instance.StartAt, instance.Type);
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying the Char value.
		/// </summary>
		public static void Save(this CT_TextCharBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextCharBullet.Write(partManager, elementName, instance.Char);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Opens the element with a null prefix. The blip goes through the null-guarded CT_Blip_DML
		/// overload, though it is also checked here.
		/// </summary>
		public static void Save(this CT_TextBlipBullet instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.Blip != null)
			{
				instance.Blip.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/blip");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Opens the element with a null prefix. Children are written in the order defPPr, lvl1pPr
		/// through lvl9pPr, then extLst; a style with only DefPPr and Lvl3pPr set writes those two
		/// and nothing in place of the absent levels.
		/// </summary>
		public static void Save(this CT_TextListStyle_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.DefPPr != null)
			{
				instance.DefPPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/defPPr");
			}
			if (instance.Lvl1pPr != null)
			{
				instance.Lvl1pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl1pPr");
			}
			if (instance.Lvl2pPr != null)
			{
				instance.Lvl2pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl2pPr");
			}
			if (instance.Lvl3pPr != null)
			{
				instance.Lvl3pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl3pPr");
			}
			if (instance.Lvl4pPr != null)
			{
				instance.Lvl4pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl4pPr");
			}	
			if (instance.Lvl5pPr != null)
			{
				instance.Lvl5pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl5pPr");
			}
			if (instance.Lvl6pPr != null)
			{
				instance.Lvl6pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl6pPr");
			}
			if (instance.Lvl7pPr != null)
			{
				instance.Lvl7pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl7pPr");
			}
			if (instance.Lvl8pPr != null)
			{
				instance.Lvl8pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl8pPr");
			}
			if (instance.Lvl9pPr != null)
			{
				instance.Lvl9pPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/lvl9pPr");
			}
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write receives nineteen attributes, from Anchor to Wrap, in one call. The children
		/// follow as prstTxWarp, scene3d, extLst, then the two groups with null element names.
		/// </summary>
		public static void Save(this CT_TextBodyProperties_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextBodyProperties_DML.Write(partManager, elementName, instance.Anchor, instance.AnchorCtr, instance.BIns, instance.CompatLnSpc, instance.ForceAA, instance.FromWordArt, instance.HorzOverflow, instance.LIns, instance.NumCol,
				 instance.RIns, instance.Rot, instance.RtlCol, instance.SpcCol, instance.SpcFirstLastPara, instance.TIns, instance.Upright, instance.Vert, instance.VertOverflow, instance.Wrap);
			if (instance.PrstTxWarp != null)
			{
				instance.PrstTxWarp.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/prstTxWarp");
			}
			if (instance.Scene3d != null)
			{
				instance.Scene3d.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/scene3d");
			}
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}
			if (instance.Group1 != null)
			{
				instance.Group1.Save(partManager, saveManager, writer, null);
			}
			if (instance.Group2 != null)
			{
				instance.Group2.Save(partManager, saveManager, writer, null);
			}

			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Algn and Pos.
		/// </summary>
		public static void Save(this CT_TextTabStop instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextTabStop.Write(partManager, elementName, instance.Algn, instance.Pos);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Opens the element with a null prefix. It writes pPr, then every run in list order, then
		/// endParaRPr; a paragraph with two runs and no properties writes just the two runs inside
		/// it.
		/// </summary>
		public static void Save(this CT_TextParagraph_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.PPr != null)
			{
				instance.PPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pPr");
			}

			if (instance.Runs != null)
			{
				foreach (EG_TextRun run in instance.Runs)
				{
					// Runs are saved with a null element name, so the run type's own overload
					// decides what is written for it.
					run.Save(partManager, saveManager, writer, null);
				}
			}
			if (instance.EndParaRPr != null)
			{
				instance.EndParaRPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/endParaRPr");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The 2D transform is written entirely by the DMLUtils helper, so nothing stays open.
		/// </summary>
		public static void Save(this CT_Transform2D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_Transform2D(partManager, elementName, instance);
		}

		/// <summary>
		/// Write sets BwMode. The children are written in the order xfrm, Group1, Group2, ln,
		/// Group3, scene3d, sp3d, extLst, and reordering these blocks changes the element order in
		/// the output.
		/// </summary>
		public static void Save(this CT_ShapeProperties_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_ShapeProperties_DML.Write(partManager, elementName, instance.BwMode);
			if (instance.Xfrm != null)
			{
				instance.Xfrm.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/xfrm");
			}
			if (instance.Group1 != null)
				instance.Group1.Save(partManager, saveManager, writer, null);
			if (instance.Group2 != null)
				instance.Group2.Save(partManager, saveManager, writer, null);

			if (instance.Ln != null)
				instance.Ln.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ln");
			if (instance.Group3 != null)
				instance.Group3.Save(partManager, saveManager, writer, null);

			if (instance.Scene3d != null)
			{
				instance.Scene3d.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/scene3d");
			}

			if (instance.Sp3d != null)
			{
				instance.Sp3d.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/sp3d");
			}
			if (instance.ExtLst != null)
			{
				instance.ExtLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/extLst");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying Z.
		/// </summary>
		public static void Save(this CT_FlatText instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_FlatText.Write(partManager, elementName, instance.Z);
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element; only an empty element is written.
		/// </summary>
		public static void Save(this CT_TextNoAutofit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// An attribute-only leaf carrying FontScale and LnSpcReduction.
		/// </summary>
		public static void Save(this CT_TextNormalAutofit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_TextNormalAutofit.Write(partManager, elementName, instance.FontScale, instance.LnSpcReduction);
			writer.WriteEndElement();
		}

		/// <summary>
		/// Write sets Prst. The avLst wrapper is written inline only when AvLst is non-null,
		/// holding one gd per guide, so an empty list still gives an empty avLst.
		/// </summary>
		public static void Save(this CT_PresetTextShape instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			CT_PresetTextShape.Write(partManager, elementName, instance.Prst);
			if (instance.AvLst != null)
			{
				writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/avLst", "a");
				foreach (CT_GeomGuide shapeAdjustValue in instance.AvLst)
				{
					shapeAdjustValue.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gd");
				}
				// Closes avLst; the next WriteEndElement closes the element opened by Write.
				writer.WriteEndElement();
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// A marker element; only an empty element is written.
		/// </summary>
		public static void Save(this CT_TextShapeAutofit instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each guide becomes a gd element in list order. A null Gd leaves the wrapper empty.
		/// </summary>
		public static void Save(this CT_GeomGuideList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Gd != null)
			{
				foreach (CT_GeomGuide gd in instance.Gd)
				{
					gd.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gd");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each guide is written completely by the DMLUtils helper, which keeps the list wrappers
		/// above balanced.
		/// </summary>
		public static void Save(this CT_GeomGuide instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_GeomGuide(partManager, elementName, instance);
		}

		/// <summary>
		/// The children are written in the order ahLst, avLst, cxnLst, gdLst, pathLst, rect, each
		/// through its own overload and only when set.
		/// </summary>
		public static void Save(this CT_CustomGeometry2D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");

			if (instance.AhLst != null)
			{
				instance.AhLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ahLst");
			}
			if (instance.AvLst != null)
			{
				instance.AvLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/avLst");
			}
			if (instance.CxnLst != null)
			{
				instance.CxnLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cxnLst");
			}
			if (instance.GdLst != null)
			{
				instance.GdLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/gdLst");
			}
			if (instance.PathLst != null)
			{
				instance.PathLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/pathLst");
			}
			if (instance.Rect != null)
			{
				instance.Rect.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rect");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Like the hyperlink overload, the DMLUtils helper opens the element and this method
		/// writes avLst and the closing tag.
		/// </summary>
		public static void Save(this CT_PresetGeometry2D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_PresetGeometry2D(partManager, elementName, instance);
			if (instance.AvLst != null)
			{
				instance.AvLst.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/avLst");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Handles is read without a null check, so it must be non-null here. Each handle is tested
		/// against both concrete types: handles given as polar, XY, polar are written as ahPolar,
		/// ahXY, ahPolar, and an item of neither type writes nothing.
		/// </summary>
		public static void Save(this CT_AdjustHandleList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			foreach (IAdjustHandle ah in instance.Handles)
			{
				var polarHandle = ah as CT_PolarAdjustHandle;
				var xyHandle = ah as CT_XYAdjustHandle;
				if (polarHandle != null)
				{
					polarHandle.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ahPolar");
				}
				if (xyHandle != null)
				{
					xyHandle.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/ahXY");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each site becomes a cxn element in list order. A null Cxn leaves an empty wrapper.
		/// </summary>
		public static void Save(this CT_ConnectionSiteList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Cxn != null)
			{
				foreach (CT_ConnectionSite cxn in instance.Cxn)
				{
					cxn.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/cxn");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Each path becomes a path element in list order. A null Path list leaves an empty
		/// wrapper.
		/// </summary>
		public static void Save(this CT_Path2DList instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, "a");
			if (instance.Path != null)
			{
				foreach (CT_Path2D path in instance.Path)
				{
					path.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/path");
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The DMLUtils helper opens the path element. Commands are written in list order, each
		/// under its own ElementName, and a command that does not implement ISaveToXLSX is skipped
		/// without output.
		/// </summary>
		public static void Save(this CT_Path2D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_Path2D(partManager, elementName, instance);
			if (instance.Commands != null)
			{
				foreach (IPath2DCommand command in instance.Commands)
				{
					ISaveToXLSX saveCommand = command as ISaveToXLSX;
					if (saveCommand != null)
						saveCommand.Save(partManager, writer, saveCommand.ElementName, saveManager);
				}
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The geometry rectangle is written entirely by the DMLUtils helper.
		/// </summary>
		public static void Save(this CT_GeomRect instance , XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_GeomRect(partManager, instance, elementName);
		}

		/// <summary>
		/// The DMLUtils helper opens the handle element. Pos is written through a two-argument Save
		/// that takes only the part manager and the name, then this method closes the handle.
		/// </summary>
		public static void Save(this CT_PolarAdjustHandle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_PolarAdjustHandle(partManager, instance, elementName);
			if (instance.Pos != null)
			{
				instance.Pos.Save(partManager, "http://purl.oclc.org/ooxml/drawingml/main/pos");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The same shape as the polar handle: the helper opens the element, the optional pos child
		/// is written, and the end tag follows.
		/// </summary>
		public static void Save(this CT_XYAdjustHandle instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_XYAdjustHandle(partManager, instance, elementName);
			if (instance.Pos != null)
			{
				instance.Pos.Save(partManager, "http://purl.oclc.org/ooxml/drawingml/main/pos");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The helper opens the connection site, the optional pos child is written, and the end tag
		/// closes the site.
		/// </summary>
		public static void Save(this CT_ConnectionSite instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_ConnectionSite(partManager, instance, elementName);
			if (instance.Pos != null)
			{
				instance.Pos.Save(partManager, "http://purl.oclc.org/ooxml/drawingml/main/pos");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// The point is written entirely by the DMLUtils helper.
		/// </summary>
		public static void Save(this CT_Point2D instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			DMLUtils.Write_CT_Point2D(partManager, instance, elementName);
		}

		/// <summary>
		/// Opens the run with a null prefix and writes rPr, then t. The text element is written
		/// whenever T is non-null, even when T is empty.
		/// </summary>
		public static void Save(this CT_RegularTextRun_DML instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName)
		{
			writer.WriteStartElement(elementName, null);
			if (instance.RPr != null)
			{
				instance.RPr.Save(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/rPr");
			}
			if (instance.T != null)
			{
				instance.T.WriteValue(partManager, saveManager, writer, "http://purl.oclc.org/ooxml/drawingml/main/t", "a");
			}
			writer.WriteEndElement();
		}

		/// <summary>
		/// Writes a text-only element for a string under the given name and prefix. For "Sales" the
		/// element contains that text; for "" or null it is written empty, because only the value
		/// is skipped and the start and end tags are always written.
		/// </summary>
		public static void WriteValue(this string instance, XmlPartManagerBase partManager, WorkbookSaveManagerExcel2007 saveManager, XmlWriteManager writer, string elementName, string prefix)
		{
			writer.WriteStartElement(elementName, prefix);
			if (!String.IsNullOrEmpty(instance))
			{
				writer.WriteValue(instance);
			}
			writer.WriteEndElement();
		}
	}
}
