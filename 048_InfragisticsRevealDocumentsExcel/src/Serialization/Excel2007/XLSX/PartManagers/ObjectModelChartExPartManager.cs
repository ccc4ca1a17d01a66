/*
 * Loads and saves extended chart (chartEx) parts of a workbook package. On load, the raw part
 * bytes are captured into round-trip chart data on the document manager, and the stream is rewound
 * or replaced so the base loader can read it again. On save, a chart either writes its captured
 * bytes as they are or is serialized by SaveCore through ChartExSerializer. Creation of its
 * related user shape, color style, chart style and image parts is then chained. Charts that
 * request no round-tripping get default color and chart style parts instead, drawn from state
 * cached on the single shared instance.
 */
using System;
using System.IO;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.ChartStyle;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;


namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Manages chart parts for ExcelWorkbook.Save.
    /// </summary>
    internal sealed class ObjectModelChartExPartManager : ChartExPartManager
    {
        /// <summary>
        /// Cached default styles and the next chart style id; they live as long as the static
        /// Instance, so they are shared by every save.
        /// </summary>
        private CT_ChartStyle _defaultChartStyle;
        private CT_ColorStyle _defaultColorStyle;
        /// <summary>
        /// Starts at 100 and grows by one on each read of DefaultChartStyle.
        /// </summary>
        private uint _chartStyleId = 100;

        private ObjectModelChartExPartManager()
        {
            // Runs once, because the constructor is private and only the static Instance is
            // created.
            ChartExDeserializer.RegisterElementCallbacks( this );
        }

        /// <summary>
        /// The singleton static instance of the manager class
        /// </summary>
        public static readonly ObjectModelChartExPartManager Instance = new ObjectModelChartExPartManager();

        /// <summary>
        /// Saves content to an XML Document
        /// </summary>
        /// <param name="context">An object identifying the contents of the part
        /// </param>
        /// <returns>Starts the save process for this part
        /// </returns>
        protected override WorkItem SaveCore( object context )
        {
            // The context is expected to be a WorksheetChart; its Sheet is passed to the
            // serializer.
            WorksheetChart chart = context as WorksheetChart;
            ObjectModelExcelDocumentManager manager = this.ExcelDocumentManager;
            ChartExSerializer chartExSerializer = new ChartExSerializer( chart.Sheet );
            chartExSerializer.Save( chart, this, this.ExcelDocumentManager.SaveManager, this.XmlWriteManager );
            // Returns null, so there is no pending work item and the part is written before this
            // method returns.
            return null;
        }

        /// <summary>
        /// Called as part of the Load flow of processing, this
        /// method loads the xml content of an xml part asynchronously.
        /// </summary>
        protected override WorkItem<object> LoadCore()
        {
            return base.LoadCore();
        }

        /// <summary>
        /// Starts the load etc.
        /// </summary>
        /// <returns>WorkItem</returns>
        public override WorkItem<object> Load()
        {
            ObjectModelExcelDocumentManager docManager = this.ExcelDocumentManager;
            byte[] data = null;
            // Reading the chart data consumes PartStream and also hands back its bytes through
            // data, which is needed below when the stream cannot be rewound.
            docManager.Excel2007ChartData = ObjectModelChartPartManager.CreateExcel2007ChartData( this.PartStream, docManager, out data );

            // base.Load must read the part from its start: a seekable stream is rewound, otherwise
            // it is replaced by a MemoryStream over the captured bytes.
            if ( this.PartStream.CanSeek )
            {
                this.PartStream.Position = 0;
            }
            else
            {
                this.PartStream = new MemoryStream( data );
            }

            return base.Load();
        }

        /// <summary>
        /// Starts the save etc.
        /// </summary>
        /// <param name="context">object</param>
        /// <returns></returns>
        public override WorkItem Save( object context )
        {
            WorksheetChart chart = context as WorksheetChart;
            // A non-chart or null context saves nothing.
            if (chart == null)
            {
                return null;
            }

            bool shouldRoundTripChart = chart.ShouldRoundTripChartPart;
            bool shouldRoundTripStyles = chart.ShouldRoundTripChartStyles;
            Excel2007ChartData excel2007ChartData = chart.Excel2007RoundTripData;
            // Without captured data, a chart that asks to round-trip its part has no bytes to
            // write, so the save is skipped.
            if (excel2007ChartData == null)
            {
                if (shouldRoundTripChart)
                {
                    return null;
                }
            }

            // The Data can now be null if the GraphicFrameData could not be deserialized.
            if (excel2007ChartData != null && excel2007ChartData.Data == null)
            {
                if (shouldRoundTripChart)
                {
                    return null;
                }
            }

            ObjectModelExcelDocumentManager docManager = this.ExcelDocumentManager;

            // Either flag takes the round-trip path; for example, round-tripping styles alone
            // still serializes the chart through base.Save but reuses the captured style parts.
            if (shouldRoundTripChart || shouldRoundTripStyles)
            {
                WorkItem chartPartWorkItem = null;
                if (shouldRoundTripChart)
                {
                    // Writes the captured part bytes verbatim instead of serializing the chart.
                    this.PartStream.Write(excel2007ChartData.Data.Buffer, 0, excel2007ChartData.Data.Buffer.Length);
                }
                else
                {
                    // The base save is started here but is joined into the chain only after the
                    // user shape part.
                    chartPartWorkItem = base.Save(context);
                }

                // Related parts are created in a fixed order: user shape, then the chart part work
                // item, color style, chart style and finally images; each step is skipped when its
                // data is null.
                return Async.If(excel2007ChartData.UserShape != null, delegate()
                {
                    return docManager.CreatePart(ObjectModelChartUserShapePartManager.Instance, excel2007ChartData, excel2007ChartData.UserShape.Item1);
                })
                .Then(delegate()
                {
                    return Async.If(chartPartWorkItem != null, delegate()
                    {
                        return chartPartWorkItem;
                    });
                })
                .Then(delegate()
                {
                    return Async.If(excel2007ChartData.ColorStyle != null, delegate()
                    {
                        return docManager.CreatePart(ObjectModelChartColorStylePartManager.Instance, excel2007ChartData, excel2007ChartData.ColorStyle.Item1);
                    });
                })
                .Then(delegate()
                {
                    return Async.If(excel2007ChartData.Style != null, delegate()
                    {
                        return docManager.CreatePart(ObjectModelChartStylePartManager.Instance, excel2007ChartData, excel2007ChartData.Style.Item1);
                    });
                })
                .Then(delegate()
                {
                    // Returning null ends the chain without creating image parts.
                    if (excel2007ChartData.ImageRels == null)
                    {
                        return null;
                    }
                    return Async.ForEach(excel2007ChartData.ImageRels, (Tuple<IPackageRelationship, ImageData> tuple) =>
                    {
                        // Each image part keeps the Id of its captured relationship.
                        return docManager.CreateImagePart(tuple.Item2, tuple.Item1.Id);
                    });
                });
                //If there is no rounttrip data continue with dummy chart styling
            }
            else
            {
                // Without round-trip data, the chart is serialized and then given default color
                // and chart style parts, in that order.
                return base.Save(context)
                        .Then(() =>
                        {
                            // Create the DummyColorStyle (default style) content
                            CT_ColorStyle dummyColorStyle = this.DefaultColorStyle;

                            return this.ExcelDocumentManager.CreatePart(ObjectModelChartColorStylePartManager.Instance, dummyColorStyle);
                        }).Then(() =>
                        {
                            // Create the DummyChartStyle (default style) content
                            CT_ChartStyle dummyChartStyle = this.DefaultChartStyle;

                            // The default style object is shared and cached, so this data label
                            // fill setting stays on it until the next chart sets it again.
                            dummyChartStyle.SetDataLabelTextFill(chart.ChartType);

                            return this.ExcelDocumentManager.CreatePart(ObjectModelChartStylePartManager.Instance, dummyChartStyle);
                        });
            }
        }
        public CT_ChartStyle DefaultChartStyle
        {
            get
            {
                if ( this._defaultChartStyle == null )
                {
                    // Created once and then reused for every chart saved.
                    this._defaultChartStyle = CT_ChartStyle.CreateDefault();
                }

                // Each read stamps a new id on the same object: the first read gives 100 and the
                // second gives 101. The counter is never reset.
                this._defaultChartStyle.Id = this._chartStyleId;
                this._chartStyleId++;

                return this._defaultChartStyle;
            }
        }
        public CT_ColorStyle DefaultColorStyle
        {
            get
            {
                if ( this._defaultColorStyle == null )
                {
                    this._defaultColorStyle = CT_ColorStyle.CreateDefault();
                }

                // Unlike the chart style, the color style gets no id and is returned unchanged
                // each time.
                return this._defaultColorStyle;
            }
        }
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get
            {
                return GetExcelDocumentManager( this );
            }
        }
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager( PartManagerBase partManager )
        {
            // A direct cast, so a DocumentManager of any other type raises InvalidCastException.
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }

        public CT_ChartSpaceEx CurrentChartSpace
        {
            get;
            private set;
        }
    }
}
