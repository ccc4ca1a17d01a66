/*
 * Keeps package parts as raw bytes so they can be written back as they were read. As an instance,
 * it handles one such part: it loads it as BinaryData and saves BinaryData back, with the content
 * type, name and relationship type fixed at construction. The static Load gathers the active
 * part's bytes, plus each internal related part that loaded as BinaryData, into a
 * RoundTripControlData. The static Save recreates those related parts and then writes the stored
 * XML bytes to the given stream.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal class RoundTripDataPartManager : PartManagerBase
    {
        /// <summary>
        /// Built directly with new rather than from a shared Instance, with one object per
        /// preserved part.
        /// </summary>
        internal RoundTripDataPartManager(string contentType, string partName, string relationType, OfficeDocumentManager documentManager)
        {
            this._contentType = contentType;
            this._partName = partName;
            this._relationType = relationType;
            this._documentManager = documentManager;
        }

        private readonly string _contentType;
        private readonly string _partName;
        private readonly string _relationType;
        /// <summary>
        /// Separate from the base class's private field, so GetRelationshipType works even on an
        /// instance that was never cloned. The base DocumentManager property is still set only by
        /// CloneForSerialization.
        /// </summary>
        private OfficeDocumentManager _documentManager;

        #region Static methods

        /// <summary>
        /// Records the active part's URI and all of its bytes, labelled with the given content
        /// type. It then walks the active part's relationships to collect the related parts.
        /// </summary>
        [SuppressMessage("Microsoft.Reliability", "CA2000:Dispose objects before losing scope", Justification = "The object is returned from the method.")]
        public static RoundTripControlData Load(OfficeDocumentManager manager, Stream contentTypeStream, string contentType)
        {
            var allData = new RoundTripControlData(contentType, manager.ActivePart.Uri.ToString(), contentTypeStream.StreamToArray());
            
            foreach (var relationship in manager.ActivePart.GetRelationships())
            {
                // External targets have no part inside the package, so only internal relationships
                // are read.
                if (relationship.TargetMode == TargetMode.Internal)
                {
                    // GetPartData returns what the related part loaded. Only BinaryData results
                    // are kept, and anything else, or null, is skipped.
                    var data = manager.GetPartData(relationship) as BinaryData;
                    if (data != null)
                    {
                        var partTargetPath = relationship.GetTargetPartPath();
                        var targetPart = manager.GetPart(partTargetPath);
                        // Records everything needed to recreate the part later: its content type,
                        // the relationship id, its bytes, the relationship type and the target
                        // path.
                        allData.Relationships.Add(new RoundTripPartData
                                                      {
                                                          ContentType = targetPart.ContentType,
                                                          RelationshipId = relationship.Id,
                                                          Data = data,
                                                          RelationshipType = relationship.RelationshipType,
                                                          PartPath = partTargetPath.ToString()
                                                      });
                    }
                }
            }

            return allData;
        }

        /// <summary>
        /// Replays a RoundTripControlData. One part is created per stored relationship, reusing its
        /// id and path, and the XML bytes are written to contentTypeStream only in a continuation
        /// after those creations. For example, data holding two relationships creates two parts and
        /// then writes XmlData once.
        /// </summary>
        [SuppressMessage("Microsoft.Portability", "CA1903:UseOnlyApiFromTargetedFramework", MessageId = "System.Linq.Enumerable.Select``2(System.Collections.Generic.IEnumerable{``0},System.Func{``0,``1})", Justification = "This code path is only used when the .net framework is > 4")]
        [SuppressMessage("Microsoft.Globalization", "CA1309:UseOrdinalStringComparison", MessageId = "System.String.Equals(System.String)", Justification = "The contenttype string is not relevant.")]
        public static WorkItem Save(RoundTripControlData data, OfficeDocumentManager manager, Stream contentTypeStream, bool useRoundTripPartManager = false)
        {
            // With useRoundTripPartManager set, each part gets a new RoundTripDataPartManager
            // whose relationship type is first mapped to the manager's conformance class, falling
            // back to the stored URI when the mapping gives null. Otherwise CreatePart takes the
            // content type and path directly, and the empty continuation discards its result.
            return data.Relationships.ForEach(partData => useRoundTripPartManager
                                                              ? manager.CreatePart(
                                                                    new RoundTripDataPartManager(partData.ContentType,
                                                                                                 partData.PartPath,
                                                                                                 manager.GetTargetRelationshipType(manager.Conformance, partData.RelationshipType) ?? partData.RelationshipType,
                                                                                                 manager),
                                                                    partData.Data,
                                                                    partData.RelationshipId)
                                                              : manager.CreatePart(partData.ContentType, partData.PartPath, partData.Data, partData.RelationshipId)
                                                                       .Then(t => { }))
                      .Then(() => contentTypeStream.Write(data.XmlData, 0, data.XmlData.Length));
        }

        #endregion // Static methods

        #region PartManagerBase

        /// <summary>
        /// Reads the entire stream into one array. This BinaryData is the form the static Load
        /// keeps.
        /// </summary>
        public override WorkItem<object> Load()
        {
            return WorkItem.FromResult((object)new BinaryData(PartStream.StreamToArray()));
        }

        [SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "0", Justification = "The argument is nullchecked.")]
        public override WorkItem Save(object context)
        {
            // Only BinaryData is written. Anything else, including null, leaves the stream
            // untouched and returns null.
            var data = context as BinaryData;

            if (data == null)
            {
                return null;
            }

            this.PartStream.Write(data.Buffer, 0, data.Buffer.Length);
            return null;
        }

        /// <summary>
        /// Returns the stored path whatever the application.
        /// </summary>
        public override string GetPartName(OfficeApplication application)
        {
            return this._partName;
        }

        public override string GetRelationshipType(ST_ConformanceClass conformance)
        {
            // Asks the document manager to map the stored relationship type to the requested
            // conformance class.
            return this._documentManager.GetTargetRelationshipType(conformance, this._relationType);
        }

        public override string ContentType
        {
            get { return this._contentType; }
        }

        /// <summary>
        /// False, because each instance holds one exact part path.
        /// </summary>
        public override bool IsNumbered
        {
            get { return false; }
        }

        #endregion // PartManagerBase
    }
}
