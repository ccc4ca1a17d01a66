/*
 * Round-trips extensibility XML parts without interpreting them. Load captures the part's bytes,
 * plus each internal related part that loaded as BinaryData, into a RoundTripControlData and
 * stores it through the subclass's ExtensibilityInfo. Save replays that stored data, recreating
 * the related parts before writing the XML bytes back. The save context is ignored throughout.
 */
using System;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class OfficeExtensibilityPartManagerBase : XmlPartManagerBase
    {
        protected OfficeExtensibilityPartManagerBase()
        {
        }

        public const string ContentTypeValue = "application/xml";

        #region Other methods

        /// <summary>
        /// Subclasses map this onto a document manager property. Load sets it and Save reads it.
        /// </summary>
        protected abstract RoundTripControlData ExtensibilityInfo { get; set; }

        #endregion // Methods

        #region PartManagerBase implementation

        public sealed override string ContentType
        {
            get
            {
                return ContentTypeValue;
            }
        }

        public sealed override bool IsNumbered
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Parts related from this one are each given a new RoundTripDataPartManager carrying their
        /// content type, target path and relationship type. That makes them load as BinaryData,
        /// which is the form the static RoundTripDataPartManager.Load collects.
        /// </summary>
        internal override PartManagerBase GetPreferredPartManager(IPackagePart part, IPackageRelationship relationship)
        {
            var targetPartPathUri = relationship.GetTargetPartPath();
            return new RoundTripDataPartManager(part.ContentType, targetPartPathUri.ToString(), relationship.RelationshipType, DocumentManager);
        }

        #endregion // PartManagerBase implementation

        #region IPartManager implementation

        public override WorkItem<object> Load()
        {
            var data = RoundTripDataPartManager.Load(DocumentManager, PartStream, ContentType);
            this.ExtensibilityInfo = data;
            return WorkItem.FromResult((object)data);
        }

        /// <summary>
        /// When nothing was loaded or assigned, the method returns null and writes nothing.
        /// </summary>
        public override WorkItem Save(object context)
        {
            var data = this.ExtensibilityInfo;

            if (data == null)
            {
                return null;
            }

            // Passing true makes each related part be recreated through its own
            // RoundTripDataPartManager, with its relationship type mapped to the document's
            // conformance class.
            return RoundTripDataPartManager.Save(data, DocumentManager, PartStream, true);
        }

        /// <summary>
        /// Throws if reached. The Save override above does all the writing without calling it.
        /// </summary>
        protected override WorkItem SaveCore(object context)
        {
            throw new InvalidOperationException();
        }

        #endregion // IPartManager implementation
    }
}
