/*
 * Reads and writes a sheet's drawing part. It turns DrawingML anchors and the shapes, connectors,
 * pictures, groups, chart frames and slicer frames inside them into workbook shape objects, and
 * turns those objects back into XML. On load, element callbacks push the owning sheet onto the
 * context stack and count how deeply graphical objects nest. When the outermost object closes, its
 * parsed tree goes to the nested ShapeLoader visitor, which adds shapes to the root list
 * registered for the part; the anchor's end callback then copies client-data flags onto that
 * shape. On save, SaveCore numbers all shapes depth-first and writes images first to learn their
 * relationship ids. It then writes one anchor per root shape, with content built by the CreateCT_*
 * methods and merged with content kept from load.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Excel.PredefinedShapes;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows;
using System.Windows.Media;
using Color = System.Windows.Media.Color;
using Point = System.Windows.Point;
using NamespaceDefinitions = Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using ExcelNamespaceDefinitions = Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Singleton part manager for drawing parts. Its instance fields hold the state of the part
    /// being read or written: load state is reset in LoadCore, and save state is reset in
    /// CacheShapeIdentityInfo.
    /// </summary>
    internal sealed class ObjectModelDrawingPartManager : DrawingPartManager
    {
        /// <summary>
        /// The only instance, since the constructor is private. Because it is shared, the per-part
        /// fields below are re-created at the start of each load or save instead of at
        /// construction.
        /// </summary>
        public static readonly ObjectModelDrawingPartManager Instance = new ObjectModelDrawingPartManager();

        /// <summary>
        /// Holds the id and name written to cNvPr for one shape during save. It is built once per
        /// shape in CacheShapeIdentityInfo, so the connector, shape, picture, group and text body
        /// writers all see the same values for that shape.
        /// </summary>
        private class ShapeIdentity
        {
            public readonly uint Id;
            public readonly string Name;
            public ShapeIdentity(WorksheetShape shape, uint id)
            {
                this.Id = id;
                // Only a null name triggers the generated fallback; an empty string is kept as the
                // name.
                this.Name = shape.Name ?? NameFromId(shape, id);
            }
            /// <summary>
            /// The generated name is a localized label chosen by shape kind, a space, and the
            /// numeric id; for example, an image given id 3 gets the image label followed by " 3".
            /// Images and groups have their own labels, and every other shape, charts included,
            /// uses the general shape label.
            /// </summary>
            private static string NameFromId(WorksheetShape shape, uint id)
            {
                string nameKey;
                if (shape is WorksheetImage)
                {
                    nameKey = "WorksheetShapeSerialization_ImageName";
                }
                else if (shape is WorksheetShapeGroup)
                {
                    nameKey = "WorksheetShapeSerialization_GroupName";
                }
                else
                {
                    nameKey = "WorksheetShapeSerialization_ShapeName";
                }
                return string.Format("{0} {1}", Utilities.GetString(nameKey), id);
            }
        }

        /// <summary>
        /// Carries the sheet whose workbook resolves colors and fills, and the collection that each
        /// newly built shape is added to. A group visit swaps in its own child collection, so
        /// nested shapes land inside the group instead of in the root list.
        /// </summary>
        private class ShapeLoadContext
        {
            public ICollection<WorksheetShape> Shapes;
            public Sheet Sheet;
        }

        /// <summary>
        /// Visitor that converts one parsed DrawingML object into a worksheet shape. Each visit
        /// method that builds a shape adds it to the context collection and returns it. A null
        /// return means nothing was added, and LoadGraphicalObjectContentEndElement then treats the
        /// object as unsupported when it sits in an alternate content choice.
        /// </summary>
        private class ShapeLoader : IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>
        {
            /// <summary>
            /// Taken from the document manager once at construction; it applies shape transforms
            /// and is handed to charts when they are initialized from parsed chart data.
            /// </summary>
            private readonly WorkbookLoadManagerExcel2007 _loadManager;
            private readonly ObjectModelDrawingPartManager _partManager;
            /// <summary>
            /// Created with this loader as its owner so blip fills can reach the load manager's
            /// document manager and resolve image relationships.
            /// </summary>
            private readonly ShapeFillCreator _fillCreator;

            public ShapeLoader(ObjectModelDrawingPartManager partManager)
            {
                this._fillCreator = new ShapeFillCreator(this);
                this._loadManager = partManager.ExcelDocumentManager.LoadManager;
                this._partManager = partManager;
            }

            #region IGraphicalObjectContentVisitor Members

            /// <summary>
            /// Alternate content is not turned into a shape here; the null result leads the
            /// end-element callback to mark the current choice unsupported when the reader is
            /// inside one.
            /// </summary>
            WorksheetShape IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>.VisitAlternateGraphicalObjectContent(AlternateGraphicalObjectContent value, ShapeLoadContext argument)
            {
                return null;
            }

            WorksheetShape IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>.VisitCT_Connector(CT_Connector value, ShapeLoadContext context)
            {
                WorksheetShape shape;
                // Preset or custom geometry picks the concrete shape class through
                // ShapeTypeCreator; a connector without geometry becomes an UnknownShape.
                if (value.SpPr != null && value.SpPr.Geom != null)
                {
                    shape = value.SpPr.Geom.Accept<bool, WorksheetShape>(ShapeTypeCreator.Instance, false);
                }
                else
                {
                    shape = new UnknownShape();
                }
                // The parsed connector is kept on the shape; on save
                // CreateRootGraphicalObjectContent passes it to MergeObject together with the
                // newly built content.
                shape.Excel2007GraphicalObjectContent = value;
                shape.Macro = value.Macro;
                shape.FPublished = value.FPublished;
                shape.Name = GetNameValue(value.NvCxnSpPr);
                // A missing cNvPr id becomes shape id 0 through GetValueOrDefault.
                shape.ShapeId = (uint)GetIdValue(value.NvCxnSpPr).GetValueOrDefault();
                shape.Visible = !GetHiddenValue(value.NvCxnSpPr);
                // Marks the shape so that CreateRootGraphicalObjectContentHelper writes it back as
                // a connector through CreateCT_Connector instead of as a plain shape.
                shape.UseCxnShapePropertiesElement = true;
                
                // Style references are applied before spPr on purpose: an explicit fill or line in
                // spPr then overrides the style colors, and without spPr the style colors remain.
                ApplyStyle(shape, value.Style, context);

                if (value.SpPr != null)
                {
                    if (value.SpPr.Fill != null)
                    {
                        // The fill visitor may return null, for example for noFill, and that null
                        // replaces any fill the style set just above.
                        shape.Fill = value.SpPr.Fill.Accept<Workbook, ShapeFill>(this._fillCreator, context.Sheet.Workbook);
                    }
                    if (value.SpPr.Ln != null)
                    {
                        // UpdateShapeOutline starts from the outline the style may have set and
                        // may replace it or return null when the line has no fill.
                        shape.Outline = UpdateShapeOutline(shape.Outline, value.SpPr.Ln, context);
                    }
                    ApplyXfrm(shape, value.SpPr.Xfrm);
                }
                context.Shapes.Add(shape);
                return shape;
            }

            /// <summary>
            /// Handles a graphic frame that holds a classic chart, a chartex chart or a slicer.
            /// Frames without graphic data, or with any other graphic data, yield null and add
            /// nothing.
            /// </summary>
            WorksheetShape IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>.VisitCT_GraphicalObjectFrame(CT_GraphicalObjectFrame value, ShapeLoadContext context)
            {
                if (value.Graphic == null || value.Graphic.GraphicData == null)
                {
                    return null;
                }
                var isChartEx = false;
                // Classic chart content is looked for first. Chartex content is searched only when
                // that fails, and isChartEx records that the chartex entry matched.
                var contentByStrictElementName = value.Graphic.GraphicData.ContentByStrictElementName.FirstOrDefault(t => t.Item1 == "http://purl.oclc.org/ooxml/drawingml/chart/chart");
                if (contentByStrictElementName == null)
                {
                    contentByStrictElementName = value.Graphic.GraphicData.ContentByStrictElementName.FirstOrDefault(t => t.Item1 == "http://schemas.microsoft.com/office/drawing/2014/chartex/chart");
                    isChartEx = contentByStrictElementName != null;
                }
                if (contentByStrictElementName != null)
                {
                    // The chart element carries only a relationship id; without it the chart part
                    // cannot be located, so the frame is dropped.
                    CT_RelId relId = contentByStrictElementName.Item2 as CT_RelId;
                    if (relId == null || relId.Id == null)
                    {
                        return null;
                    }

                    var dcis = _partManager.ExcelDocumentManager;
                    CT_ChartSpace chartSpace = null;
                    CT_ChartSpaceEx chartSpaceEx = null;
                    // Relationships are read from the part now being loaded, which is the drawing
                    // part holding this frame.
                    var activePart = dcis.ActivePart;
                    var relationships = activePart.GetRelationships();
                    // Both the strict and transitional relationship type strings are accepted
                    // because a package may use either conformance.
                    var chartRelTypeStrict = isChartEx ? "http://purl.oclc.org/ooxml/office/2014/relationships/chartEx" : "http://purl.oclc.org/ooxml/officeDocument/relationships/chart";
                    var chartRelTypeTransitional = isChartEx ? "http://schemas.microsoft.com/office/2014/relationships/chartEx" : "http://schemas.openxmlformats.org/officeDocument/2006/relationships/chart";

                    if (isChartEx)
                    {
                        // When the drawing part has no relationship of either chartex type, the
                        // lookup below falls back to the plain chart relationship types, so a
                        // chartex frame can still resolve through an ordinary chart relationship.
                        var foundRelationshipOfExpectedType = false;
                        foreach (var relationship in relationships)
                        {
                            if (relationship.RelationshipType == chartRelTypeTransitional || relationship.RelationshipType == chartRelTypeStrict)
                            {
                                foundRelationshipOfExpectedType = true;
                                break;
                            }
                        }
                        if (!foundRelationshipOfExpectedType)
                        {
                            chartRelTypeStrict = "http://purl.oclc.org/ooxml/officeDocument/relationships/chart";
                            chartRelTypeTransitional = "http://schemas.openxmlformats.org/officeDocument/2006/relationships/chart";
                        }
                    }

                    //Loop through relationships to locate the correct strict or transitional relationship and then get the target uri to locate the part to load.
                    foreach (var relationship in relationships)
                    {
                        //We have two options of relationship types to find its the transitional version and the strict version.
                        if (relationship.RelationshipType != chartRelTypeTransitional && relationship.RelationshipType != chartRelTypeStrict)
                        {
                            // Relationships of other types, such as images, are skipped.
                            continue;
                        }
                        string strID = relationship.Id;
                        // Only the relationship named by the frame's r:id can lead to this frame's
                        // chart part.
                        if (strID != relId.Id)
                        {
                            continue;
                        }

                        // The set lives on the document manager, so it spans every drawing part
                        // read during this load; it is created on the first chart found.
                        if (dcis.ProcessedChartPartRelIds == null)
                        {
                            dcis.ProcessedChartPartRelIds = new HashSet<string>();
                        }

                        //Make a unique relationship id so we don't duplicate chart parts because they share a relationship id in other parts.
                        var uniqueRelId = $"{activePart.Uri.ToString()}/{strID}";

                        // HashSet.Add returns false for a key seen before, so a relationship
                        // already used elsewhere is skipped. If no later relationship matches, the
                        // chart below is created with no round-trip data and is not initialized
                        // from a chart space. For relationship rId2 on the active part, the key is
                        // that part's URI followed by "/rId2".
                        if (!dcis.ProcessedChartPartRelIds.Add(uniqueRelId))
                        {
                            continue;
                        }

                        // Chart parts are deserialized beforehand and indexed by short part name.
                        // The classic chart dictionary is tried first and the chartex dictionary
                        // only when that misses; when deserializedChartInfo is null, neither is
                        // searched.
                        var shortPartName = SerializationUtils.GetShortPartName(relationship.TargetUri);
                        var deserializedChartInfo = dcis.GetDeserializedChartInfo();
                        if (deserializedChartInfo != null &&
                            !deserializedChartInfo.Charts.TryGetValue(shortPartName, out chartSpace))
                        {
                            deserializedChartInfo.ChartsEx.TryGetValue(shortPartName, out chartSpaceEx);
                        }
                        // Stops at the first relationship that resolved to parsed chart data of
                        // either kind.
                        if (chartSpace != null || chartSpaceEx != null)
                        {
                            break;
                        }
                    }
                    // Round-trip data comes from whichever chart space was found, classic first,
                    // and is null when neither was found.
                    WorksheetChart chart = new WorksheetChart
                    {
                        Excel2007GraphicalObjectContent = value,
                        Excel2007RoundTripData = chartSpace != null ? chartSpace.Excel2007ChartData : chartSpaceEx != null ? chartSpaceEx.Excel2007ChartData : null,
                        FPublished = value.FPublished,
                        Macro = value.Macro,
                        Name = GetNameValue(value.NvGraphicFramePr),
                        ShapeId = (uint)GetIdValue(value.NvGraphicFramePr).GetValueOrDefault(),
                        Visible = !GetHiddenValue(value.NvGraphicFramePr),
                    };
                    // InitializeFrom fills the chart model from the parsed chart space using the
                    // sheet and load manager. A chart with no found data keeps only the frame's
                    // name, id, visibility, macro and published flag.
                    if (chartSpace != null)
                    {
                        chart.InitializeFrom(chartSpace, context.Sheet, _loadManager);
                    }
                    else if (chartSpaceEx != null)
                    {
                        chart.InitializeFrom(chartSpaceEx, context.Sheet, _loadManager);
                    }
                    // Graphic frames carry xfrm directly instead of inside spPr, so the frame's
                    // own transform is applied.
                    ApplyXfrm(chart, value.Xfrm);
                    context.Shapes.Add(chart);
                    return chart;
                } 
                else if (value.Graphic.GraphicData.ContentByStrictElementName.FirstOrDefault(t => t.Item1 == "http://schemas.microsoft.com/office/drawing/2010/slicer/slicer") is Tuple<string, object> slicerImpl)
                {
                    var slicer = slicerImpl.Item2 as CT_Slicer;
                    // A slicer without a name is dropped because save writes the slicer frame only
                    // when SlicerName2007 is set.
                    if (slicer == null || slicer.Name == null)
                    {
                        return null;
                    } //if (slicer == null || slicer.Name == null)

                    // The slicer becomes a rectangle placeholder with white fill and green
                    // outline. Keeping SlicerName2007 and the frame lets save write the slicer
                    // frame again as an alternate choice, with this rectangle as its fallback
                    // content.
                    var result = new RectangleShape
                    {
                        SlicerName2007 = slicer.Name,
                        Slicer2007GraphicalObjectContent = value,
                        ShapeId = (uint)GetIdValue(value.NvGraphicFramePr).GetValueOrDefault(),

                        Fill = ShapeFill.FromColor(ColorsInternal.White),
                        Outline = ShapeOutline.FromColor(ColorsInternal.Green),
                    };
                    // The explanatory text becomes the rectangle's text, so it is saved with the
                    // rectangle and shown wherever the slicer itself cannot be used.
                    result.Text = new FormattedText(
                        "This shape represents a slicer. Slicers can be used in at least Excel 2010.\r\n\r\n" +
                        "If the shape was modified in an earlier version of Excel, or if the workbook was saved in Excel 2003 or earlier, the slicer cannot be used.");

                    ApplyXfrm(result, value.Xfrm);
                    context.Shapes.Add(result);
                    return result;

                }
                else
                    return null;
            }

            WorksheetShape IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>.VisitCT_GroupShape(CT_GroupShape value, ShapeLoadContext context)
            {
                // Groups take id, name and visibility from nvGrpSpPr; unlike shapes they have no
                // style or outline to read, only an optional fill and a group transform.
                WorksheetShapeGroup group = new WorksheetShapeGroup(immutable: true)
                {
                    Excel2007GraphicalObjectContent = value,
                    ShapeId = (uint)GetIdValue(value.NvGrpSpPr).GetValueOrDefault(),
                    Name = GetNameValue(value.NvGrpSpPr),
                    Visible = !GetHiddenValue(value.NvGrpSpPr),
                };
                if (value.GrpSpPr != null)
                {
                    if (value.GrpSpPr.Fill != null)
                    {
                        group.Fill = value.GrpSpPr.Fill.Accept<Workbook, ShapeFill>(this._fillCreator, context.Sheet.Workbook);
                    }
                    ApplyXfrm(group, value.GrpSpPr.Xfrm);
                }
                // Children are visited with a context whose collection is the group's Shapes, so
                // each child visit adds itself to the group instead of to the root list.
                ShapeLoadContext childContext = new ShapeLoadContext()
                {
                    Sheet = context.Sheet,
                    Shapes = group.Shapes,
                };
                // Child results are not checked here; a child that returns null is simply absent
                // from the group, and nested groups recurse through this same visit.
                value.Shapes.ForEach(s =>
                {
                    s.Accept<ShapeLoadContext, WorksheetShape>(this, childContext);
                });
                // The group is added to its parent only after all children are built.
                context.Shapes.Add(group);
                return group;
            }

            /// <summary>
            /// Builds a picture only when its blip resolves to embedded image data; otherwise the
            /// picture is dropped.
            /// </summary>
            WorksheetShape IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>.VisitCT_Picture(CT_Picture value, ShapeLoadContext context)
            {
                ImageData imageData = null;
                if (value.BlipFill != null)
                {
                    CT_Blip blip = value.BlipFill.Blip;
                    if (blip != null)
                    {
                        var dmeIo = _partManager.ExcelDocumentManager;
                        if (blip.Link != null)
                        {
                            Uri uri = dmeIo.GetRelationshipDataFromActivePart(blip.Link) as Uri;
                            if (uri != null)
                            {
                                Utilities.LoadImageFromUri(dmeIo.LoadManager.Workbook, uri);
                            }
                        }
                        if (imageData == null && blip.Embed != null)
                        {
                            // The embedded relationship id resolves through the active part's
                            // relationships; anything that is not image data gives null.
                            imageData = dmeIo.GetRelationshipDataFromActivePart(blip.Embed) as ImageData;
                        }
                        // The relationship ids are cleared from the parsed blip, which is kept as
                        // Excel2007GraphicalObjectContent, so it no longer carries ids of the
                        // loaded package. On save, CreateCT_Picture supplies the Embed id of the
                        // newly saved image.
                        blip.Embed = null;
                        blip.Link = null;
                    }
                }
                // Without image data no shape is created, so the picture does not appear in the
                // sheet's shapes.
                if (imageData == null)
                    return null;

                var image = new WorksheetImage(inlineFormats: false)
                {
                    Excel2007GraphicalObjectContent = value,
                    FPublished = value.FPublished,
                    Macro = value.Macro,
                    Name = GetNameValue(value.NvPicPr),
                    ShapeId = (uint)GetIdValue(value.NvPicPr).GetValueOrDefault(),
                    Visible = !GetHiddenValue(value.NvPicPr),
                };

                // The holder supplies both the image and its preferred format; the format is set
                // through the IWorksheetImage interface.
                var holder = imageData.GetImageHolder();
                image.Image = holder.Image;
                ((IWorksheetImage)image).PreferredFormat = holder.PreferredFormat;

                if (value.SpPr != null)
                {
                    if (value.SpPr.Fill != null)
                    {
                        image.Fill = value.SpPr.Fill.Accept<Workbook, ShapeFill>(this._fillCreator, context.Sheet.Workbook);
                    }
                    if (value.SpPr.Ln != null)
                    {
                        // The image's default outline is the starting point; a line with no fill
                        // removes it.
                        image.Outline = UpdateShapeOutline(image.Outline, value.SpPr.Ln, context);
                    }
                    ApplyXfrm(image, value.SpPr.Xfrm);
                }
                context.Shapes.Add(image);
                return image;
            }

            /// <summary>
            /// Same flow as the connector visit, plus text-link, text-lock and text-body handling
            /// for shapes that can carry text.
            /// </summary>
            WorksheetShape IGraphicalObjectContentVisitor<ShapeLoadContext, WorksheetShape>.VisitCT_Shape(CT_Shape value, ShapeLoadContext context)
            {
                WorksheetShape shape;
                if (value.SpPr != null && value.SpPr.Geom != null)
                {
                    shape = value.SpPr.Geom.Accept<bool, WorksheetShape>(ShapeTypeCreator.Instance, false);
                }
                else
                {
                    shape = new UnknownShape();
                }
                shape.Excel2007GraphicalObjectContent = value;
                shape.Macro = value.Macro;
                shape.Textlink = value.Textlink;
                shape.FLocksText = value.FLocksText;
                shape.FPublished = value.FPublished;
                shape.Name = GetNameValue(value.NvSpPr);
                shape.ShapeId = (uint)GetIdValue(value.NvSpPr).GetValueOrDefault();
                shape.Visible = !GetHiddenValue(value.NvSpPr);

                // Only shapes that derive from WorksheetShapeWithText receive the txBody; for
                // other shapes the text body is not read.
                WorksheetShapeWithText shapeWithText = shape as WorksheetShapeWithText;
                if (shapeWithText != null)
                {
                    // The style's font color is passed down so every run starts from it, and a
                    // run's own fill can still override it.
                    shapeWithText.Text = CreateFormattedText(value.TxBody, GetStyleFontColor(value));
                }
                // Cleared so save writes this shape as sp, not as a connector.
                shape.UseCxnShapePropertiesElement = false;

                ApplyStyle(shape, value.Style, context);

                if (value.SpPr != null)
                {
                    if (value.SpPr.Fill != null)
                    {
                        shape.Fill = value.SpPr.Fill.Accept<Workbook, ShapeFill>(this._fillCreator, context.Sheet.Workbook);
                    }
                    if (value.SpPr.Ln != null)
                    {
                        shape.Outline = UpdateShapeOutline(shape.Outline, value.SpPr.Ln, context);
                    }
                    ApplyXfrm(shape, value.SpPr.Xfrm);
                }
                context.Shapes.Add(shape);
                return shape;
            }

            #endregion

            #region Member Functions

            #region Private Members

            /// <summary>
            /// Turns style matrix references into a solid fill and a solid outline. A fillRef index
            /// of 0 or 1000 is read as no background and leaves the fill untouched. For example,
            /// the default style written for connectors uses fillRef idx 0, so on reload its accent
            /// color is not applied as the connector's fill.
            /// </summary>
            private void ApplyStyle(WorksheetShape shape, CT_ShapeStyle style, ShapeLoadContext context)
            {
                if (style == null)
                    return;

                if (style.FillRef != null && style.FillRef.Color != null && style.FillRef.Idx != StyleMatrixIndexNoBackground && style.FillRef.Idx != StyleMatrixIndexNoBackground2)
                {
                    shape.Fill = new ShapeFillSolid(XlsxUtilities.ToWorkbookColorInfo(style.FillRef.Color, context.Sheet.Workbook));
                }
                if (style.LnRef != null && style.LnRef.Color != null)
                {
                    shape.Outline = new ShapeOutlineSolid(XlsxUtilities.ToWorkbookColorInfo(style.LnRef.Color, context.Sheet.Workbook));
                }
            }

            /// <summary>
            /// Rotation is resolved from the transform and converted to degrees, and the flip flags
            /// are copied. The load manager then receives the transform itself through
            /// SetShapeTransform; with no xfrm the shape keeps its defaults.
            /// </summary>
            private void ApplyXfrm(WorksheetShape shape, CT_Transform2D transform)
            {
                if (transform == null)
                {
                    return;
                }
                shape.Rotation = transform.GetRotationResolved().ToDegrees();
                shape.FlippedHorizontally = transform.GetHorizontalFlipResolved();
                shape.FlippedVertically = transform.GetVerticalFlipResolved();
                _loadManager.SetShapeTransform(shape, transform);
            }

            /// <summary>
            /// Same steps for a group transform, which in DrawingML also carries the child offset
            /// and extent; the whole group transform is handed to the load manager.
            /// </summary>
            private void ApplyXfrm(WorksheetShapeGroup shape, CT_GroupTransform2D transform)
            {
                if (transform == null)
                {
                    return;
                }
                shape.Rotation = transform.GetRotationResolved().ToDegrees();
                shape.FlippedHorizontally = transform.GetHorizontalFlipResolved();
                shape.FlippedVertically = transform.GetVerticalFlipResolved();
                _loadManager.SetShapeTransform(shape, transform);
            }

            /// <summary>
            /// Builds formatted text from a text body. Null or paragraph-less bodies give null, so
            /// the shape keeps no text.
            /// </summary>
            private FormattedText CreateFormattedText(CT_TextBody textBody, WorkbookColorInfo styleFontColor)
            {
                if (textBody == null || textBody.P.Count == 0)
                {
                    return null;
                }
                var partManager = this._partManager;
                var dcis = partManager.ExcelDocumentManager;
                Workbook workbook = dcis.Workbook;
                // One run creator serves the whole body; it carries the style font color into
                // every run.
                var runCreator = new RunCreator(partManager, styleFontColor);

                // Body properties are kept whole so CreateCT_TextBody can reuse them through
                // CT_TextBodyProperties.GetOrCreate when saving.
                FormattedText formattedText = new FormattedText()
                {
                    RoundTrip2007Properties = textBody.BodyProperties,
                };
                if (textBody.BodyProperties != null)
                {
                    if (textBody.BodyProperties.Anchor.HasValue)
                    {
                        // The anchor attribute sets the vertical alignment of the whole text;
                        // without it the default alignment remains.
                        formattedText.VerticalAlignment = XlsxUtilities.ToVerticalTextAlignment(textBody.BodyProperties.Anchor.Value);
                    }
                }

                // Only the level-one list style is consulted. Its alignment becomes the text's
                // horizontal alignment, and its default run properties seed font defaults for the
                // runs.
                CT_TextParagraphProperties Lvl1pProreties = textBody.LstStyle != null ? textBody.LstStyle.Lvl1pPr : null;
                CT_TextCharacterProperties rPrProperties = Lvl1pProreties != null ? Lvl1pProreties.DefRPr as CT_TextCharacterProperties : null;

                if (Lvl1pProreties != null)
                {
                    if (Lvl1pProreties.Algn.HasValue)
                    {
                        formattedText.HorizontalAlignment = XlsxUtilities.ToHorizontalTextAlignment(Lvl1pProreties.Algn.Value);
                    }
                }

                IWorkbookFontDefaultsResolver fontResolver = null;
                // A resolver is pushed only when none is already on the context stack, so an outer
                // resolver takes precedence and this method removes only the one it pushed.
                if (rPrProperties != null)
                {
                    var fontDefaultsResolver = _partManager.ContextStack.Get<IWorkbookFontDefaultsResolver>();
                    if (fontDefaultsResolver == null)
                    {
                        fontResolver = new DefRprFontResolver(rPrProperties, workbook);
                        _partManager.ContextStack.Push(fontResolver);
                    }
                }
                foreach (CT_TextParagraph p in textBody.P)
                {
                    // Each paragraph starts with empty text; RunCreator appends run text and
                    // formatting runs to it in document order.
                    FormattedTextParagraph paragraph = formattedText.Paragraphs.Add(string.Empty);
                    if (p.PPr != null)
                    {
                        if (p.PPr.Algn.HasValue)
                        {
                            // A paragraph-level alignment overrides, for that paragraph, the
                            // horizontal alignment taken from the list style.
                            paragraph.Alignment = XlsxUtilities.ToHorizontalTextAlignment(p.PPr.Algn.Value);
                        }
                    }

                    // Runs are visited in order, so each run's start index is the paragraph length
                    // accumulated so far.
                    p.R.ForEach(r =>
                    {
                        r.Accept<FormattedTextParagraph, FormattedTextRun>(runCreator, paragraph);
                    });
                }
                // Removing the pushed resolver after all paragraphs keeps later text bodies from
                // resolving against this body's defaults.
                if (fontResolver != null)
                {
                    _partManager.ContextStack.Remove(fontResolver);
                }
                return formattedText;
            }


            /// <summary>
            /// Missing non-visual properties mean visible: false is returned when either the
            /// non-visual element or its cNvPr is absent.
            /// </summary>
            public static bool GetHiddenValue(CT_NonVisualBase nonVisual)
            {
                if (nonVisual != null)
                {
                    if (nonVisual.CNvPr != null)
                    {
                        return nonVisual.CNvPr.Hidden;
                    }
                }
                return false;
            }

            /// <summary>
            /// Returns null instead of 0 so callers choose the default; every visit method here
            /// turns null into shape id 0.
            /// </summary>
            public static ST_DrawingElementId? GetIdValue(CT_NonVisualBase nonVisual)
            {
                if (nonVisual != null)
                {
                    if (nonVisual.CNvPr != null)
                    {
                        return nonVisual.CNvPr.Id;
                    }
                }
                return null;
            }

            /// <summary>
            /// Returns null when no name is present.
            /// </summary>
            public static string GetNameValue(CT_NonVisualBase nonVisual)
            {
                if (nonVisual != null)
                {
                    if (nonVisual.CNvPr != null)
                    {
                        return nonVisual.CNvPr.Name;
                    }
                }
                return null;
            }

            /// <summary>
            /// Returns null when the shape has no style or no font reference; otherwise the font
            /// reference color is converted with the loading workbook.
            /// </summary>
            private WorkbookColorInfo GetStyleFontColor(CT_Shape shape)
            {
                CT_ShapeStyle style = shape.Style;
                if (style == null)
                    return null;

                // get the font color safely
                CT_FontReference fontRef = style.FontRef;
                if (fontRef == null)
                    return null;

                return XlsxUtilities.ToWorkbookColorInfo(fontRef.Color, _partManager.ExcelDocumentManager.Workbook);
            }

            /// <summary>
            /// Builds the outline from line properties. A line fill replaces the incoming outline.
            /// For w="12700" with a solid fill, a new solid outline gets width 12700; with noFill
            /// the creator returns null, and the method returns null without reading width or line
            /// ends. Without a line fill, the incoming outline is updated in place.
            /// </summary>
            private ShapeOutline UpdateShapeOutline(ShapeOutline outline, CT_LineProperties lineProperties, ShapeLoadContext context)
            {
                if (lineProperties != null)
                {
                    if (lineProperties.Fill != null)
                    {
                        outline = lineProperties.Fill.Accept<Workbook, ShapeOutline>(ShapeOutlineCreator.Instance, context.Sheet.Workbook);
                    }
                    if (outline == null)
                    {
                        return null;
                    }
                    if (lineProperties.W.HasValue)
                    {
                        // Width is kept in the units of the w attribute and narrowed to int.
                        outline.WidthInternal = (int)lineProperties.W.Value;
                    }
                    // Head and tail end settings are stored as parsed, including null when absent.
                    outline.HeadEndProperties = lineProperties.HeadEnd;
                    outline.TailEndProperties = lineProperties.TailEnd;
                }
                return outline;
            }

            #endregion // Private Members

            #endregion // Member Functions

            /// <summary>
            /// Converts text runs into formatting runs on a paragraph, applying the style font
            /// color, the resolved font defaults and the run's own character properties.
            /// </summary>
            private class RunCreator : IEG_TextRunVisitor<FormattedTextParagraph, FormattedTextRun>
            {
                private readonly ObjectModelDrawingPartManager _partManager;
                private readonly WorkbookColorInfo _styleFontColor;
                private readonly Workbook _workbook;

                public RunCreator(ObjectModelDrawingPartManager partManager, WorkbookColorInfo styleFontColor)
                {
                    this._partManager = partManager;
                    this._styleFontColor = styleFontColor;
                    this._workbook = this._partManager.ExcelDocumentManager.Workbook;
                }

                FormattedTextRun IEG_TextRunVisitor<FormattedTextParagraph, FormattedTextRun>.VisitCT_RegularTextRun(CT_RegularTextRun value, FormattedTextParagraph paragraph)
                {
                    // The run begins at the current length of the paragraph text. With "Hello"
                    // already present, a run whose text is " world" starts at index 5 and the
                    // paragraph becomes "Hello world".
                    FormattedTextRun result = new FormattedTextRun(paragraph, paragraph.UnformattedString.Length)
                    {
                        RoundTrip2007Properties = value.RPr
                    };
                    // The run is registered before its text is appended, which is why its start
                    // index is read from the length first.
                    paragraph.AddFormattingRun(result);
                    paragraph.UnformattedString += value.T;

                    // The resolver pushed by CreateFormattedText, if any, is passed to
                    // ResolvedFontData; when none is on the stack it is null.
                    IWorkbookFontDefaultsResolver resolver = _partManager.ContextStack.Get<IWorkbookFontDefaultsResolver>();
                    var proxy = result.GetFontInternal(_workbook);
                    // The style font color goes onto the proxy before resolving, so an explicit
                    // fill in rPr, applied later to the resolved data, takes precedence.
                    if (_styleFontColor != null)
                    {
                        proxy.ColorInfo = _styleFontColor;
                    }
                    var fontData = proxy.Element.ResolvedFontData(resolver);

                    CT_TextCharacterProperties rPr = value.RPr;
                    if (rPr != null)
                    {
                        if (rPr.Sz.HasValue)
                        {
                            // Sz is in hundredths of a point and font height in twips, twenty per
                            // point, rounded up. For example, 1100 gives 11 points, or 220; 1113
                            // gives 222.6, which becomes 223.
                            fontData.Height = (int)Math.Ceiling(rPr.Sz.Value / 100f * 20f);
                        }
                        if (rPr.B.HasValue)
                        {
                            fontData.Bold = XlsxUtilities.ToExcelDefaultableBoolean(rPr.B.Value);
                        }
                        if (rPr.Baseline.HasValue)
                        {
                            // Baseline is a percentage: 30 or more becomes superscript, -25 or
                            // less subscript, and anything between none. For example, 15 gives
                            // none and -30 gives subscript. Save writes exactly these two
                            // threshold values back.
                            if ((double)rPr.Baseline.Value >= SuperscriptBaseline)
                            {
                                fontData.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Superscript;
                            }
                            else if ((double)rPr.Baseline.Value <= SubscriptBaseline)
                            {
                                fontData.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.Subscript;
                            }
                            else
                            {
                                fontData.SuperscriptSubscriptStyle = FontSuperscriptSubscriptStyle.None;
                            }
                        }
                        if (rPr.Fill != null)
                        {
                            fontData.ColorInfo = XlsxUtilities.ToWorkbookColorInfo(rPr.Fill, _workbook);
                        }
                        if (rPr.I.HasValue)
                        {
                            fontData.Italic = XlsxUtilities.ToExcelDefaultableBoolean(rPr.I.Value);
                        }
                        if (rPr.U.HasValue)
                        {
                            fontData.UnderlineStyle = XlsxUtilities.ToFontUnderlineStyle(rPr.U.Value);
                        }
                        if (rPr.Strike.HasValue)
                        {
                            // Any strike type other than noStrike counts as struck through, so a
                            // double strike is read as plain strikeout and saved back as a single
                            // strike.
                            fontData.Strikeout = rPr.Strike.Value == ST_TextStrikeType.noStrike ? ExcelDefaultableBoolean.False : ExcelDefaultableBoolean.True;
                        }
                        if (rPr.Latin != null && rPr.Latin.Typeface != null)
                        {
                            // Only the Latin typeface sets the font name; other script typefaces
                            // are not read here.
                            fontData.Name = rPr.Latin.Typeface;
                        }
                    } //if (rPr != null)
                    // The edited font data is written back through the proxy, which stores the
                    // formatting on the run.
                    proxy.SetFontFormatting(fontData);
                    return result;
                }
            }

            /// <summary>
            /// Maps DrawingML fill choices to shape fills: embedded blips become image fills, solid
            /// fills become solid fills, and the no-fill and group-fill choices give null.
            /// </summary>
            private class ShapeFillCreator : IEG_FillPropertiesVisitor<Workbook, ShapeFill>
            {
                private readonly ShapeLoader _owner;

                public ShapeFillCreator(ShapeLoader owner)
                {
                    this._owner = owner;
                }

                ShapeFill IEG_FillPropertiesVisitor<Workbook, ShapeFill>.VisitCT_BlipFillProperties(CT_BlipFillProperties value, Workbook workbook)
                {
                    // The owner's load manager supplies the document manager, whose active part
                    // holds the blip relationships.
                    var dmeIo = (OfficeDocumentManager)_owner._loadManager.DocumentManager;

                    // Only embedded images become image fills; a blip with only a link, or an id
                    // that does not resolve to image data, gives null.
                    if (value.Blip != null && value.Blip.Embed != null)
                    {
                        ImageData imageData = dmeIo.GetRelationshipDataFromActivePart(value.Blip.Embed) as ImageData;
                        if (imageData != null)
                        {
                            return new ShapeFillImage(imageData);
                        }
                    }
                    return null;
                }

                ShapeFill IEG_FillPropertiesVisitor<Workbook, ShapeFill>.VisitCT_GroupFillProperties(CT_GroupFillProperties value, Workbook workbook)
                {
                    // Since we don't support groups, we just fall back to the default fill
                    return null;
                }

                /// <summary>
                /// Null here means no fill, and the visit methods assign it to the shape, replacing
                /// any fill set from the style.
                /// </summary>
                ShapeFill IEG_FillPropertiesVisitor<Workbook, ShapeFill>.VisitCT_NoFillProperties(CT_NoFillProperties value, Workbook workbook)
                {
                    return null;
                }

                ShapeFill IEG_FillPropertiesVisitor<Workbook, ShapeFill>.VisitCT_SolidFillProperties(CT_SolidFillProperties value, Workbook workbook)
                {
                    // A solid fill without a color gives null instead of a colorless fill.
                    if (value.Value == null)
                    {
                        return null;
                    }
                    return new ShapeFillSolid(XlsxUtilities.ToWorkbookColorInfo(value.Value, workbook));
                }
            }

            /// <summary>
            /// Maps line fill choices to outlines: a solid line fill becomes a solid outline, and
            /// no fill becomes null, which removes the outline.
            /// </summary>
            private class ShapeOutlineCreator : IEG_LineFillPropertiesVisitor<Workbook, ShapeOutline>
            {
                public static readonly ShapeOutlineCreator Instance = new ShapeOutlineCreator();

                private ShapeOutlineCreator()
                {
                }

                ShapeOutline IEG_LineFillPropertiesVisitor<Workbook, ShapeOutline>.VisitCT_NoFillProperties(CT_NoFillProperties value, Workbook workbook)
                {
                    return null;
                }

                ShapeOutline IEG_LineFillPropertiesVisitor<Workbook, ShapeOutline>.VisitCT_SolidFillProperties(CT_SolidFillProperties value, Workbook workbook)
                {
                    if (value.Value == null)
                    {
                        return null;
                    }
                    return new ShapeOutlineSolid(XlsxUtilities.ToWorkbookColorInfo(value.Value, workbook));
                }
            }

            /// <summary>
            /// Chooses the shape class from geometry. Preset geometries known to the predefined set
            /// become predefined shapes; anything else becomes an UnknownShape that keeps what was
            /// read.
            /// </summary>
            private class ShapeTypeCreator : IEG_GeometryVisitor<bool, WorksheetShape>
            {
                public static readonly ShapeTypeCreator Instance = new ShapeTypeCreator();

                private ShapeTypeCreator()
                {
                }

                WorksheetShape IEG_GeometryVisitor<bool, WorksheetShape>.VisitCT_PresetGeometry2D(CT_PresetGeometry2D value, bool argument)
                {
                    // The preset name maps to a shape type, which becomes a predefined shape only
                    // when its numeric value is also a defined PredefinedShapeType member.
                    // Otherwise an UnknownShape records both the type, which may be null, and the
                    // preset name.
                    ShapeType? shapeType = WorksheetShape.ConvertShapeType(value.Prst);
                    if (shapeType.HasValue)
                    {
                        PredefinedShapeType predefinedShapeType = (PredefinedShapeType)shapeType.Value;
                        if (Enum.IsDefined(typeof(PredefinedShapeType), predefinedShapeType))
                        {
                            return WorksheetShape.CreatePredefinedShape(predefinedShapeType, false);
                        }
                    }
                    UnknownShape shape = new UnknownShape();
                    shape.SetType(shapeType, value.Prst);
                    return shape;
                }

                WorksheetShape IEG_GeometryVisitor<bool, WorksheetShape>.VisitCT_CustomGeometry2D(CT_CustomGeometry2D value, bool argument)
                {
                    // Custom geometry is kept whole, including the raw XML stored in
                    // OnUnknownXmlLoaded, so CreateCT_Shape can write it back.
                    UnknownShape shape = new UnknownShape();
                    shape.CustomGeometry2D = value;
                    return shape;
                }
            }
        }

        #region Private Data Members

        /// <summary>
        /// fillRef indexes that ApplyStyle treats as having no background fill.
        /// </summary>
        private const int StyleMatrixIndexNoBackground = 0;
        private const int StyleMatrixIndexNoBackground2 = 1000;
        /// <summary>
        /// Baseline percentages: loading compares against them as thresholds, and saving writes
        /// them as the exact values.
        /// </summary>
        private const double SuperscriptBaseline = 30d;
        private const double SubscriptBaseline = -25d;

        /// <summary>
        /// Counts graphical object elements that are open. Only when it returns to 0 is the
        /// outermost object converted, so group children are built by the group visit instead of as
        /// separate root shapes.
        /// </summary>
        private int _currentObjectNestingLevel;
        /// <summary>
        /// Shape built for the most recent outermost object; the anchor's end callback, which runs
        /// after its content, copies client data flags onto it.
        /// </summary>
        private WorksheetShape _previouslyLoadedShape;
        /// <summary>
        /// Shapes for the part being loaded. The same list object is registered with the load
        /// manager by part URI in LoadCore, so shapes added during the load are visible there.
        /// </summary>
        private List<WorksheetShape> _rootLevelShapes;
        /// <summary>
        /// Identity map filled by CacheShapeIdentityInfo for each save. Every CreateCT_* method
        /// looks up its shape here, so a shape missing from it would make the dictionary indexer
        /// throw.
        /// </summary>
        private Dictionary<WorksheetShape, ShapeIdentity> _shapeIds;
        /// <summary>
        /// Created in InitializeForSerialization and reused for every object of the part.
        /// </summary>
        private ShapeLoader _shapeLoader;

        #endregion // Private Data Members

        #region Constructor

        /// <summary>
        /// Registers callbacks that need no per-serialization state; the wsDr callback pushes the
        /// sheet for everything read inside the drawing. Color list elements are registered so they
        /// are read instead of treated as unknown.
        /// </summary>
        private ObjectModelDrawingPartManager()
        {
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/wsDr", LoadWsDrElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/custClr", LoadCustClrElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/custClrLst", LoadCustClrLstElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/extraClrScheme", LoadExtraClrSchemeElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/drawingml/main/extraClrSchemeLst", LoadExtraClrSchemeLstElement, true);

            // Anchor objects
            ObjectModelCommonPartHelpers.RegisterShapeAnchorElementCallbacks(this);
        }
        #endregion // Constructor

        #region Member Functions

        /// <summary>
        /// custGeom is answered with Continue instead of the base action; its raw XML is then kept
        /// by OnUnknownXmlLoaded below.
        /// </summary>
        public override UnknownElementAction GetUnknownElementAction(string strictElementName)
        {
            if (strictElementName == "http://purl.oclc.org/ooxml/drawingml/main/custGeom")
            {
                return UnknownElementAction.Continue;
            }
            return base.GetUnknownElementAction(strictElementName);
        }

        /// <summary>
        /// Order matters here: RegisterLoadCallbacks must run before
        /// RegisterGraphicalObjectContentLoadCallbacks, which reads the element callback already
        /// registered for each name and wraps it with the nesting counter.
        /// </summary>
        protected override void InitializeForSerialization()
        {
            base.InitializeForSerialization();

            // Initialize _shapeLoader
            _shapeLoader = new ShapeLoader(this);

            // Register the load CT callbacks
            DrawingPartManagerHelpers.RegisterLoadCallbacks(this);

            // Graphical objects
            RegisterGraphicalObjectContentLoadCallbacks("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/cxnSp");
            // Each of the five graphical object kinds gets the counter wrap and the end callback
            // that converts the outermost object.
            RegisterGraphicalObjectContentLoadCallbacks("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/graphicFrame");
            RegisterGraphicalObjectContentLoadCallbacks("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/grpSp");
            RegisterGraphicalObjectContentLoadCallbacks("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/pic");
            RegisterGraphicalObjectContentLoadCallbacks("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/sp");

            // Anchor element callbacks
            RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/absoluteAnchor", LoadAnchorEndElement, true);
            // Every anchor kind shares one end callback, which runs after the anchor's content has
            // been converted.
            RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/oneCellAnchor", LoadAnchorEndElement, true);
            RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/twoCellAnchor", LoadAnchorEndElement, true);
        }

        /// <summary>
        /// A fresh list is created for each drawing part and registered under the part URI before
        /// base loading runs, because callbacks add shapes to it during that load.
        /// </summary>
        protected override WorkItem<object> LoadCore()
        {
            _rootLevelShapes = new List<WorksheetShape>();
            ObjectModelExcelDocumentManager dmeIo = this.ExcelDocumentManager;
            WorkbookLoadManagerExcel2007 workbooks = dmeIo.LoadManager;
            workbooks.RootLevelShapesByDrawingPartName.Add(dmeIo.ActivePart.Uri.ToString(), _rootLevelShapes);

            return base.LoadCore();
        }

        /// <summary>
        /// The raw custGeom XML is stored as the geometry of the shape properties now open and
        /// pushed so later handlers can find it. With no open spPr the method returns early, and
        /// the base handler is not called for that element.
        /// </summary>
        public override void OnUnknownXmlLoaded(string strictElementName, string xml)
        {
            if (strictElementName == "http://purl.oclc.org/ooxml/drawingml/main/custGeom")
            {
                CT_ShapeProperties shapeProps = ContextStack.Get<CT_ShapeProperties>();
                if (shapeProps == null)
                {
                    return;
                }
                var customGeom = shapeProps.Geom = new CT_CustomGeometry2D() { XmlCache = xml };
                ContextStack.Push(customGeom);
            }
            base.OnUnknownXmlLoaded(strictElementName, xml);
        }

        /// <summary>
        /// Writes the drawing for one sheet; a context that is not a sheet writes nothing and
        /// returns null.
        /// </summary>
        protected override WorkItem SaveCore(object context)
        {
            Sheet sheet = context as Sheet;
            if (sheet == null)
            {
                return null;
            }
            WorkbookSaveManagerExcel2007 saveManager = this.ExcelDocumentManager.SaveManager;
            // Ids must be assigned before any content is built, because every CreateCT_* method
            // indexes _shapeIds.
            CacheShapeIdentityInfo(saveManager, sheet);
            var imageRelationshipIds = new Dictionary<Image, string>();
            // Images are saved before the drawing XML so each image's relationship id is known
            // when pictures are written. The filled dictionary is pushed on the context stack for
            // CreateCT_Picture.
            return saveManager.SaveAllImages(sheet.ShapesInternal, imageRelationshipIds)
                .Then(() =>
                {
                    this.ContextStack.Push(imageRelationshipIds);
                    WorksheetShapeCollection shapes = sheet.ShapesInternal;
                    List<WorksheetShape> rootLevelShapes = new List<WorksheetShape>(shapes.Count);
                    // GetResolvedShape may return null, and such shapes are left out of the
                    // drawing, matching how CacheShapeIdentityInfo skipped them.
                    for (int i = 0; i < shapes.Count; i++)
                    {
                        WorksheetShape shape = saveManager.GetResolvedShape(shapes[i]);
                        if (shape != null)
                        {
                            rootLevelShapes.Add(shape);
                        }
                    }
                    // wsDr opens here and is closed by the WriteEndElement that runs after all
                    // anchors finish.
                    ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteWsDrElement(this);
                    // Chartsheets place shapes by absolute position and size; worksheets anchor
                    // each shape to two cells.
                    if (sheet.Type == SheetType.Chartsheet)
                    {
                        return Async
                            .ForEach(rootLevelShapes, shape => SaveAbsoluteAnchorElement(saveManager, shape))
                            .Then(() => this.XmlWriteManager.WriteEndElement());
                    }
                    else
                    {
                        return Async
                            .ForEach(rootLevelShapes, shape => SaveTwoCellAnchorElement(saveManager, shape))
                            .Then(() => this.XmlWriteManager.WriteEndElement());
                    }
                });
        }

        /// <summary>
        /// Numbers shapes depth-first from 1, each group before its children. For shapes [A, group
        /// G of B and C, D], the ids are A=1, G=2, B=3, C=4, D=5.
        /// </summary>
        private void CacheShapeIdentityInfo(WorkbookSaveManagerExcel2007 saveManager, Sheet sheet)
        {
            _shapeIds = new Dictionary<WorksheetShape, ShapeIdentity>();
            uint id = 1;
            CacheShapeIdentityInfo(saveManager, sheet.ShapesInternal, ref id);
        }

        private void CacheShapeIdentityInfo(WorkbookSaveManager saveManager, WorksheetShapeCollection shapes, ref uint currentId)
        {
            for (int i = 0; i < shapes.Count; i++)
            {
                WorksheetShape shape = saveManager.GetResolvedShape(shapes[i]);
                if (shape != null)
                {
                    // Null resolved shapes take no id. Dictionary.Add throws if the same shape
                    // object is reached twice.
                    _shapeIds.Add(shape, new ShapeIdentity(shape, currentId++));
                    WorksheetShapeGroupBase group = shape as WorksheetShapeGroupBase;
                    if (group != null)
                    {
                        CacheShapeIdentityInfo(saveManager, group.Shapes, ref currentId);
                    }
                }
            }
        }

        /// <summary>
        /// Builds a connector; a shape without a preset type gives null, since the connector is
        /// written with prstGeom.
        /// </summary>
        private CT_Connector CreateCT_Connector(WorksheetShape shape)
        {
            if (!shape.Type2007.HasValue)
            {
                return null;
            }
            // The identity gives the cNvPr id and name. Fill and line come from the resolved fill
            // and outline, and the default style uses connector indexes.
            ShapeIdentity identity = _shapeIds[shape];
            CT_Connector result = new CT_Connector()
            {
                Macro = shape.Macro,
                FPublished = shape.FPublished,
                NvCxnSpPr = new CT_ConnectorNonVisual()
                {
                    CNvPr = new CT_NonVisualDrawingProps()
                    {
                        Id = identity.Id,
                        Name = identity.Name,
                        Hidden = !shape.Visible,
                    },
                    CNvCxnSpPr = new CT_NonVisualConnectorProperties(),
                },
                SpPr = new CT_ShapeProperties()
                {
                    Geom = new CT_PresetGeometry2D()
                    {
                        Prst = shape.Type2007.Value,
                        AvLst = new CT_GeomGuideList(),
                    },
                    Fill = shape.FillResolved.Accept<ObjectModelExcelDocumentManager, IEG_FillProperties>(IEG_ShapeFillVisitor.Instance, this.ExcelDocumentManager),
                    Ln = shape.OutlineResolved.Accept<ObjectModelExcelDocumentManager, CT_LineProperties>(CT_ShapeOutlineVisitor.Instance, this.ExcelDocumentManager),
                    Xfrm = XlsxUtilities.GetCT_Transform2D(shape)
                },
                Style = CreateDefaultCT_ShapeStyle(shape)
            };
            return result;
        }

        /// <summary>
        /// Writes the chart part and builds the graphic frame that references it, as chartex or
        /// classic content by chart type.
        /// </summary>
        private WorkItem<IGraphicalObjectContent> CreateCT_GraphicalObjectFrame(WorksheetChart chart)
        {
            // Null is returned when the chart has no frame content from load and has round-trip
            // data whose Data is null.
            if (chart.Excel2007GraphicalObjectContent == null && chart.Excel2007RoundTripData != null && chart.Excel2007RoundTripData.Data == null)
            {
                return null;
            }

            var manager = this.ExcelDocumentManager;
            if (WorksheetChart.IsChartEx(chart.ChartType))
            {
                // CreatePart writes the chart part and yields its URI and the relationship id that
                // points to it; only the id is used.
                return manager.CreatePart(ObjectModelChartExPartManager.Instance, chart).Then<Tuple<Uri, string>, IGraphicalObjectContent>(t =>
                {
                    var results = t.GetResult();
                    Uri ignored = results.Item1;
                    string relId = results.Item2;

                    ShapeIdentity identity = _shapeIds[chart];
                    // The numeric part of the relationship id becomes the frame's cNvPr id and the
                    // default name. For example, "rId4" gives id 4 and, for an unnamed chart, the
                    // name "Chart 4". When the id does not parse, no non-visual properties are
                    // written.
                    int? parsedRelId = ParseRelId(relId);
                    var elementName = !string.IsNullOrEmpty(chart.Name) ? chart.Name : parsedRelId.HasValue ? $"Chart {parsedRelId.Value}" : null;

                    var result = new CT_GraphicalObjectFrame
                    {
                        Graphic = new CT_GraphicalObject
                        {
                            GraphicData = new CT_GraphicalObjectData
                            {
                                ContentByStrictElementName = new List<Tuple<string, object>>
                                    {
                                        Tuple.Create(
                                            "http://schemas.microsoft.com/office/drawing/2014/chartex/chart",
                                            (object)new CT_RelId { Id = relId }
                                        ),
                                    },
                                Uri = NamespaceDefinitions.DrawingMLChart2014.Instance.GetNamespaceUri(manager.Conformance),
                            },
                        },
                        Macro = chart.Macro,
                        FPublished = chart.FPublished,
                        Xfrm = XlsxUtilities.GetCT_Transform2D(chart),
                        NvGraphicFramePr = parsedRelId == null ? null : new CT_GraphicalObjectFrameNonVisual
                        {
                            CNvPr = new CT_NonVisualDrawingProps
                            {
                                Id = new ST_DrawingElementId((uint)parsedRelId),
                                Name = elementName,
                            },
                            CNvGraphicFramePr = new CT_NonVisualGraphicFrameProperties(),
                        },
                    };
                    return result;
                });
            }
            else
            {
                // Same as the chartex branch, but writes the classic chart element and namespace
                // through the classic chart part manager.
                return manager.CreatePart(ObjectModelChartPartManager.Instance, chart).Then<Tuple<Uri, string>, IGraphicalObjectContent>(t =>
                {
                    var results = t.GetResult();
                    Uri ignored = results.Item1;
                    string relId = results.Item2;


                    ShapeIdentity identity = _shapeIds[chart];
                    int? parsedRelId = ParseRelId(relId);
                    var elementName = !string.IsNullOrEmpty(chart.Name) ? chart.Name : parsedRelId.HasValue ? $"Chart {parsedRelId.Value}" : null;

                    var result = new CT_GraphicalObjectFrame
                    {
                        Graphic = new CT_GraphicalObject
                        {
                            GraphicData = new CT_GraphicalObjectData
                            {
                                ContentByStrictElementName = new List<Tuple<string, object>>
                                    {
                                        Tuple.Create(
                                            "http://purl.oclc.org/ooxml/drawingml/chart/chart",
                                            (object)new CT_RelId { Id = relId }
                                        ),
                                    },
                                Uri = NamespaceDefinitions.DrawingMLChart.Instance.GetNamespaceUri(manager.Conformance),
                            },
                        },
                        Macro = chart.Macro,
                        FPublished = chart.FPublished,
                        Xfrm = XlsxUtilities.GetCT_Transform2D(chart),
                        NvGraphicFramePr = parsedRelId == null ? null : new CT_GraphicalObjectFrameNonVisual
                        {
                            CNvPr = new CT_NonVisualDrawingProps
                            {
                                Id = new ST_DrawingElementId((uint)parsedRelId),
                                Name = elementName,
                            },
                            CNvGraphicFramePr = new CT_NonVisualGraphicFrameProperties(),
                        },
                    };
                    return result;
                });
            }
        }

        /// <summary>
        /// Removes every "rId" occurrence and parses the rest as an int. "rId12" gives 12; null,
        /// empty, or "rel7" give null.
        /// </summary>
        private static int? ParseRelId(string relId)
        {
            if (string.IsNullOrEmpty(relId))
            {
                return default(int?);
            }
            string s = relId.Replace("rId", string.Empty);
            int result = 0;
            if (int.TryParse(s, out result))
            {
                return result;
            }
            return default(int?);
        }

        /// <summary>
        /// Builds a slicer frame only for shapes loaded from a slicer. The slicer name serves as
        /// both the slicer element name and the cNvPr name, and the frame kept from load is merged
        /// in.
        /// </summary>
        private IGraphicalObjectContent CreateCT_GraphicalObjectFrameForSlicer(WorksheetShape shape)
        {
            if (shape.SlicerName2007 == null)
            {
                return null;
            }
            var manager = this.ExcelDocumentManager;

            ShapeIdentity identity = _shapeIds[shape];
            CT_GraphicalObjectFrame c_GraphicalObjectFrame = new CT_GraphicalObjectFrame()
            {
                Graphic = new CT_GraphicalObject
                {
                    GraphicData = new CT_GraphicalObjectData
                    {
                        Uri = NamespaceDefinitions.Drawing2010Slicer.Instance.GetNamespaceUri(manager.Conformance),
                        ContentByStrictElementName = new List<Tuple<string, object>>()
                        {
                            Tuple.Create("http://schemas.microsoft.com/office/drawing/2010/slicer/slicer", (object)
                                new CT_Slicer
                                {
                                    Name = shape.SlicerName2007
                                }),
                        }
                    }
                },
                Macro = shape.Macro,
                FPublished = shape.FPublished,
                NvGraphicFramePr = new CT_GraphicalObjectFrameNonVisual
                {
                    CNvPr = new CT_NonVisualDrawingProps()
                    {
                        Id = identity.Id,
                        Name = shape.SlicerName2007,
                    },
                    CNvGraphicFramePr = new CT_NonVisualGraphicFrameProperties(),
                },
                Xfrm = XlsxUtilities.GetCT_Transform2D(shape),
            };
            return Utilities.MergeObject<IGraphicalObjectContent>(c_GraphicalObjectFrame, shape.Slicer2007GraphicalObjectContent);
        }

        /// <summary>
        /// Builds a group element. Its id, name and visibility come from the identity map, and its
        /// transform comes from the group.
        /// </summary>
        private WorkItem<IGraphicalObjectContent> CreateCT_GroupShape(WorkbookSaveManagerExcel2007 saveManager, WorksheetShapeGroup group)
        {
            ShapeIdentity identity = _shapeIds[group];
            CT_GroupShape groupShape = new CT_GroupShape
            {
                NvGrpSpPr = new CT_GroupShapeNonVisual
                {
                    CNvPr = new CT_NonVisualDrawingProps
                    {
                        Id = identity.Id,
                        Name = identity.Name,
                        Hidden = !group.Visible,
                    },
                    CNvGrpSpPr = new CT_NonVisualGroupDrawingShapeProps(),
                },
                GrpSpPr = new CT_GroupShapeProperties
                {
                    Xfrm = XlsxUtilities.GetCT_GroupTransform2D(group),
                },
            };
            // Children are built one after another through CreateRootGraphicalObjectContent, so
            // nested groups recurse and each child gets the same merge and slicer handling as root
            // shapes. Results are appended in collection order.
            return Async.For(0, group.Shapes.Count, 1, (int i) =>
            {
                WorksheetShape shape = saveManager.GetResolvedShape(group.Shapes[i]);
                // Async.If skips children that resolve to null without adding anything.
                return Async.If(
                    shape != null,
                    () => CreateRootGraphicalObjectContent(saveManager, shape)
                        .Then(t => groupShape.Shapes.Add(t.GetResult())));
            }).Then<IGraphicalObjectContent>(() => groupShape);
        }

        /// <summary>
        /// Depends on SaveCore having pushed the image relationship dictionary and saved this
        /// image. Without the dictionary it returns null, and the dictionary indexer needs an entry
        /// for the picture's image.
        /// </summary>
        private CT_Picture CreateCT_Picture(WorksheetImage image)
        {
            Dictionary<Image, string> imageRelationshipIds = this.ContextStack.Get<Dictionary<Image, string>>();
            if (imageRelationshipIds == null)
            {
                return null;
            }
            ShapeIdentity identity = _shapeIds[image];
            // The identity name fills both the name and the description. The aspect ratio is
            // locked, and the image is stretched over a rectangle preset.
            CT_Picture result = new CT_Picture()
            {
                Macro = image.Macro,
                FPublished = image.FPublished,
                NvPicPr = new CT_PictureNonVisual()
                {
                    CNvPr = new CT_NonVisualDrawingProps()
                    {
                        Id = identity.Id,
                        Name = identity.Name,
                        Descr = identity.Name,
                        Hidden = !image.Visible,
                    },
                    CNvPicPr = new CT_NonVisualPictureProperties()
                    {
                        PicLocks = new CT_PictureLocking()
                        {
                            NoChangeAspect = true,
                        },
                    },
                },
                BlipFill = new CT_BlipFillProperties()
                {
                    Blip = new CT_Blip()
                    {
                        Embed = imageRelationshipIds[image.Image],
                    },
                    FillMode = new CT_StretchInfoProperties()
                    {
                        FillRect = new CT_RelativeRect(),
                    },
                },
                SpPr = new CT_ShapeProperties()
                {
                    Geom = new CT_PresetGeometry2D()
                    {
                        Prst = ST_ShapeType.rect,
                        AvLst = new CT_GeomGuideList(),
                    },
                    Xfrm = XlsxUtilities.GetCT_Transform2D(image),
                },
            };
            return result;
        }

        /// <summary>
        /// Custom geometry kept from load takes precedence over the preset type; a shape with
        /// neither is not written.
        /// </summary>
        private CT_Shape CreateCT_Shape(WorksheetShape shape)
        {
            IEG_Geometry geom = null;
            var customXml = shape as UnknownShape;
            if (customXml != null && customXml.CustomGeometry2D is CT_CustomGeometry2D)
            {
                geom = (CT_CustomGeometry2D)customXml.CustomGeometry2D;
            }
            else if (shape.Type2007.HasValue)
            {
                geom = new CT_PresetGeometry2D()
                {
                    Prst = shape.Type2007.Value,
                    AvLst = new CT_GeomGuideList(),
                };
            }

            if (geom == null)
            {
                return null;
            }
            // Besides geometry, fill, line and transform, the shape gets the default style and the
            // text body built from its formatted text.
            ShapeIdentity identity = _shapeIds[shape];
            CT_Shape result = new CT_Shape()
            {
                Macro = shape.Macro,
                Textlink = shape.Textlink,
                FLocksText = shape.FLocksText,
                FPublished = shape.FPublished,
                NvSpPr = new CT_ShapeNonVisual()
                {
                    CNvPr = new CT_NonVisualDrawingProps()
                    {
                        Id = identity.Id,
                        Name = identity.Name,
                        Hidden = !shape.Visible,
                    },
                    CNvSpPr = new CT_NonVisualDrawingShapeProps(),
                },
                SpPr = new CT_ShapeProperties()
                {
                    Geom = geom,
                    Fill = shape.FillResolved.Accept<ObjectModelExcelDocumentManager, IEG_FillProperties>(IEG_ShapeFillVisitor.Instance, this.ExcelDocumentManager),
                    Ln = shape.OutlineResolved.Accept<ObjectModelExcelDocumentManager, CT_LineProperties>(CT_ShapeOutlineVisitor.Instance, this.ExcelDocumentManager),
                    Xfrm = XlsxUtilities.GetCT_Transform2D(shape)
                },
                Style = CreateDefaultCT_ShapeStyle(shape),
                TxBody = CreateCT_TextBody(shape),
            };
            return result;
        }

        /// <summary>
        /// Picks one color form. Automatic colors become the window system color. Theme colors
        /// become a scheme color. Plain colors become a system color when ToST_SystemColorVal
        /// matches, or else sRGB. Anything else becomes the color resolved as sRGB for non-interior
        /// use.
        /// </summary>
        public static CT_SolidFillProperties CreateCT_SolidFillProperties(WorkbookColorInfo solidFillColor)
        {
            EG_ColorChoice colorChoice;
            if (solidFillColor.IsAutomatic)
            {
                colorChoice = new CT_SysColor()
                {
                    Value = ST_SystemColorVal.window,
                    LastColor = SystemColorsInternal.WindowColor,
                };
            }
            else
            {
                if (solidFillColor.ThemeColorType.HasValue)
                {
                    colorChoice = new CT_SchemeColor()
                    {
                        Value = XlsxUtilities.ToST_SchemeColorVal(solidFillColor.ThemeColorType.Value),
                    };
                }
                else if (solidFillColor.Color.HasValue)
                {
                    Color color = solidFillColor.Color.Value;
                    ST_SystemColorVal? systemColorValue = XlsxUtilities.ToST_SystemColorVal(color);
                    if (systemColorValue.HasValue)
                    {
                        colorChoice = new CT_SysColor()
                        {
                            Value = systemColorValue.Value,
                            LastColor = color,
                        };
                    }
                    else
                    {
                        colorChoice = new CT_SRgbColor()
                        {
                            Value = color,
                        };
                        // Only non-opaque sRGB colors get an alpha transform, as a percentage of
                        // 255. For example, A = 128 writes about 50.2 percent.
                        if (color.A != 255)
                        {
                            ((CT_SRgbColor)colorChoice).ColorTransforms.Add(new ColorTransform_Alpha()
                            {
                                Value = new ST_Percentage(color.A / 255d * 100d)
                            });
                        }
                    }
                }
                else
                {
                    colorChoice = new CT_SRgbColor()
                    {
                        Value = solidFillColor.GetResolvedColorInternal(null, isInterior: false, useWindowForAutomatic: true).ToNative(),
                    };
                }

                // A negative tint darkens through lumMod alone: -0.25 gives lumMod 75 percent. A
                // positive tint writes lumMod = 1 - tint and lumOff = tint: 0.4 gives 60 and 40
                // percent.
                if (solidFillColor.Tint.HasValue)
                {
                    double tint = solidFillColor.Tint.Value;

                    // The tint transforms are added to whichever color was chosen above, whether
                    // scheme, system or sRGB; automatic colors get none.
                    if (tint < 0)
                    {
                        colorChoice.ColorTransforms.Add(new ColorTransform_LumMod()
                        {
                            Value = new ST_Percentage((1 + tint) * 100)
                        });
                    }
                    else
                    {
                        colorChoice.ColorTransforms.Add(new ColorTransform_LumMod()
                        {
                            Value = new ST_Percentage((1 - tint) * 100)
                        });
                        colorChoice.ColorTransforms.Add(new ColorTransform_LumOff()
                        {
                            Value = new ST_Percentage(tint * 100)
                        });
                    }
                }
            }
            CT_SolidFillProperties result = new CT_SolidFillProperties()
            {
                Value = colorChoice
            };
            return result;
        }

        /// <summary>
        /// Builds the txBody for shapes that carry text; other shapes, or text-capable shapes with
        /// no text, give null.
        /// </summary>
        private CT_TextBody CreateCT_TextBody(WorksheetShape shape)
        {
            ShapeIdentity identity = _shapeIds[shape];
            Workbook workbook = this.ExcelDocumentManager.Workbook;

            WorksheetShapeWithText shapeWithText = shape as WorksheetShapeWithText;
            if (shapeWithText == null || shapeWithText.Text == null)
            {
                return null;
            }

            CT_TextBody textBody = new CT_TextBody()
            {
                LstStyle = new CT_TextListStyle(),
            };

            // Body properties kept from load are reused when present, so attributes this model
            // does not represent are written back; the anchor is then overwritten from the current
            // vertical alignment.
            textBody.BodyProperties = CT_TextBodyProperties.GetOrCreate(shapeWithText.Text.RoundTrip2007Properties);
            textBody.BodyProperties.Anchor = XlsxUtilities.ToST_TextAnchoringType(shapeWithText.Text.VerticalAlignment);

            // Only center alignment is written at body level, as anchorCtr; other horizontal
            // alignments are not stored here.
            if (shapeWithText.Text.HorizontalAlignment.HasValue)
            {
                if (shapeWithText.Text.HorizontalAlignment.Value == HorizontalTextAlignment.Center)
                {
                    textBody.BodyProperties.AnchorCenter = true;
                }
            }

            foreach (FormattedTextParagraph paragraph in shapeWithText.Text.Paragraphs)
            {
                // Every paragraph writes its alignment in pPr, even when it has none set.
                CT_TextParagraph p = new CT_TextParagraph
                {
                    PPr = new CT_TextParagraphProperties()
                    {
                        Algn = XlsxUtilities.ToST_TextAlignType(paragraph.Alignment)
                    }
                };

                foreach (FormattingRunBase run in paragraph.GetFormattingRuns(workbook))
                {
                    FormattedTextRun r = (FormattedTextRun)run;
                    // When the run kept rPr from load, that object is reused, and the font
                    // settings below are written onto it.
                    CT_RegularTextRun regularTextRun = new CT_RegularTextRun()
                    {
                        RPr = r.RoundTrip2007Properties ?? new CT_TextCharacterProperties(),
                        T = r.UnformattedString,
                    };

                    // Runs without their own font keep only the kept or empty rPr.
                    WorkbookFontProxy proxy = r.HasFont ? r.GetFontInternal(workbook) : null;
                    if (proxy != null)
                    {
                        if (proxy.Height > 0)
                        {
                            // Height is in twips and Sz in hundredths of a point; this is the
                            // reverse of the load conversion, so 220 twips becomes 1100.
                            regularTextRun.RPr.Sz = SerializationUtils.TwipsToHundredthPoints(proxy.Height);
                        }
                        // Only true values are written. False or default bold and italic leave the
                        // attribute as it was in the kept rPr, or unset.
                        if (proxy.Bold == ExcelDefaultableBoolean.True)
                        {
                            regularTextRun.RPr.B = Utilities.ToBoolean(proxy.Bold);
                        }
                        if (proxy.Italic == ExcelDefaultableBoolean.True)
                        {
                            regularTextRun.RPr.I = Utilities.ToBoolean(proxy.Italic);
                        }
                        FontUnderlineStyle underlineStyle = proxy.UnderlineStyle;
                        if (underlineStyle != FontUnderlineStyle.Default)
                        {
                            regularTextRun.RPr.U = XlsxUtilities.ToST_TextUnderlineType(underlineStyle);
                        }
                        if (proxy.Strikeout == ExcelDefaultableBoolean.True)
                        {
                            regularTextRun.RPr.Strike = ST_TextStrikeType.sngStrike;
                        }
                        FontSuperscriptSubscriptStyle superscriptSubscriptStyle = proxy.SuperscriptSubscriptStyle;
                        // Superscript writes baseline 30 and subscript writes -25; any other style
                        // leaves baseline untouched.
                        if (superscriptSubscriptStyle != FontSuperscriptSubscriptStyle.Superscript)
                        {
                            if (superscriptSubscriptStyle == FontSuperscriptSubscriptStyle.Subscript)
                            {
                                regularTextRun.RPr.Baseline = new ST_Percentage(SubscriptBaseline);
                            }
                        }
                        else
                        {
                            regularTextRun.RPr.Baseline = new ST_Percentage(SuperscriptBaseline);
                        }
                        if (proxy.ColorInfo != null)
                        {
                            // The run color goes through CreateCT_SolidFillProperties, so theme
                            // colors, tints and alpha follow the same rules as shape fills.
                            regularTextRun.RPr.Fill = CreateCT_SolidFillProperties(proxy.ColorInfo);
                        }
                        if (!string.IsNullOrEmpty(proxy.Name))
                        {
                            regularTextRun.RPr.Latin = new CT_TextFont()
                            {
                                Typeface = proxy.Name,
                            };
                        }
                    } //if (proxy != null)
                    p.R.Add(regularTextRun);
                } // foreach (FormattingRunBase run in paragraph.GetFormattingRuns(workbook))
                textBody.P.Add(p);
            } // foreach (FormattedTextParagraph paragraph in shapeWithText.Text.Paragraphs)
            return textBody;
        }

        /// <summary>
        /// Builds the style written with every connector and shape. Connectors use line index 1,
        /// fill index 0 and text color tx1. Other shapes use line index 2, fill index 1 and text
        /// color lt1, all with accent1 colors.
        /// </summary>
        private static CT_ShapeStyle CreateDefaultCT_ShapeStyle(WorksheetShape shape)
        {
            CT_ShapeStyle style = new CT_ShapeStyle()
            {
                LnRef = new CT_StyleMatrixReference()
                {
                    Idx = shape.IsConnector ? 1U : 2U,
                    Color = new CT_SchemeColor()
                    {
                        Value = ST_SchemeColorVal.accent1,
                    },
                },
                FillRef = new CT_StyleMatrixReference()
                {
                    Idx = shape.IsConnector ? 0U : 1U,
                    Color = new CT_SchemeColor()
                    {
                        Value = ST_SchemeColorVal.accent1,
                    },
                },
                EffectRef = new CT_StyleMatrixReference()
                {
                    Idx = 0U,
                    Color = new CT_SchemeColor()
                    {
                        Value = ST_SchemeColorVal.accent1,
                    },
                },
                FontRef = new CT_FontReference()
                {
                    Idx = ST_FontCollectionIndex.minor,
                    Color = new CT_SchemeColor()
                    {
                        Value = shape.IsConnector ? ST_SchemeColorVal.tx1 : ST_SchemeColorVal.lt1,
                    },
                },
            };
            // Non-connector shapes darken the line color to a 50 percent shade of accent1.
            if (!shape.IsConnector)
            {
                style.LnRef.Color.ColorTransforms.Add(new ColorTransform_Shade()
                {
                    Value = new ST_Percentage(50)
                });
            }
            return style;
        }

        /// <summary>
        /// Builds a shape's content and merges it with the content kept from load. A slicer shape
        /// is then wrapped as alternate content: the slicer frame is the choice that requires the
        /// 2010 drawing namespace, and the rebuilt content is the fallback.
        /// </summary>
        private WorkItem<IGraphicalObjectContent> CreateRootGraphicalObjectContent(WorkbookSaveManagerExcel2007 saveManager, WorksheetShape shape)
        {
            return CreateRootGraphicalObjectContentHelper(saveManager, shape).Then<IGraphicalObjectContent, IGraphicalObjectContent>(t =>
            {
                var result = t.GetResult();
                result = Utilities.MergeObject<IGraphicalObjectContent>(result, shape.Excel2007GraphicalObjectContent);
                var sliceyTheBud = CreateCT_GraphicalObjectFrameForSlicer(shape);
                if (sliceyTheBud != null)
                {
                    return new AlternateGraphicalObjectContent()
                    {
                        ChoicesByRequiredNamespaces = new List<Tuple<NamespaceDefinitions.XmlNamespaceDefinitionBase[], IGraphicalObjectContent>>
                        {
                            Tuple.Create(new NamespaceDefinitions.XmlNamespaceDefinitionBase[] { NamespaceDefinitions.Drawing2010Main.Instance }, sliceyTheBud),
                        },
                        FallbackContent = result,
                    };
                }
                return result;
            });
        }

        /// <summary>
        /// Type checks run in a fixed order: group, image, chart, then the connector flag, then
        /// plain shape. The individual creators may produce null content.
        /// </summary>
        private WorkItem<IGraphicalObjectContent> CreateRootGraphicalObjectContentHelper(WorkbookSaveManagerExcel2007 saveManager, WorksheetShape shape)
        {
            WorksheetShapeGroup group = shape as WorksheetShapeGroup;
            if (group != null)
            {
                return CreateCT_GroupShape(saveManager, group);
            }
            WorksheetImage image = shape as WorksheetImage;
            if (image != null)
            {
                return WorkItem.FromResult<IGraphicalObjectContent>(CreateCT_Picture(image));
            }
            WorksheetChart chart = shape as WorksheetChart;
            if (chart != null)
            {
                return CreateCT_GraphicalObjectFrame(chart);
            }
            else if (shape.UseCxnShapePropertiesElement)
            {
                return WorkItem.FromResult<IGraphicalObjectContent>(CreateCT_Connector(shape));
            }
            return WorkItem.FromResult<IGraphicalObjectContent>(CreateCT_Shape(shape));
        }

        /// <summary>
        /// Turns a position given in percent of the cell into EMU offsets. For a cell 1440 twips
        /// wide and X = 50, the column offset is 720 twips converted to EMUs. Rounding goes half
        /// away from zero.
        /// </summary>
        private static void GetOffsetsInCell(WorksheetCell cell, Point position, out long colOffsetEmus, out long rowOffsetEmus)
        {
            // Hidden rows and columns still count toward the cell size; the row height is scaled by the screen DPI.
            Worksheet sheet = cell.Worksheet;
            int cellWidthInTwips = sheet.GetColumnWidthInTwips(cell.ColumnIndex, excludeHidden: false);
            // The row height is scaled by screen DPI over processing DPI; for example, 120 over 96
            // gives a multiplier of 1.25.
            double screenDpiResolutionForProcessingImageResolutionMultiplier = sheet.Workbook.ScreenDpiResolved.Height / Workbook.ProcessDpi.Height;
            double cellHeightInTwips = sheet.GetRowHeightInTwips(cell.RowIndex, excludeHidden: false) * screenDpiResolutionForProcessingImageResolutionMultiplier;

            double colPercent = position.X / 100;
            double rowPercent = position.Y / 100;

            colOffsetEmus = Utilities.TwipsToEMU(MathUtilities.MidpointRoundingAwayFromZero(colPercent * cellWidthInTwips));
            rowOffsetEmus = Utilities.TwipsToEMU(MathUtilities.MidpointRoundingAwayFromZero(rowPercent * cellHeightInTwips));
        }

        /// <summary>
        /// Casts the part manager's document manager; the rest of this class relies on it being the
        /// object model document manager.
        /// </summary>
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }

        /// <summary>
        /// Copies lock-with-sheet and print-with-sheet flags from the anchor's client data onto the
        /// shape just built. It does nothing when no shape, anchor or client data is present.
        /// </summary>
        private void LoadAnchorEndElement(XmlPartManagerBase partManager)
        {
            if (_previouslyLoadedShape == null)
            {
                return;
            }
            EG_Anchor anchor = partManager.ContextStack.Get<EG_Anchor>();
            if (anchor == null)
            {
                return;
            }
            if (anchor.ClientData == null)
            {
                return;
            }
            _previouslyLoadedShape.FLocksWithSheet = anchor.ClientData.FLocksWithSheet;
            _previouslyLoadedShape.FPrintsWithSheet = anchor.ClientData.FPrintsWithSheet;
        }

        /// <summary>
        /// Reads the custom color element through the namespace definition; the name it reports is
        /// not stored.
        /// </summary>
        private static void LoadCustClrElement(XmlPartManagerBase partManager)
        {
            string name;
            NamespaceDefinitions.DrawingMLMain.ReadCustClrElement(partManager, out name);
        }

        private static void LoadCustClrLstElement(XmlPartManagerBase partManager)
        {
            // no contextual values
        }

        private static void LoadExtraClrSchemeElement(XmlPartManagerBase partManager)
        {
            // no contextual values
        }

        private static void LoadExtraClrSchemeLstElement(XmlPartManagerBase partManager)
        {
            // no contextual values
        }

        /// <summary>
        /// Runs when a graphical object element closes. After the null checks it decrements the
        /// nesting count and continues only for the outermost object, converting the whole tree
        /// into the root shape list.
        /// </summary>
        private void LoadGraphicalObjectContentEndElement(XmlPartManagerBase partManager)
        {
            IGraphicalObjectContent graphicalObjectContent = partManager.ContextStack.Get<IGraphicalObjectContent>();
            Sheet sheet = partManager.ContextStack.Get<Sheet>();
            EG_Anchor anchor = partManager.ContextStack.Get<EG_Anchor>();
            if (graphicalObjectContent == null || sheet == null || anchor == null)
            {
                return;
            }

            _currentObjectNestingLevel--;
            if (_currentObjectNestingLevel > 0)
            {
                return;
            }

            var shapeLoadContext = new ShapeLoadContext()
            {
                Sheet = sheet,
                Shapes = this._rootLevelShapes
            };
            // The result is remembered so the anchor's end callback can copy client data flags
            // onto it.
            _previouslyLoadedShape = graphicalObjectContent.Accept<ShapeLoadContext, WorksheetShape>(this._shapeLoader, shapeLoadContext);
            if (_previouslyLoadedShape != null)
            {
                // The anchor read for this object sets the shape's position.
                ExcelDocumentManager.LoadManager.SetShapeAnchor(_previouslyLoadedShape, anchor);
            }
            else
            {
                // When no shape was built inside an alternate content choice, the choice is marked
                // unsupported.
                if (XmlReadManager.IsInAlternateContentChoice)
                {
                    XmlReadManager.MarkCurrentAlternateContentChoiceUnsupported();
                }
            }
        }

        /// <summary>
        /// Finds the sheet that owns this drawing through the parent part on the stack and pushes
        /// it for every later callback in the part. Without an active part, parent part or known
        /// sheet, nothing is pushed.
        /// </summary>
        private static void LoadWsDrElement(XmlPartManagerBase partManager)
        {
            ObjectModelExcelDocumentManager dmeIo = GetExcelDocumentManager(partManager);
            IPackagePart activePart = dmeIo.ActivePart;
            if (activePart == null)
            {
                return;
            }
            Sheet sheet = null;
            if (dmeIo.ParentPartStack.Count > 0)
            {
                IPackagePart parentPart = dmeIo.ParentPartStack.Peek();
                sheet = dmeIo.LoadManager.GetSheet(parentPart.Uri.ToString());
            }
            if (sheet == null)
            {
                return;
            }
            partManager.ContextStack.Push(sheet);
        }

        /// <summary>
        /// Wraps the callback already registered for the element so the nesting count rises as each
        /// graphical object opens. The children-loaded callback lowers it again and converts the
        /// outermost object.
        /// </summary>
        private void RegisterGraphicalObjectContentLoadCallbacks(string strictElementName)
        {
            Action<XmlPartManagerBase> originalCallback = GetElementLoadCallbacks(strictElementName).OnElementLoaded;
            RegisterOnElementLoadedCallback(strictElementName, p =>
            {
                _currentObjectNestingLevel++;
                originalCallback(p);
            }, false);
            RegisterOnChildrenLoadedCallback(strictElementName, LoadGraphicalObjectContentEndElement, true);
        }

        /// <summary>
        /// Writes pos and ext from the shape bounds before the content, then client data, and
        /// closes the anchor once the content work item finishes.
        /// </summary>
        private WorkItem SaveAbsoluteAnchorElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetShape shape)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteAbsoluteAnchorElement(this);
            SavePosElement(shape);
            SaveExtElement(shape);
            return CreateRootGraphicalObjectContent(saveManager, shape)
                .Then(t =>
                {
                    DrawingPartManagerHelpers.SaveGraphicalObjectContent(this, t.GetResult());
                    SaveClientDataElement(shape);
                    this.XmlWriteManager.WriteEndElement(); // End of absoluteAnchor
                });
        }

        /// <summary>
        /// Client data carries the lock-with-sheet and print-with-sheet flags.
        /// </summary>
        private void SaveClientDataElement(WorksheetShape shape)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteClientDataElement(this, shape.FLocksWithSheet, shape.FPrintsWithSheet);
            this.XmlWriteManager.WriteEndElement();
        }

        private void SaveColElement(int colValue)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteColElement(this, colValue);
            this.XmlWriteManager.WriteEndElement();
        }

        private void SaveColOffElement(long colOffset)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteColOffElement(this, colOffset);
            this.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Width and height of the shape bounds, in twips, are converted to EMUs for ext.
        /// </summary>
        private void SaveExtElement(WorksheetShape shape)
        {
            Rect extents = shape.GetBoundsInTwips();
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteExtElement(this,
                new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(extents.Width)),
                new ST_PositiveCoordinate((long)Utilities.TwipsToEMU(extents.Height))
                );
            this.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The from marker uses the top-left cell and the position inside it.
        /// </summary>
        private void SaveFromElement(WorksheetShape shape)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteFromElement(this);
            SaveToOrFromChildElements(shape.TopLeftCornerCell, shape.TopLeftCornerPosition);
            this.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Same sequence as the absolute anchor, but with a from marker instead of pos.
        /// </summary>
        private WorkItem SaveOneCellAnchorElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetShape shape)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteOneCellAnchorElement(this);
            SaveFromElement(shape);
            SaveExtElement(shape);
            return CreateRootGraphicalObjectContent(saveManager, shape)
                .Then(t =>
                {
                    DrawingPartManagerHelpers.SaveGraphicalObjectContent(this, t.GetResult());
                    SaveClientDataElement(shape);
                    this.XmlWriteManager.WriteEndElement(); // End of OneCellAnchor
                });
        }

        /// <summary>
        /// X and Y of the shape bounds, in twips, are converted to EMUs for pos.
        /// </summary>
        private void SavePosElement(WorksheetShape shape)
        {
            Rect bounds = shape.GetBoundsInTwips();
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WritePosElement(this,
                new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.X)),
                new ST_Coordinate((ST_CoordinateUnqualified)(long)Utilities.TwipsToEMU(bounds.Y))
                );
            this.XmlWriteManager.WriteEndElement();
        }

        private void SaveRowElement(int rowValue)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteRowElement(this, rowValue);
            this.XmlWriteManager.WriteEndElement();
        }

        private void SaveRowOffElement(long rowOffset)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteRowOffElement(this, rowOffset);
            this.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// The to marker uses the bottom-right cell and the position inside it.
        /// </summary>
        private void SaveToElement(WorksheetShape shape)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteToElement(this);
            SaveToOrFromChildElements(shape.BottomRightCornerCell, shape.BottomRightCornerPosition);
            this.XmlWriteManager.WriteEndElement();
        }

        /// <summary>
        /// Children are written in the order col, colOff, row, rowOff, the sequence a DrawingML
        /// marker requires.
        /// </summary>
        private void SaveToOrFromChildElements(WorksheetCell cell, Point position)
        {
            GetOffsetsInCell(cell, position, out long colOffset, out long rowOffset);

            SaveColElement(cell.ColumnIndex);
            SaveColOffElement(colOffset);
            SaveRowElement(cell.RowIndex);
            SaveRowOffElement(rowOffset);
        }

        /// <summary>
        /// Writes the two-cell anchor, with editAs taken from the shape's positioning mode,
        /// followed by its from and to markers.
        /// </summary>
        private WorkItem SaveTwoCellAnchorElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetShape shape)
        {
            ExcelNamespaceDefinitions.DrawingMLSpreadsheetDrawing.WriteTwoCellAnchorElement(this, XlsxUtilities.ToST_EditAs(shape.PositioningMode));
            SaveFromElement(shape);
            SaveToElement(shape);

            WorksheetChart chart = shape as WorksheetChart;
            bool isChartEx = chart != null && WorksheetChart.IsChartEx(chart.ChartType);
            // Chartex content is wrapped in alternate content: the frame goes in the choice, and a
            // placeholder rectangle in the fallback. The choice and the alternate content element
            // are closed by the two WriteEndElement calls around the fallback.
            if (isChartEx)
            {
                var @namespace = ChartExUtils.GetNamespaceName(chart.ChartType);
                WriteAlternateContentElement_ChartEx(@namespace);
                return CreateRootGraphicalObjectContent(saveManager, shape)
                    .Then(t =>
                    {
                        DrawingPartManagerHelpers.SaveGraphicalObjectContent(this, t.GetResult());
                        this.XmlWriteManager.WriteEndElement();
                        this.WriteFallbackElement_ChartEx();
                        this.XmlWriteManager.WriteEndElement();

                        SaveClientDataElement(shape);
                        this.XmlWriteManager.WriteEndElement(); // End of twoCellAnchor
                    });
            } //if (isChartEx)
            return CreateRootGraphicalObjectContent(saveManager, shape)
                .Then(t =>
                {
                    DrawingPartManagerHelpers.SaveGraphicalObjectContent(this, t.GetResult());
                    SaveClientDataElement(shape);
                    this.XmlWriteManager.WriteEndElement(); // End of twoCellAnchor
                });
        } //private WorkItem SaveTwoCellAnchorElement(WorkbookSaveManagerExcel2007 saveManager, WorksheetShape shape)

        /// <summary>
        /// Opens AlternateContent and a Choice whose Requires prefix matches the chartex namespace
        /// version, and declares that namespace on the choice.
        /// </summary>
        private void WriteAlternateContentElement_ChartEx(string namespaceName)
        {
            NamespaceDefinitions.MarkupCompatibility2006.WriteAlternateContentElement(this);

            NamespaceDefinitions.XmlNamespaceDefinitionBase chartExNamespaceDefinition = null;
            string choiceRequires = null;
            switch (namespaceName)
            {
                case "http://schemas.microsoft.com/office/drawing/2015/9/8/chartex":
                    chartExNamespaceDefinition = NamespaceDefinitions.DrawingMLChartEx2015_9_8.Instance;
                    choiceRequires = "cx1";
                    break;
                case "http://schemas.microsoft.com/office/drawing/2015/10/21/chartex":
                    chartExNamespaceDefinition = NamespaceDefinitions.DrawingMLChartEx2015_10_21.Instance;
                    choiceRequires = "cx2";
                    break;
                case "http://schemas.microsoft.com/office/drawing/2016/5/10/chartex":
                    chartExNamespaceDefinition = NamespaceDefinitions.DrawingMLChartEx2016_5_10.Instance;
                    choiceRequires = "cx4";
                    break;
            }

            NamespaceDefinitions.MarkupCompatibility2006.WriteChoiceElement(this, choiceRequires);
            this.XmlWriteManager.WriteNamespaceDeclaration(chartExNamespaceDefinition, false);
        }

        /// <summary>
        /// Writes a fallback shape: a rectangle with white fill and a green line, with text editing
        /// locked. Its text body holds two localized messages separated by two line breaks.
        /// </summary>
        private void WriteFallbackElement_ChartEx()
        {
            var writer = this.XmlWriteManager;
            NamespaceDefinitions.MarkupCompatibility2006.WriteFallbackElement(this);
            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/sp", "xdr");
            {
                writer.WriteAttribute("macro", string.Empty);
                writer.WriteAttribute("textlink", string.Empty);
                writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/nvSpPr", "xdr");
                {
                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/cNvPr", "xdr");
                    {
                        writer.WriteAttribute("id", "0");
                        writer.WriteAttribute("name", string.Empty);
                        writer.WriteEndElement();
                    }
                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/cNvSpPr", "xdr");
                    {
                        writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/spLocks", "a");
                        writer.WriteAttribute("noTextEdit", "1");
                        writer.WriteEndElement();
                    }
                    writer.WriteEndElement();
                }
                writer.WriteEndElement();
                writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/spPr", "xdr");
                {
                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/prstGeom", "a");
                    {
                        writer.WriteAttribute("prst", "rect");
                        writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/avLst", "a");
                        writer.WriteEndElement();
                    }
                    writer.WriteEndElement();

                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/solidFill", "a");
                    {
                        writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/prstClr", "a");
                        {
                            writer.WriteAttribute("val", "white");
                            writer.WriteEndElement();
                        }
                        writer.WriteEndElement();
                    }

                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/ln", "a");
                    {
                        // In DrawingML the line width is in EMUs, so "1" gives the thinnest line.
                        writer.WriteAttribute("w", "1");
                        writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/solidFill", "a");
                        {
                            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/prstClr", "a");
                            {
                                writer.WriteAttribute("val", "green");
                                writer.WriteEndElement();
                            }
                            writer.WriteEndElement();
                        }
                        writer.WriteEndElement();
                    }
                }
                writer.WriteEndElement(); // End of spPr element

                writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/spreadsheetDrawing/txBody", "xdr");
                {
                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/bodyPr", "a");
                    {
                        writer.WriteAttribute("vertOverflow", "clip");
                        writer.WriteAttribute("horzOverflow", "clip");
                        writer.WriteEndElement();
                    }
                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/lstStyle", "a");
                    writer.WriteEndElement();

                    writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/p", "a");
                    {
                        Action<string> writeParagraph = (string text) =>
                        {
                            writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/r", "a");
                            {
                                writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/rPr", "a");
                                {
                                    writer.WriteAttribute("lang", "en-US");
                                    // Run size is in hundredths of a point, so "1100" is 11
                                    // points.
                                    writer.WriteAttribute("sz", "1100");
                                    writer.WriteEndElement();
                                }
                                writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/t", "a");
                                {
                                    writer.WriteValue(text);
                                    writer.WriteEndElement();
                                }
                                writer.WriteEndElement();
                            }
                        };
                        // The first message is followed by two line breaks and then the second
                        // message, all in one paragraph.
                        string value = Utilities.GetString("LD_Fallback_ChartEx_Line1");
                        writeParagraph(value);
                        writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/br");
                        writer.WriteEndElement();
                        writer.WriteStartElement("http://purl.oclc.org/ooxml/drawingml/main/br");
                        writer.WriteEndElement();
                        string value2 = Utilities.GetString("LD_Fallback_ChartEx_Line2");
                        writeParagraph(value2);
                    }
                    writer.WriteEndElement(); // End of paragraph element
                }
                writer.WriteEndElement(); // End of text body element
            }
            writer.WriteEndElement(); // End of sp element
            writer.WriteEndElement(); // End of fallback element
        }

        #endregion // Member Functions
    }
}
