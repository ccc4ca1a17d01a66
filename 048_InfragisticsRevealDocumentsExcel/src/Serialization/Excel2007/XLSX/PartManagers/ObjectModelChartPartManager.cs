/*
 * Loads and saves chart parts while keeping the original bytes for a round trip. Load first
 * snapshots the part, its user-shape, color-style and style parts and its image relationships into
 * an Excel2007ChartData on the document manager. It then lets the base ChartPartManager parse the
 * part. If parsing fails on a chartex chartSpace root, the snapshot is dropped and
 * ObjectModelChartExPartManager loads the part instead. Save either writes the snapshot and its
 * related parts back, or falls to the base save path, where SaveCore serializes the WorksheetChart
 * with ChartSerializer.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;

using System;
using System.Collections.Generic;
using System.IO;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    internal sealed class ObjectModelChartPartManager : ChartPartManager
    {
        public static readonly ObjectModelChartPartManager Instance = new ObjectModelChartPartManager();

        private ObjectModelChartPartManager()
        {
            // The constructor only runs for the static Instance, so element callbacks are
            // registered on that shared object.
            ChartDeserializer.RegisterElementCallbacks(this);
        }

        protected override WorkItem SaveCore(object context)
        {
            WorksheetChart worksheetChart = context as WorksheetChart;

            ObjectModelExcelDocumentManager documentManager = this.ExcelDocumentManager;
            // Expects a WorksheetChart context; the serializer is built around the chart's sheet.
            ChartSerializer serializer = new ChartSerializer(worksheetChart.Sheet);
            serializer.Save(worksheetChart, this, this.ExcelDocumentManager.SaveManager, this.XmlWriteManager);

            return null;
        }

        protected override WorkItem<object> LoadCore()
        {
            return base.LoadCore();
        }

        public override WorkItem<object> Load()
        {
            ObjectModelExcelDocumentManager docManager = this.ExcelDocumentManager;

            byte[] data = null;
            // The snapshot is taken before base.Load so the raw bytes exist for a later verbatim
            // save; data receives the same bytes in case the stream must be rebuilt.
            docManager.Excel2007ChartData = CreateExcel2007ChartData(this.PartStream, docManager, out data);

            // Restore the part stream so the base class can read the part again.
            if (this.PartStream.CanSeek)
                this.PartStream.Position = 0;
            else
                this.PartStream = new MemoryStream(data);

            // The failure handler sets this flag and the continuation reads it, so both lambdas
            // share it through closure capture.
            bool isChartEx = false;
            return Async.Try<InvalidXLSXElementException, object>(
                () => base.Load(),
                ex =>
                {
                    // A failed parse clears the snapshot so the failed chart's bytes are not left
                    // on the document manager.
                    docManager.Excel2007ChartData = null;

                    // Only a chartex chartSpace root sets isChartEx; any other invalid element
                    // name leaves it false.
                    string rootElementName = ex.ElementName;
                    if (rootElementName == "http://schemas.microsoft.com/office/drawing/2014/chartex/chartSpace")
                        isChartEx = true;
                },
                null)
            .Then<object, object>(r =>
            {
                // A ChartEx part is loaded again by the ChartEx part manager.
                if (isChartEx)
                {
                    // The part is reopened from the active part as a fresh read stream and given
                    // to a clone of the shared ChartEx manager bound to this document manager.
                    return Async.Using<Stream, object>(docManager.ActivePart.GetStream(FileMode.Open, FileAccess.Read), stream =>
                    {
                        PartManagerBase chartExPartManager = ObjectModelChartExPartManager.Instance.CloneForSerialization(docManager, stream);
                        return chartExPartManager.Load();
                    });
                }

                // Without a ChartEx root, the base load's result passes through unchanged.
                return WorkItem.FromResult<object>(r.GetResult());
            }, WorkItemContinuationType.OnSuccess);
        }

        public override WorkItem Save(object context)
        {
            WorksheetChart chart = context as WorksheetChart;
            if (chart == null)
                return null;

            bool shouldRoundTripChartPart = chart.ShouldRoundTripChartPart;
            Excel2007ChartData data = chart.Excel2007RoundTripData;
            // A requested round trip with no snapshot, or with a snapshot whose Data is null,
            // writes nothing and returns null. Without a round trip, the snapshot is not used and
            // base.Save runs.
            if (data == null)
            {
                if (shouldRoundTripChartPart)
                    return null;
            }
            else if (data.Data == null)
            {
                if (shouldRoundTripChartPart)
                    return null;
            }

            ObjectModelExcelDocumentManager docManager = this.ExcelDocumentManager;
            if (shouldRoundTripChartPart)
            {
                this.PartStream.Write(data.Data.Buffer, 0, data.Data.Buffer.Length);

                // Each related part is created only if it was captured on load, and each step
                // starts only after the previous one succeeds: user shape, then color style, then
                // style, then images. Each related part manager receives the whole
                // Excel2007ChartData and writes its own tuple.
                return Async.If(data.UserShape != null, () =>
                {
                    return docManager.CreatePart(ObjectModelChartUserShapePartManager.Instance, data, data.UserShape.Item1);
                }).Then(() =>
                {
                    return Async.If(data.ColorStyle != null, () =>
                    {
                        return docManager.CreatePart(ObjectModelChartColorStylePartManager.Instance, data, data.ColorStyle.Item1);
                    });
                }, WorkItemContinuationType.OnSuccess)
                .Then(() =>
                {
                    return Async.If(data.Style != null, () =>
                    {
                        return docManager.CreatePart(ObjectModelChartStylePartManager.Instance, data, data.Style.Item1);
                    });
                }, WorkItemContinuationType.OnSuccess)
                .Then(() =>
                {
                    if (data.ImageRels == null)
                        return null;

                    // Each captured image becomes an image part built from its ImageData, with the
                    // original relationship Id passed along.
                    return Async.ForEach(data.ImageRels, tuple => docManager.CreateImagePart(tuple.Item2, tuple.Item1.Id));
                }, WorkItemContinuationType.OnSuccess);
            }

            return base.Save(context);
        }

        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(PartManagerBase partManager)
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }

        public Serialization.XLSX.ChartStyle.CT_ChartStyle CurrentChartStyle { get; private set; }

        public Serialization.XLSX.ChartStyle.CT_ColorStyle CurrentChartColorStyle { get; private set; }

        /// <summary>
        /// Builds the round-trip snapshot of the active chart part from the full stream bytes and
        /// the part's relationships. An image is collected only when its relationship type matches
        /// the image type for the document's conformance and its part data is ImageData.
        /// </summary>
        internal static Excel2007ChartData CreateExcel2007ChartData(Stream partStream, ObjectModelExcelDocumentManager docManager, out byte[] data)
        {
            data = partStream.StreamToArray();
            Excel2007ChartData excel2007Data = new Excel2007ChartData();
            excel2007Data.Data = new BinaryData(data);

            excel2007Data.UserShape = docManager.GetRelationshipDataFromActivePart<BinaryData>(ObjectModelChartUserShapePartManager.Instance);
            excel2007Data.ColorStyle = docManager.GetRelationshipDataFromActivePart<BinaryData>(ObjectModelChartColorStylePartManager.Instance);
            excel2007Data.Style = docManager.GetRelationshipDataFromActivePart<BinaryData>(ObjectModelChartStylePartManager.Instance);

            string imageRelType = ImagePartManagerBase.GetImageRelationshipType(docManager.Conformance);
            IEnumerable<IPackageRelationship> rels = docManager.ActivePart.GetRelationships();
            foreach (IPackageRelationship rel in rels)
            {
                if (rel.RelationshipType == imageRelType)
                {
                    ImageData image = docManager.GetPartData(rel) as ImageData;
                    if (image != null)
                    {
                        // The list is created on first use, so a chart with no qualifying images
                        // keeps ImageRels null, which Save checks before creating image parts.
                        if (excel2007Data.ImageRels == null)
                            excel2007Data.ImageRels = new List<Tuple<IPackageRelationship, ImageData>>();

                        excel2007Data.ImageRels.Add(Tuple.Create(rel, image));
                    }
                }
            }

            return excel2007Data;
        }
    }
}
