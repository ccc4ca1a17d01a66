/*
 * Converts small DrawingML elements, written under the "a" prefix, to and from their CT_ model
 * objects, with one static method per element type and direction. The readers work on whatever
 * element the part manager's XmlReadManager is positioned on: they walk its attributes, match each
 * by its strict qualified name, parse the recognised ones into locals and build a new object at
 * the end, quietly skipping attributes they don't know. The writers open an element with the
 * caller's element name, add attributes from the object's properties and, in most cases, close it
 * again; those that return with the element still open let later writes through the same
 * XmlWriteManager become its content. Percentage-valued readers and some writers fetch the
 * document's conformance class and pass it to the value types' Parse or ToString. No state is kept
 * between calls, since everything flows through the XmlPartManagerBase argument.
 */
using System;using System.Collections.Generic;using System.Linq;using System.Text;using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML;using System.IO;using System.Xml;using Infragistics.Reveal.Documents.OfficeOpenXml.Core;using System.Globalization;using Infragistics.Documents.Excel.SaveExcel2007File;using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML{    internal class DMLUtils    {        public const string NamespacePrefix = "a";
        #region Read Methods
                /// <summary>
        /// Gets the CT_PositivePercentage instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_PositivePercentage.</returns>
        public static CT_PositivePercentage Read_CT_PositivePercentage(XmlPartManagerBase pm)
        {
            // Stays at the type's default when the element has no val attribute, so in the
            // returned object a missing value can't be told apart from an explicit default.
            ST_PositivePercentage val = default(ST_PositivePercentage);
            // The conformance class is fetched once, before the loop, and handed to Parse, which
            // receives the attribute text exactly as it appears in the file.
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(pm);

            // Nothing in this method moves the reader, so the caller stays responsible for
            // stepping past the element and any content it has.
            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                // Names are compared in the strict qualified form returned for this document; as
                // the case labels show, attributes without a namespace match by their bare local
                // name.
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                // With no default case, unmatched names fall through the switch, so unknown or
                // extension attributes are ignored rather than rejected. If two attributes resolve
                // to the same name, the later one overwrites the earlier.
                switch (attrName)
                {
                    case "val":
                        // Exceptions from ST_PositivePercentage.Parse on malformed text are not
                        // caught here and reach the caller.
                        val = ST_PositivePercentage.Parse(av.Value, conformance);
                        break;
                }
            }

            // A new object is returned on every call, even when no attribute matched.
            CT_PositivePercentage returnValue = new CT_PositivePercentage
            {
                Value = val,
            };
            return returnValue;
        }

        /// <summary>
        /// Writes the CT_PositivePercentage.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_PositivePercentage(
            XmlPartManagerBase partManager,
            CT_PositivePercentage instance,
            string elementName)
        {
            // A null instance writes nothing at all, not even an empty element, so an optional
            // child can be passed straight in without a check at the call site.
            if (instance == null)
            {
                return;
            }

            // The element name comes from the caller, so this one writer serves every element
            // whose schema type is CT_PositivePercentage; only the prefix is fixed, by
            // NamespacePrefix.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "val";
            string attrValue = instance.Value.ToString();
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            // Closing the element here makes the output self-contained, and the caller can write
            // the next sibling right away.
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Writes a style matrix reference element carrying its idx attribute and returns without
        /// output for a null instance. No end tag is written, so the element is still open on
        /// return and anything written next through the same XmlWriteManager lands inside it.
        /// </summary>
        public static void Write_CT_StyleMatrixReference(
            XmlPartManagerBase partManager,
            CT_StyleMatrixReference instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "idx";
            // Idx is formatted with the invariant culture, so digits and sign don't depend on the
            // thread's culture; for example an Idx of 3 becomes idx="3".
            string attrValue = instance.Idx.ToString(CultureInfo.InvariantCulture);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
        }


        /// <summary>
        /// Gets the CT_PositiveFixedPercentage instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_PositiveFixedPercentage.</returns>
        public static CT_PositiveFixedPercentage Read_CT_PositiveFixedPercentage(XmlPartManagerBase pm)
        {
            // Default when val is absent; the attribute loop is the same as in the other
            // single-value readers, only with the fixed-range percentage type.
            ST_PositiveFixedPercentage val = default(ST_PositiveFixedPercentage);
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(pm);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "val":
                        // The conformance class is handed to Parse along with the text; any range
                        // checking of the value happens inside ST_PositiveFixedPercentage.
                        val = ST_PositiveFixedPercentage.Parse(av.Value, conformance);
                        break;
                }
            }

            CT_PositiveFixedPercentage returnValue = new CT_PositiveFixedPercentage
            {
                Value = val,
            };
            return returnValue;
        }

        /// <summary>
        /// Writes the CT_PositiveFixedPercentage.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_PositiveFixedPercentage(
            XmlPartManagerBase partManager,
            CT_PositiveFixedPercentage instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "val";
            // Here the conformance class is read straight from the DocumentManager, not through
            // SerializationUtils.GetConformance, and passed to the value's ToString.
            string attrValue = instance.Value.ToString(partManager.DocumentManager.Conformance);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Gets the CT_FixedPercentage instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_FixedPercentage.</returns>
        public static CT_FixedPercentage Read_CT_FixedPercentage(XmlPartManagerBase pm)
        {
            // Same single-attribute pattern as Read_CT_PositivePercentage, with
            // ST_FixedPercentage.Parse receiving the conformance class.
            ST_FixedPercentage val = default(ST_FixedPercentage);
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(pm);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "val":
                        val = ST_FixedPercentage.Parse(av.Value, conformance);
                        break;
                }
            }

            CT_FixedPercentage returnValue = new CT_FixedPercentage
            {
                Value = val,
            };
            return returnValue;
        }

        /// <summary>
        /// Writes the CT_FixedPercentage.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_FixedPercentage(
            XmlPartManagerBase partManager,
            CT_FixedPercentage instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "val";
            string attrValue = instance.Value.ToString();
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Gets the CT_Percentage instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_Percentage.</returns>
        public static CT_Percentage Read_CT_Percentage(XmlPartManagerBase pm)
        {
            ST_Percentage val = default(ST_Percentage);
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(pm);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "val":
                        val = ST_Percentage.Parse(av.Value, conformance);
                        break;
                }
            }

            CT_Percentage returnValue = new CT_Percentage
            {
                Value = val,
            };
            return returnValue;
        }

        /// <summary>
        /// Writes the CT_Percentage.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_Percentage(
            XmlPartManagerBase partManager,
            CT_Percentage instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }
            // Conformance is looked up only after the null check, so a null instance needs no
            // lookup; the class is then passed to ToString, so the written text goes through the
            // same conformance-aware type that Read_CT_Percentage parses with.
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(partManager);

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "val";
            string attrValue = instance.Value.ToString(conformance);
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Gets the CT_PositiveFixedAngle instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_PositiveFixedAngle.</returns>
        public static CT_PositiveFixedAngle Read_CT_PositiveFixedAngle(XmlPartManagerBase pm)
        {
            // Angle readers use no conformance class: ST_PositiveFixedAngle.Parse gets the
            // attribute text alone.
            ST_PositiveFixedAngle val = default(ST_PositiveFixedAngle);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "val":
                        val = ST_PositiveFixedAngle.Parse(av.Value);
                        break;
                }
            }

            CT_PositiveFixedAngle returnValue = new CT_PositiveFixedAngle
            {
                Value = val,
            };
            return returnValue;
        }

        /// <summary>
        /// Writes the CT_PositiveFixedAngle.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_PositiveFixedAngle(
            XmlPartManagerBase partManager,
            CT_PositiveFixedAngle instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "val";
            string attrValue = instance.Value.ToString();
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Gets the CT_Angle instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_Angle.</returns>
        public static CT_Angle Read_CT_Angle(XmlPartManagerBase pm)
        {
            // Default when val is missing. Like the fixed-angle variant, ST_Angle.Parse takes no
            // conformance argument.
            ST_Angle val = default(ST_Angle);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "val":
                        val = ST_Angle.Parse(av.Value);
                        break;
                }
            }

            CT_Angle returnValue = new CT_Angle
            {
                Value = val,
            };
            return returnValue;
        }

        /// <summary>
        /// Writes the CT_Angle.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_Angle(
            XmlPartManagerBase partManager,
            CT_Angle instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = "val";
            // A value read by Read_CT_Angle and written back unchanged passes through ST_Angle's
            // Parse and then this parameterless ToString.
            string attrValue = instance.Value.ToString();
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Gets the CT_TextFont instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <returns>CT_TextFont.</returns>
        public static CT_TextFont Read_CT_TextFont(XmlPartManagerBase pm, string elementName)
        {
            // These locals are passed as out arguments, so ReadCT_TextFontElement must assign each
            // one and the null starting values are overwritten by that call.
            string val2 = null;
            ST_Panose val3 = null;
            sbyte? val4 = null;
            sbyte? val5 = null;
            // Attribute parsing is handed to DrawingMLMain, which also receives the element name;
            // the out values come back in typeface, panose, pitch family, charset order, as the
            // initializer below maps them.
            DrawingMLMain.ReadCT_TextFontElement(
                pm,
                elementName,
                out val2,
                out val3,
                out val4,
                out val5);

            // Out values that came back null stay null on the object, which lets Write_CT_TextFont
            // leave those attributes out when the font is written again.
            CT_TextFont returnValue = new CT_TextFont
            {
                Charset = val5,
                Panose = val3,
                PitchFamily = val4,
                Typeface = val2,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_Hyperlink instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <returns>CT_Hyperlink.</returns>
        public static CT_Hyperlink Read_CT_Hyperlink(XmlPartManagerBase pm, string elementName)
        {
            // Every field starts null, so the object records which attributes were present;
            // Write_CT_Hyperlink later writes only the non-null ones.
            string val = null;
            bool? val2 = null;
            bool? val3 = null;
            bool? val4 = null;
            string val5 = null;
            string val6 = null;
            string val7 = null;
            string val8 = null;

            // Only attributes of the current element are examined; any child elements of the
            // hyperlink are left for the caller to read.
            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    // String attributes are stored as-is, without trimming or validation.
                    case "action":
                        val = av.Value;
                        break;

                    case "endSnd":
                        // On/off attributes go through ST_OnOff.ParseBool, which turns the
                        // attribute text into a bool; how text outside its accepted set is handled
                        // is decided inside ST_OnOff.
                        val2 = ST_OnOff.ParseBool(av.Value);
                        break;

                    case "highlightClick":
                        val3 = ST_OnOff.ParseBool(av.Value);
                        break;

                    case "history":
                        val4 = ST_OnOff.ParseBool(av.Value);
                        break;

                    case "id":
                        val5 = av.Value;
                        break;

                    case "invalidUrl":
                        val6 = av.Value;
                        break;

                    case "tgtFrame":
                        val7 = av.Value;
                        break;

                    case "tooltip":
                        val8 = av.Value;
                        break;
                }
            }

            // The eight matched attributes map one-to-one onto properties; any attribute not
            // listed in the switch is dropped here and can't be written back later.
            CT_Hyperlink returnValue = new CT_Hyperlink
            {
                Action = val,
                EndSnd = val2,
                HighlightClick = val3,
                History = val4,
                Id = val5,
                InvalidUrl = val6,
                TgtFrame = val7,
                Tooltip = val8,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_RelativeRect instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_RelativeRect.</returns>
        public static CT_RelativeRect Read_CT_RelativeRect(XmlPartManagerBase pm)
        {
            // Unlike the tile reader, the edges are non-nullable, so an absent edge reads as
            // default(ST_Percentage) and Write_CT_RelativeRect still writes it out explicitly.
            ST_Percentage b = default(ST_Percentage);
            ST_Percentage l = default(ST_Percentage);
            ST_Percentage r = default(ST_Percentage);
            ST_Percentage t = default(ST_Percentage);
            // One conformance lookup serves all four edge parses.
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(pm);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "b":
                        b = ST_Percentage.Parse(av.Value, conformance);
                        break;

                    case "l":
                        l = ST_Percentage.Parse(av.Value, conformance);
                        break;

                    case "r":
                        r = ST_Percentage.Parse(av.Value, conformance);
                        break;

                    case "t":
                        t = ST_Percentage.Parse(av.Value, conformance);
                        break;
                }
            }

            CT_RelativeRect returnValue = new CT_RelativeRect
            {
                B = b,
                L = l,
                R = r,
                T = t,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_TileInfoProperties instance from the MD_R file.
        /// </summary>
        /// <param name="pm">The part manager.</param>
        /// <returns>CT_TileInfoProperties.</returns>
        public static CT_TileInfoProperties Read_CT_TileInfoProperties(XmlPartManagerBase pm)
        {
            // Every field is nullable so that absent attributes stay absent:
            // Write_CT_TileInfoProperties tests each one for null and writes only those that were
            // read or set.
            ST_RectAlignment? algn = null;
            ST_TileFlipMode? flip = null;
            ST_Percentage? sx = null;
            ST_Percentage? sy = null;
            ST_Coordinate? val6 = null;
            ST_Coordinate? val7 = null;
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(pm);

            foreach (AttributeValue av in pm.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(pm.DocumentManager);
                switch (attrName)
                {
                    case "algn":
                        // Enum-valued attributes are converted by
                        // XmlNamespaceDefinitionBase.ParseAttributeEnumValue, given the text and a
                        // default of the target enum type; its handling of unrecognised tokens
                        // lives in that helper.
                        algn = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_RectAlignment));
                        break;

                    case "flip":
                        flip = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_TileFlipMode));
                        break;

                    case "sx":
                        sx = ST_Percentage.Parse(av.Value, conformance);
                        break;

                    case "sy":
                        sy = ST_Percentage.Parse(av.Value, conformance);
                        break;

                    case "tx":
                        // The offsets use ST_Coordinate.Parse without any conformance class, while
                        // the scale factors sx and sy go through the conformance-aware percentage
                        // parse.
                        val6 = ST_Coordinate.Parse(av.Value);
                        break;

                    case "ty":
                        val7 = ST_Coordinate.Parse(av.Value);
                        break;
                }
            }

            CT_TileInfoProperties returnValue = new CT_TileInfoProperties
            {
                Algn = algn,
                Flip = flip,
                Sx = sx,
                Sy = sy,
                Tx = val6,
                Ty = val7,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_EmbeddedWAVAudioFile instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_EmbeddedWAVAudioFile.</returns>
        public static CT_EmbeddedWAVAudioFile Read_CT_EmbeddedWAVAudioFile(XmlPartManagerBase partManager)
        {
            // All three start null, so attributes missing from the file stay absent when
            // Write_CT_EmbeddedWAVAudioFile writes the object back.
            bool? builtIn = null;
            string embed = null;
            string name = null;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "builtIn":
                        builtIn = ST_OnOff.ParseBool(av.Value);
                        break;

                    // The embed attribute is in the relationships namespace, so its case label is
                    // the namespace-qualified string, the form GetStrictQualifiedName gives for
                    // namespaced attributes, rather than a bare local name.
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/embed":
                        // Embed keeps the raw attribute text, which under the package
                        // relationships convention is a relationship id, not the audio data
                        // itself.
                        embed = av.Value;
                        break;

                    case "name":
                        name = av.Value;
                        break;
                }
            }

            CT_EmbeddedWAVAudioFile returnValue = new CT_EmbeddedWAVAudioFile
            {
                BuiltIn = builtIn,
                Embed = embed,
                Name = name,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_LineEndProperties instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_LineEndProperties.</returns>
        public static CT_LineEndProperties Read_CT_LineEndProperties(
            XmlPartManagerBase partManager)
        {
            // Nullable, so Write_CT_LineEndProperties later writes only the line-end attributes
            // that were present in the file.
            ST_LineEndLength? len = null;
            ST_LineEndType? type = null;
            ST_LineEndWidth? w = null;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "len":
                        len = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_LineEndLength));
                        break;

                    case "type":
                        type = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_LineEndType));
                        break;

                    case "w":
                        w = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_LineEndWidth));
                        break;
                }
            }

            CT_LineEndProperties returnValue = new CT_LineEndProperties
            {
                Len = len,
                Type = type,
                W = w,
            };
            return returnValue;
        }

        /// <summary>
        /// Gets the CT_LineJoinMiterProperties instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_LineJoinMiterProperties.</returns>
        public static CT_LineJoinMiterProperties Read_CT_LineJoinMiterProperties(
            XmlPartManagerBase partManager)
        {
            // lim is nullable: an absent limit stays null instead of becoming a zero percentage.
            ST_PositivePercentage? lim = null;
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(partManager);

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "lim":
                        lim = ST_PositivePercentage.Parse(av.Value, conformance);
                        break;
                }
            }

            CT_LineJoinMiterProperties returnValue = new CT_LineJoinMiterProperties
            {
                Lim = lim,
            };
            return returnValue;
        }




        /// <summary>
        /// Gets the CT_PresetLineDashProperties instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_PresetLineDashProperties.</returns>
        public static CT_PresetLineDashProperties Read_CT_PresetLineDashProperties(
            XmlPartManagerBase partManager)
        {
            // Null when val is missing; the writer then produces an element with no attributes.
            ST_PresetLineDashVal? val = null;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "val":
                        val = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_PresetLineDashVal));
                        break;
                }
            }

            CT_PresetLineDashProperties returnValue = new CT_PresetLineDashProperties
            {
                Val = val,
            };
            return returnValue;
        }




        /// <summary>
        /// Gets the CT_DashStop instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_DashStop.</returns>
        public static CT_DashStop Read_CT_DashStop(
            XmlPartManagerBase partManager)
        {
            // d and sp are non-nullable, so a missing one becomes default(ST_PositivePercentage),
            // and Write_CT_DashStop writes both whenever a dash stop is written.
            ST_PositivePercentage d = default(ST_PositivePercentage);
            ST_PositivePercentage sp = default(ST_PositivePercentage);
            ST_ConformanceClass conformance = SerializationUtils.GetConformance(partManager);
            
            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "d":
                        d = ST_PositivePercentage.Parse(av.Value, conformance);
                        break;

                    case "sp":
                        sp = ST_PositivePercentage.Parse(av.Value, conformance);
                        break;
                }
            }

            CT_DashStop returnValue = new CT_DashStop
            {
                D = d,
                Sp = sp,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_PresetGeometry2D instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_PresetGeometry2D.</returns>
        public static CT_PresetGeometry2D Read_CT_PresetGeometry2D(XmlPartManagerBase partManager)
        {
            // prst falls back to the zero value of ST_ShapeType when absent. Only attributes of
            // the current element are examined; child elements of the geometry aren't read here.
            ST_ShapeType prst = default(ST_ShapeType);

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "prst":
                        prst = XmlNamespaceDefinitionBase.ParseAttributeEnumValue(av.Value, default(ST_ShapeType));
                        break;
                }
            }

            CT_PresetGeometry2D returnValue = new CT_PresetGeometry2D
            {
                Prst = prst,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_Transform2D instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_Transform2D.</returns>
        public static CT_Transform2D Read_CT_Transform2D(XmlPartManagerBase partManager)
        {
            // Flips and rotation stay null when absent, so Write_CT_Transform2D writes back
            // exactly the attributes that were present.
            bool? flipH = null;
            bool? flipV = null;
            ST_Angle? rot = null;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "flipH":
                        flipH = ST_OnOff.ParseBool(av.Value);
                        break;

                    case "flipV":
                        flipV = ST_OnOff.ParseBool(av.Value);
                        break;

                    case "rot":
                        // Rotation is parsed with ST_Angle.Parse, the same parser Read_CT_Angle
                        // uses for its val attribute.
                        rot = ST_Angle.Parse(av.Value);
                        break;
                }
            }

            CT_Transform2D returnValue = new CT_Transform2D
            {
                HorizontalFlip = flipH,
                VerticalFlip = flipV,
                Rotation = rot,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_GeomRect instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_GeomRect.</returns>
        public static CT_GeomRect Read_CT_GeomRect(XmlPartManagerBase partManager)
        {
            // Edges that are missing fall back to default(ST_AdjCoordinate); Write_CT_GeomRect
            // writes all four regardless, so a default edge shows up explicitly in the output.
            ST_AdjCoordinate b = default(ST_AdjCoordinate);
            ST_AdjCoordinate l = default(ST_AdjCoordinate);
            ST_AdjCoordinate r = default(ST_AdjCoordinate);
            ST_AdjCoordinate t = default(ST_AdjCoordinate);

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "b":
                        b = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "l":
                        l = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "r":
                        r = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "t":
                        t = ST_AdjCoordinate.Parse(av.Value);
                        break;
                }
            }

            CT_GeomRect returnValue = new CT_GeomRect
            {
                B = b,
                L = l,
                R = r,
                T = t,
            };
            return returnValue;
        }







        /// <summary>
        /// Gets the CT_ConnectionSite instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_ConnectionSite.</returns>
        public static CT_ConnectionSite Read_CT_ConnectionSite(XmlPartManagerBase partManager)
        {
            // Only the ang attribute is read, falling back to default(ST_AdjAngle) when missing;
            // any child content of the element is left to the caller.
            ST_AdjAngle ang = default(ST_AdjAngle);

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "ang":
                        ang = ST_AdjAngle.Parse(av.Value);
                        break;
                }
            }

            CT_ConnectionSite returnValue = new CT_ConnectionSite
            {
                Ang = ang,
            };
            return returnValue;
        }

        /// <summary>
        /// Gets the CT_AdjPoint2D instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_AdjPoint2D.</returns>
        public static CT_AdjPoint2D Read_CT_AdjPoint2D(XmlPartManagerBase partManager)
        {
            // x and y go through the adjustable-coordinate parser, unlike Read_CT_Point2D, which
            // parses plain integers.
            ST_AdjCoordinate x = default(ST_AdjCoordinate);
            ST_AdjCoordinate y = default(ST_AdjCoordinate);

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "x":
                        x = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "y":
                        y = ST_AdjCoordinate.Parse(av.Value);
                        break;
                }
            }

            CT_AdjPoint2D returnValue = new CT_AdjPoint2D
            {
                X = x,
                Y = y,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_Point2D instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_Point2D.</returns>
        public static CT_Point2D Read_CT_Point2D(XmlPartManagerBase partManager)
        {
            // Plain 64-bit integers starting at 0, so a missing x or y reads as zero on that axis.
            long x = 0;
            long y = 0;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "x":
                        // long.Parse with the invariant culture accepts an optional sign and
                        // digits; malformed text throws FormatException and values beyond the long
                        // range throw OverflowException, neither caught here. For example
                        // x="-457200" gives -457200.
                        x = long.Parse(av.Value, CultureInfo.InvariantCulture);
                        break;

                    case "y":
                        y = long.Parse(av.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }

            // The parsed longs become ST_Coordinate through explicit casts; any range check that
            // conversion makes belongs to the type.
            CT_Point2D returnValue = new CT_Point2D
            {
                X = (ST_Coordinate)x,
                Y = (ST_Coordinate)y,
            };
            return returnValue;
        }



        /// <summary>
        /// Gets the CT_PositiveSize2D instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_PositiveSize2D.</returns>
        public static CT_PositiveSize2D Read_CT_PositiveSize2D(XmlPartManagerBase partManager)
        {
            // Same integer path as Read_CT_Point2D but cast to ST_PositiveCoordinate; for example
            // cx="914400" cy="457200" gives the longs 914400 and 457200, which are then cast.
            long cx = 0;
            long cy = 0;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "cx":
                        cx = long.Parse(av.Value, CultureInfo.InvariantCulture);
                        break;

                    case "cy":
                        cy = long.Parse(av.Value, CultureInfo.InvariantCulture);
                        break;
                }
            }

            CT_PositiveSize2D returnValue = new CT_PositiveSize2D
            {
                CX = (ST_PositiveCoordinate)cx,
                CY = (ST_PositiveCoordinate)cy,
            };
            return returnValue;
        }



        #endregion

        #region Save Methods
        
        /// <summary>
        /// Writes a color element whose children are the color choices held in instance.Group, and
        /// writes nothing for a null instance. saveManager isn't used here except to be handed to
        /// each color's own Save.
        /// </summary>
        public static void Save_CT_Color(
            XmlPartManagerBase partManager,
            WorkbookSaveManagerExcel2007 saveManager,
            CT_Color_DML instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // The six choice members are gathered in a fixed order, which is the order their
            // output appears in. instance.Group must not be null, since every member is read from
            // it.
            CT_DMLColorBase[] colorValues = new CT_DMLColorBase[]
            {
                instance.Group.HslClr,
                instance.Group.PrstClr,
                instance.Group.SchemeClr,
                instance.Group.ScrgbClr,
                instance.Group.SrgbClr,
                instance.Group.SysClr
            };

            // One XmlWriteManager reference serves the wrapper element and is handed to every
            // color's Save, so the children and their wrapper go through the same writer.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;

            // The wrapper is opened before any child and closed after the loop, so every color's
            // Save writes inside it.
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            for (int i = 0; i < colorValues.Length; i++)
            {
                CT_DMLColorBase cur = colorValues[i];
                // Null members are skipped and nothing limits how many are written: with SchemeClr
                // and SrgbClr both set, the scheme color is written first and the sRGB one second;
                // with none set the element comes out empty.
                if (cur != null)
                {
                    // Each color object produces its own markup through its Save method.
                    cur.Save(partManager, saveManager, xmlWriteManager);
                }
            }

            xmlWriteManager.WriteEndElement();
        }
                /// <summary>
        /// Writes the CT_RelativeRect.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>

        public static void Write_CT_RelativeRect(
            XmlPartManagerBase partManager,
            CT_RelativeRect instance,
            string elementName)
        {
            // Null writes nothing; otherwise all four edges are written, including any that only
            // hold their default value after reading.
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);
            string attrValue = null;

            // ----------
            // B
            // ----------
            attrValue = instance.B.ToString();
            // Edges are written in b, l, r, t order, the same order as the reader's switch, though
            // XML parsers give attribute order no meaning.
            partManager.XmlWriteManager.WriteAttribute("b", attrValue);

            // ----------
            // L
            // ----------
            attrValue = instance.L.ToString();
            partManager.XmlWriteManager.WriteAttribute("l", attrValue);

            // ----------
            // R
            // ----------
            attrValue = instance.R.ToString();
            partManager.XmlWriteManager.WriteAttribute("r", attrValue);

            // ----------
            // T
            // ----------
            attrValue = instance.T.ToString();
            partManager.XmlWriteManager.WriteAttribute("t", attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes the CT_TileInfoProperties.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>

        public static void Write_CT_TileInfoProperties(
            XmlPartManagerBase partManager,
            CT_TileInfoProperties instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // The write manager is kept in a local, and each attribute below is written only when
            // its nullable property has a value, so an object read from a bare element is written
            // back as a bare element.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;

            // ----------
            // algn
            // ----------
            if (instance.Algn != null)
            {
                attrName = "algn";
                // Nullable's ToString on a value that is present returns the underlying value's
                // ToString, so the wrapped value's own text form is what gets written.
                attrValue = instance.Algn.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // flip
            // ----------
            if (instance.Flip != null)
            {
                attrName = "flip";
                attrValue = instance.Flip.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // sx
            // ----------
            if (instance.Sx != null)
            {
                attrName = "sx";
                attrValue = instance.Sx.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // sy
            // ----------
            if (instance.Sy != null)
            {
                attrName = "sy";
                attrValue = instance.Sy.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // tx
            // ----------
            if (instance.Tx != null)
            {
                attrName = "tx";
                // The offsets are formatted through ST_Coordinate's ToString by way of the
                // nullable wrapper.
                attrValue = instance.Tx.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // ty
            // ----------
            if (instance.Ty != null)
            {
                attrName = "ty";
                attrValue = instance.Ty.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            xmlWriteManager.WriteEndElement();
        }



        /// <summary>
        /// Writes the CT_LineEndProperties.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_LineEndProperties(
            XmlPartManagerBase partManager,
            CT_LineEndProperties instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // Each of len, type and w is written only when non-null, so an instance with none set
            // produces an empty element.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;

            // ----------
            // len
            // ----------
            if (instance.Len != null)
            {
                attrName = "len";
                attrValue = instance.Len.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // type
            // ----------
            if (instance.Type != null)
            {
                attrName = "type";
                attrValue = instance.Type.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // w
            // ----------
            if (instance.W != null)
            {
                attrName = "w";
                attrValue = instance.W.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            xmlWriteManager.WriteEndElement();
        }



        /// <summary>
        /// Writes the CT_LineJoinMiterProperties.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_LineJoinMiterProperties(
            XmlPartManagerBase partManager,
            CT_LineJoinMiterProperties instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // With Lim null the output is an empty element of the given name, so the element is
            // still present even though no limit is given.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;

            // ----------
            // lim
            // ----------
            if (instance.Lim != null)
            {
                attrName = "lim";
                attrValue = instance.Lim.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }
            
            xmlWriteManager.WriteEndElement();
        }





        /// <summary>
        /// Writes the CT_PresetLineDashProperties.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_PresetLineDashProperties(
            XmlPartManagerBase partManager,
            CT_PresetLineDashProperties instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;

            // ----------
            // val
            // ----------
            if (instance.Val != null)
            {
                attrName = "val";
                attrValue = instance.Val.ToString();
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            xmlWriteManager.WriteEndElement();
        }




        /// <summary>
        /// Writes the CT_DashStop.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_DashStop(
            XmlPartManagerBase partManager,
            CT_DashStop instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // Both attributes are written unconditionally, d before sp, because the model holds
            // them as non-nullable values.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;


            // ----------
            // d
            // ----------
            attrName = "d";
            attrValue = instance.D.ToString();
            xmlWriteManager.WriteAttribute(attrName, attrValue);

            // ----------
            // sp
            // ----------
            attrName = "sp";
            attrValue = instance.Sp.ToString();
            xmlWriteManager.WriteAttribute(attrName, attrValue);

            xmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Writes the CT_TextFont.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="instance">The instance to write.</param>
        public static void Write_CT_TextFont(
            XmlPartManagerBase partManager,
            string elementName,
            CT_TextFont instance)
        {
            // instance must not be null; the start tag is written before its first property is
            // read.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;

            // ----------
            // charset
            // ----------
            if (instance.Charset != null)
            {
                attrName = "charset";
                // Charset is formatted with the invariant culture, so an sbyte of -1 is written as
                // "-1" whatever the thread's culture.
                attrValue = instance.Charset.Value.ToString(CultureInfo.InvariantCulture);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // panose
            // ----------
            if (instance.Panose != null)
            {
                attrName = "panose";
                // Panose is a reference type, so the null test is enough; its own ToString
                // supplies the attribute text.
                attrValue = instance.Panose.ToString();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // pitchFamily
            // ----------
            if (instance.PitchFamily != null)
            {
                attrName = "pitchFamily";
                // Goes through Nullable's ToString, which formats the underlying sbyte.
                attrValue = instance.PitchFamily.ToString();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // typeface
            // ----------
            if (instance.Typeface != null)
            {
                attrName = "typeface";
                // Typeface is written as-is; an empty string still produces the attribute, because
                // only null is tested.
                attrValue = instance.Typeface;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // Write end tag.
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes the CT_Hyperlink.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="instance">The instance to write.</param>
        public static void Write_CT_Hyperlink(
            XmlPartManagerBase partManager,
            string elementName,
            CT_Hyperlink instance)
        {
            // instance must not be null. Attributes are written only for non-null properties, in
            // the same order as the reader's switch, and no end tag follows, so the element is
            // still open on return.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;

            // ----------
            // action
            // ----------
            if (instance.Action != null)
            {
                attrName = "action";
                attrValue = instance.Action;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // endSnd
            // ----------
            if (instance.EndSnd != null)
            {
                attrName = "endSnd";
                // ST_OnOff.ToString turns the stored bool back into attribute text, the reverse of
                // the ParseBool used when reading.
                attrValue = ST_OnOff.ToString(instance.EndSnd.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // highlightClick
            // ----------
            if (instance.HighlightClick != null)
            {
                attrName = "highlightClick";
                attrValue = ST_OnOff.ToString(instance.HighlightClick.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // history
            // ----------
            if (instance.History != null)
            {
                attrName = "history";
                attrValue = ST_OnOff.ToString(instance.History.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // id
            // ----------
            if (instance.Id != null)
            {
                attrName = "id";
                attrValue = instance.Id;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // invalidUrl
            // ----------
            if (instance.InvalidUrl != null)
            {
                attrName = "invalidUrl";
                attrValue = instance.InvalidUrl;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // tgtFrame
            // ----------
            if (instance.TgtFrame != null)
            {
                attrName = "tgtFrame";
                attrValue = instance.TgtFrame;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // tooltip
            // ----------
            if (instance.Tooltip != null)
            {
                attrName = "tooltip";
                attrValue = instance.Tooltip;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }

        /// <summary>
        /// Writes the CT_EmbeddedWAVAudioFile.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="instance">The instance to write.</param>
        public static void Write_CT_EmbeddedWAVAudioFile(
            XmlPartManagerBase partManager,
            string elementName,
            CT_EmbeddedWAVAudioFile instance)
        {
            // instance must not be null; each of the three attributes is optional and written only
            // when set.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;

            // ----------
            // builtIn
            // ----------
            if (instance.BuiltIn != null)
            {
                attrName = "builtIn";
                attrValue = ST_OnOff.ToString(instance.BuiltIn.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // embed
            // ----------
            if (instance.Embed != null)
            {
                // Written under the same namespace-qualified name the reader matches, so
                // WriteAttribute receives that full string rather than a prefix and local name.
                attrName = "http://purl.oclc.org/ooxml/officeDocument/relationships/embed";
                attrValue = instance.Embed;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // name
            // ----------
            if (instance.Name != null)
            {
                attrName = "name";
                attrValue = instance.Name;
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Writes the flip and rotation attributes of a 2D transform from its nullable properties,
        /// and instance must not be null. No end tag follows, so the element is still open on
        /// return and later writes through the same XmlWriteManager land inside it.
        /// </summary>
        public static void Write_CT_Transform2D(
            XmlPartManagerBase partManager,
            string elementName,
            CT_Transform2D instance)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;
            // ----------
            // flipH
            // ----------

            if (instance.HorizontalFlip != null)
            {
                attrName = "flipH";
                attrValue = ST_OnOff.ToString(instance.HorizontalFlip.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // flipV
            // ----------

            if (instance.VerticalFlip != null)
            {
                attrName = "flipV";
                attrValue = ST_OnOff.ToString(instance.VerticalFlip.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // rot
            // ----------

            if (instance.Rotation != null)
            {
                attrName = "rot";
                // Rotation goes through the ST_Angle value's parameterless ToString, the
                // counterpart of the ST_Angle.Parse used on read.
                attrValue = instance.Rotation.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }


        /// <summary>
        /// Writes a geometry guide element with its fmla and name attributes and closes it.
        /// instance must not be null, and both attributes are written without any null test.
        /// </summary>
        public static void Write_CT_GeomGuide(
            XmlPartManagerBase partManager,
            string elementName,
            CT_GeomGuide instance)
        {
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;

            attrName = "fmla";
            attrValue = instance.Fmla;
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            attrName = "name";
            attrValue = instance.Name;
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }


        /// <summary>
        /// Writes the CT_PresetGeometry2D.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="instance">The instance to write.</param>
        public static void Write_CT_PresetGeometry2D(
            XmlPartManagerBase partManager,
            string elementName,
            CT_PresetGeometry2D instance)
        {
            // instance must not be null. prst is written unconditionally because the model holds
            // it as a non-nullable value, which defaults when the file had none; no end tag
            // follows, so the element stays open on return.
            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;

            // ----------
            // prst
            // ----------
            attrName = "prst";
            attrValue = instance.Prst.ToString();
            partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
        }

        /// <summary>
        /// Writes the CT_Path2D.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="elementName">Name of the element.</param>
        /// <param name="instance">The instance to write.</param>
        public static void Write_CT_Path2D(
            XmlPartManagerBase partManager,
            string elementName,
            CT_Path2D instance)
        {
            // instance must not be null. Each of extrusionOk, fill, h, stroke and w is written
            // only when its nullable property has a value, and the element is not closed here.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrValue = null;
            string attrName = null;

            // ----------
            // extrusionOk
            // ----------
            if (instance.ExtrusionOk != null)
            {
                attrName = "extrusionOk";
                // extrusionOk and stroke are booleans written through ST_OnOff.ToString; fill, h
                // and w use their values' own ToString.
                attrValue = ST_OnOff.ToString(instance.ExtrusionOk.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // fill
            // ----------
            if (instance.Fill != null)
            {
                attrName = "fill";
                attrValue = instance.Fill.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // h
            // ----------
            if (instance.H != null)
            {
                attrName = "h";
                attrValue = instance.H.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // stroke
            // ----------
            if (instance.Stroke != null)
            {
                attrName = "stroke";
                attrValue = ST_OnOff.ToString(instance.Stroke.Value);
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // w
            // ----------
            if (instance.W != null)
            {
                attrName = "w";
                attrValue = instance.W.Value.ToString();
                partManager.XmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }







        /// <summary>
        /// Writes the CT_GeomRect.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_GeomRect(
            XmlPartManagerBase partManager,
            CT_GeomRect instance,
            string elementName)
        {
            // Null writes nothing; a non-null instance gets all four edges written and the element
            // closed, following the same shape as Write_CT_RelativeRect but with ST_AdjCoordinate
            // values.
            if (instance == null)
            {
                return;
            }

            partManager.XmlWriteManager.WriteStartElement(elementName, NamespacePrefix);
            string attrValue = null;

            // ----------
            // B
            // ----------
            attrValue = instance.B.ToString();
            partManager.XmlWriteManager.WriteAttribute("b", attrValue);

            // ----------
            // L
            // ----------
            attrValue = instance.L.ToString();
            partManager.XmlWriteManager.WriteAttribute("l", attrValue);

            // ----------
            // R
            // ----------
            attrValue = instance.R.ToString();
            partManager.XmlWriteManager.WriteAttribute("r", attrValue);

            // ----------
            // T
            // ----------
            attrValue = instance.T.ToString();
            partManager.XmlWriteManager.WriteAttribute("t", attrValue);
            partManager.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Writes the CT_PolarAdjustHandle.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_PolarAdjustHandle(
            XmlPartManagerBase partManager,
            CT_PolarAdjustHandle instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // Every attribute is optional and tested for null; the element is not closed here, so
            // anything written next through this XmlWriteManager becomes its content.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;

            // ----------
            // @gdRefAng
            // ----------
            if (instance.GdRefAng != null)
            {
                attrName = "gdRefAng";
                // The first Value unwraps the Nullable and the second reads the string Value held
                // by ST_GeomGuideName, whose constructor the reader fed with the raw attribute
                // text.
                attrValue = instance.GdRefAng.Value.Value;
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @gdRefR
            // ----------
            if (instance.GdRefR != null)
            {
                attrName = "gdRefR";
                attrValue = instance.GdRefR.Value.Value;
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @maxAng
            // ----------
            if (instance.MaxAng != null)
            {
                attrName = "maxAng";
                // Angle limits use the static ST_AdjAngle.ToString and radius limits the static
                // ST_AdjCoordinate.ToString, the counterparts of the Parse calls in
                // Read_CT_PolarAdjustHandle.
                attrValue = ST_AdjAngle.ToString(instance.MaxAng.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @maxR
            // ----------
            if (instance.MaxR != null)
            {
                attrName = "maxR";
                attrValue = ST_AdjCoordinate.ToString(instance.MaxR.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @minAng
            // ----------
            if (instance.MinAng != null)
            {
                attrName = "minAng";
                attrValue = ST_AdjAngle.ToString(instance.MinAng.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @minR
            // ----------
            if (instance.MinR != null)
            {
                attrName = "minR";
                attrValue = ST_AdjCoordinate.ToString(instance.MinR.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }


        /// <summary>
        /// Writes the CT_XYAdjustHandle.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_XYAdjustHandle(
            XmlPartManagerBase partManager,
            CT_XYAdjustHandle instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // Same layout as the polar handle writer, with x and y guide references and limits
            // instead of angle and radius; the element is likewise left open on return.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            string attrName = null;
            string attrValue = null;

            // ----------
            // @gdRefX
            // ----------
            if (instance.GdRefX != null)
            {
                attrName = "gdRefX";
                attrValue = instance.GdRefX.Value.Value;
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @gdRefY
            // ----------
            if (instance.GdRefY != null)
            {
                attrName = "gdRefY";
                attrValue = instance.GdRefY.Value.Value;
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @maxX
            // ----------
            if (instance.MaxX != null)
            {
                attrName = "maxX";
                attrValue = ST_AdjCoordinate.ToString(instance.MaxX.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @maxY
            // ----------
            if (instance.MaxY != null)
            {
                attrName = "maxY";
                attrValue = ST_AdjCoordinate.ToString(instance.MaxY.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @minX
            // ----------
            if (instance.MinX != null)
            {
                attrName = "minX";
                attrValue = ST_AdjCoordinate.ToString(instance.MinX.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }

            // ----------
            // @minY
            // ----------
            if (instance.MinY != null)
            {
                attrName = "minY";
                attrValue = ST_AdjCoordinate.ToString(instance.MinY.Value);
                xmlWriteManager.WriteAttribute(attrName, attrValue);
            }
        }


        /// <summary>
        /// Writes the CT_ConnectionSite.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>

        public static void Write_CT_ConnectionSite(
            XmlPartManagerBase partManager,
            CT_ConnectionSite instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // ang is written unconditionally through ST_AdjAngle.ToString; no end tag is written,
            // so the element is still open when the method returns.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            // ATTRIBUTE ang
            string attrName = "ang";
            string attrValue = ST_AdjAngle.ToString(instance.Ang);
            xmlWriteManager.WriteAttribute(attrName, attrValue);
        }

        /// <summary>
        /// Writes the CT_Point2D.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <param name="instance">The instance to write.</param>
        /// <param name="elementName">Name of the element.</param>
        public static void Write_CT_Point2D(
            XmlPartManagerBase partManager,
            CT_Point2D instance,
            string elementName)
        {
            if (instance == null)
            {
                return;
            }

            // Both coordinates are written unconditionally and the element is closed; x and y use
            // ST_Coordinate's ToString, the counterpart of the integer parse and cast in
            // Read_CT_Point2D.
            XmlWriteManager xmlWriteManager = partManager.XmlWriteManager;
            xmlWriteManager.WriteStartElement(elementName, NamespacePrefix);

            // ATTRIBUTE x
            string attrName = "x";
            string attrValue = instance.X.ToString();
            xmlWriteManager.WriteAttribute(attrName, attrValue);

            // ATTRIBUTE y
            attrName = "y";
            attrValue = instance.Y.ToString();
            xmlWriteManager.WriteAttribute(attrName, attrValue);
            xmlWriteManager.WriteEndElement();
        }

        #endregion

        #region Read Methods

        /// <summary>
        /// Gets the CT_XYAdjustHandle instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_XYAdjustHandle.</returns>
        public static CT_XYAdjustHandle Read_CT_XYAdjustHandle(XmlPartManagerBase partManager)
        {
            // All six are nullable so the writer can tell which attributes were present; guide
            // references are kept as names and aren't looked up in any guide list here.
            ST_GeomGuideName? gdRefX = null;
            ST_GeomGuideName? gdRefY = null;
            ST_AdjCoordinate? maxX = null;
            ST_AdjCoordinate? maxY = null;
            ST_AdjCoordinate? minX = null;
            ST_AdjCoordinate? minY = null;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "gdRefX":
                        // The raw text is wrapped in ST_GeomGuideName without parsing or
                        // validation.
                        gdRefX = new ST_GeomGuideName(av.Value);
                        break;

                    case "gdRefY":
                        gdRefY = new ST_GeomGuideName(av.Value);
                        break;

                    case "maxX":
                        maxX = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "maxY":
                        maxY = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "minX":
                        minX = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "minY":
                        minY = ST_AdjCoordinate.Parse(av.Value);
                        break;
                }
            }

            CT_XYAdjustHandle returnValue = new CT_XYAdjustHandle
            {
                GdRefX = gdRefX,
                GdRefY = gdRefY,
                MaxX = maxX,
                MaxY = maxY,
                MinX = minX,
                MinY = minY,
            };
            return returnValue;
        }


        /// <summary>
        /// Gets the CT_PolarAdjustHandle instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_PolarAdjustHandle.</returns>
        public static CT_PolarAdjustHandle Read_CT_PolarAdjustHandle(XmlPartManagerBase partManager)
        {
            // Follows Read_CT_XYAdjustHandle, but the angle limits are parsed by ST_AdjAngle and
            // the radius limits by ST_AdjCoordinate.
            ST_GeomGuideName? gdRefAng = null;
            ST_GeomGuideName? gdRefR = null;
            ST_AdjAngle? maxAng = null;
            ST_AdjCoordinate? maxR = null;
            ST_AdjAngle? minAng = null;
            ST_AdjCoordinate? minR = null;

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "gdRefAng":
                        gdRefAng = new ST_GeomGuideName(av.Value);
                        break;

                    case "gdRefR":
                        gdRefR = new ST_GeomGuideName(av.Value);
                        break;

                    case "maxAng":
                        maxAng = ST_AdjAngle.Parse(av.Value);
                        break;

                    case "maxR":
                        maxR = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "minAng":
                        minAng = ST_AdjAngle.Parse(av.Value);
                        break;

                    case "minR":
                        minR = ST_AdjCoordinate.Parse(av.Value);
                        break;
                }
            }

            CT_PolarAdjustHandle returnValue = new CT_PolarAdjustHandle
            {
                GdRefAng = gdRefAng,
                GdRefR = gdRefR,
                MaxAng = maxAng,
                MaxR = maxR,
                MinAng = minAng,
                MinR = minR,
            };
            return returnValue;
        }

        /// <summary>
        /// Gets the CT_Path2DArcTo instance from the MD_R file.
        /// </summary>
        /// <param name="partManager">The part manager.</param>
        /// <returns>CT_Path2DArcTo.</returns>
        public static CT_Path2DArcTo Read_CT_Path2DArcTo(XmlPartManagerBase partManager)
        {
            // hR, stAng, swAng and wR are non-nullable, so an arc missing any of them gets that
            // value's default instead of being rejected.
            ST_AdjCoordinate hR = default(ST_AdjCoordinate);
            ST_AdjAngle stAng = default(ST_AdjAngle);
            ST_AdjAngle swAng = default(ST_AdjAngle);
            ST_AdjCoordinate wR = default(ST_AdjCoordinate);

            foreach (AttributeValue av in partManager.XmlReadManager.CurrentElementAttributes)
            {
                QualifiedNameInfo qualifiedNameInfo = av.AttributeName;
                string attrName = qualifiedNameInfo.GetStrictQualifiedName(partManager.DocumentManager);
                switch (attrName)
                {
                    case "hR":
                        hR = ST_AdjCoordinate.Parse(av.Value);
                        break;

                    case "stAng":
                        stAng = ST_AdjAngle.Parse(av.Value);
                        break;

                    case "swAng":
                        swAng = ST_AdjAngle.Parse(av.Value);
                        break;

                    case "wR":
                        wR = ST_AdjCoordinate.Parse(av.Value);
                        break;
                }
            }

            // Each call builds a new CT_Path2DArcTo; nothing is cached between calls.
            CT_Path2DArcTo returnValue = new CT_Path2DArcTo
            {
                HR = hR,
                StAng = stAng,
                SwAng = swAng,
                WR = wR,
            };
            return returnValue;
        }


        #endregion
    }
}
