/*
 * Root of the part managers. Each subclass describes one kind of package part: its content type,
 * its name per application, its relationship type per conformance class and whether it is
 * numbered. It moves that part's content through Load and Save. Instances act as prototypes:
 * CloneForSerialization makes a working copy bound to a document manager and a part stream, and it
 * is the only place DocumentManager gets set. Virtual hooks let a manager pick managers for
 * related parts, state load ordering and react after loading.
 */
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.IO;

using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class PartManagerBase
    {
        protected PartManagerBase()
        {
        }

        /// <summary>
        /// This field is private and assigned only in CloneForSerialization, so on a prototype it
        /// stays null.
        /// </summary>
        private OfficeDocumentManager _documentManager;
        private Stream _partStream;

        #region Other methods

        public PartManagerBase CloneForSerialization(OfficeDocumentManager documentManager, Stream partStream)
        {
            // MemberwiseClone is a shallow copy, so subclass fields keep the prototype's
            // references while the two fields below are replaced.
            var clone = (PartManagerBase)this.MemberwiseClone();

            clone._partStream = partStream;
            clone._documentManager = documentManager;
            // Runs after both fields are assigned, so an override of InitializeForSerialization
            // can already use DocumentManager and PartStream.
            clone.InitializeForSerialization();

            return clone;
        }

        public virtual Dictionary<PartManagerBase, int> CreateTargetLoadPriorityDictionary()
        {
            return null;
        }

        /// <summary>
        /// Null by default. OfficeExtensibilityPartManagerBase overrides it to return a
        /// RoundTripDataPartManager for each related part.
        /// </summary>
        internal virtual PartManagerBase GetPreferredPartManager(IPackagePart part, IPackageRelationship relationship)
        {
            return null;
        }

        protected virtual void InitializeForSerialization()
        {
        }

        public virtual void OnPartAndRelationshipsLoaded()
        {
        }

        /// <summary>
        /// False by default, so a manager states no ordering against its target unless it overrides
        /// this.
        /// </summary>
        public virtual bool ShouldBeLoadedBeforeTarget(PartManagerBase targetPartManagerPrototype)
        {
            return false;
        }

        #endregion // Other methods

        #region Properties

        public OfficeDocumentManager DocumentManager
        {
            get
            {
                return _documentManager;
            }
        }

        [SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "0", Justification = "The argument is nullchecked.")]
        public abstract string GetPartName(OfficeApplication application);
        public abstract string GetRelationshipType(ST_ConformanceClass conformance);

        /// <summary>
        /// True by default. ImagePartManagerBase overrides it to return false.
        /// </summary>
        public virtual bool NumberedPartsConsiderExtensionWhenDeterminingUniqueness
        {
            get
            {
                return true;
            }
        }

        public Stream PartStream
        {
            get
            {
                return _partStream;
            }
            // The setter is protected, so beyond cloning only subclasses can replace the stream.
            protected set
            {
                _partStream = value;
            }
        }

        public abstract string ContentType { get; }

        #region Abstract properties

        /// <summary>
        /// In these files it is true for image, theme, printer settings and VML drawing parts, and
        /// false for parts with one fixed name.
        /// </summary>
        public abstract bool IsNumbered { get; }

        #endregion // Abstract properties

        #endregion // Properties

        #region IPartManager implementation

        [SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "0", Justification = "The argument is nullchecked.")]
        public abstract WorkItem<object> Load();

        [SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "0", Justification = "The value is nullchecked.")]
        public abstract WorkItem Save(object context);

        #endregion // IPartManager implementation
    }
}
