/*
 * Reads and writes an Office Open XML package by walking its relationship graph. Loading starts
 * from the package-level relationships and recurses: each internal target part is matched to a
 * registered part manager prototype by content type or relationship type, a clone of it reads the
 * part's stream, and the data it returns is stored under the part's path. Saving runs the derived
 * class's SaveCore, which uses CreatePart to add a relationship from the current active part and
 * then write the new part through a cloned manager. The active part, the parent-part stack and a
 * stack of per-part relationship counters are shared state that each nested load or create sets
 * and restores, so relationship lookups and new relationship ids refer to the part being processed
 * at that moment. Initialize registers namespaces and settles conformance; Load and Save both call
 * it before doing their work.
 */
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;
using System.IO;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Abstract base: derived classes supply conformance detection, the save logic, the drawing
    /// namespace and the application kind. RegisterPartManagerPrototype is protected and is not
    /// called in this class, so the prototypes that drive loading and part creation come from
    /// derived classes.
    /// </summary>
    [SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling", Justification = "Only slightly more dependencies than OoxmlDocumentManagerBase")]
    internal abstract class OfficeDocumentManager : IDisposable
    {
        /// <summary>
        /// Hyperlink relationship types for the transitional and strict conformance classes;
        /// GetHyperlinkRelationshipType picks one, and relationships of the chosen type are skipped
        /// when loading parts.
        /// </summary>
        private const string HyperlinkRelationshipTypeValueTransitional = @"http://schemas.openxmlformats.org/officeDocument/2006/relationships/hyperlink";
        private const string HyperlinkRelationshipTypeValueStrict = @"http://purl.oclc.org/ooxml/officeDocument/relationships/hyperlink";
        /// <summary>
        /// Joined with a 1-based counter by GenerateRelationshipId, giving ids such as "rId3".
        /// </summary>
        public const string RelationshipIdPrefix = "rId";

        /// <summary>
        /// Part whose relationships are read and created; null means the package root, and every
        /// relationship helper branches on that.
        /// </summary>
        IPackagePart _activePart;
        /// <summary>
        /// Null until set by the constructor, UpdateConformance or Initialize; while null, the
        /// Conformance property reports transitional.
        /// </summary>
        ST_ConformanceClass? _conformance;
        readonly bool _isLoading;
        /// <summary>
        /// Part URIs already visited by LoadPart; the HashSet.Add result stops a part from being
        /// loaded twice and ends recursion on cyclic relationships.
        /// </summary>
        readonly HashSet<string> _loadedPartPaths;
        /// <summary>
        /// Holds the ancestors of the part being loaded or created; pushes and pops are paired in
        /// finally blocks.
        /// </summary>
        Stack<IPackagePart> _parentPartStack;
        /// <summary>
        /// Data per part path: CreatePart records the save context and LoadPart records the result
        /// of the manager's Load; GetPartData and GetPartUri read it.
        /// </summary>
        readonly Dictionary<string, object> _partDataByPath;
        /// <summary>
        /// One counter per part currently being written, so ids restart at rId1 inside each new
        /// part; the bottom entry, pushed in the constructor, counts package-root relationships.
        /// </summary>
        readonly Stack<PartRelationshipCounter> _partRelationshipCounters;
        /// <summary>
        /// Each definition is stored under both its strict and transitional URIs, so either form
        /// finds it.
        /// </summary>
        readonly Dictionary<string, XmlNamespaceDefinitionBase> _registeredNamespacesByNamespceUri;
        /// <summary>
        /// Only prototypes registered as the default for their content type land here, plus the
        /// image/jpg alias.
        /// </summary>
        readonly Dictionary<string, PartManagerBase> _registeredPartManagerPrototypesByContentType;
        /// <summary>
        /// Keyed by the relationship type for the conformance in effect at registration; changing
        /// conformance later does not rekey this map.
        /// </summary>
        readonly Dictionary<string, PartManagerBase> _registeredPartManagerPrototypesByRelationshipType;
        /// <summary>
        /// Last ThemePartManager registered; LoadCore uses it to load a default theme part that no
        /// relationship reached.
        /// </summary>
        ThemePartManager _themePartManagerPrototype;
        IPackage _zipPackage;
        readonly Stream _zipPackageStream;

        /// <summary>
        /// When either extensibility field is non-null at the end of Save, a matching extensibility
        /// part is created.
        /// </summary>
        internal RoundTripControlData Office2007Extensibility;
        internal RoundTripControlData Office2010Extensibility;
        /// <summary>
        /// Completed in both constructor branches; Load and Save chain their work onto it.
        /// </summary>
        internal readonly WorkItem InitializationWorkItem;

        protected OfficeDocumentManager(IPackageFactory packageFactory, Stream stream, bool isLoading, ST_ConformanceClass? conformance)
        {
            _loadedPartPaths = new HashSet<string>();
            _parentPartStack = new Stack<IPackagePart>();
            _partDataByPath = new Dictionary<string, object>();
            _partRelationshipCounters = new Stack<PartRelationshipCounter>();
            // Bottom counter for relationships created at package level, when no part is active.
            _partRelationshipCounters.Push(new PartRelationshipCounter());
            _registeredNamespacesByNamespceUri = new Dictionary<string, XmlNamespaceDefinitionBase>();
            _registeredPartManagerPrototypesByContentType = new Dictionary<string, PartManagerBase>();
            _registeredPartManagerPrototypesByRelationshipType = new Dictionary<string, PartManagerBase>();

            _conformance = conformance;
            _isLoading = isLoading;

            _zipPackageStream = stream;
            // With no factory or no stream, no package is opened and _zipPackage stays null.
            if (packageFactory != null && _zipPackageStream != null)
            {
                // Loading opens the existing package; saving creates a new one in the stream.
                _zipPackage = packageFactory.Open(_zipPackageStream, _isLoading ? FileMode.Open : FileMode.Create);
                this.InitializationWorkItem = WorkItem.FromResult((object)null);
            }
            else
            {
                this.InitializationWorkItem = WorkItem.FromResult((object)null);
            }
        }

        /// <summary>
        /// Finalizer path: disposes the package without the managed-disposal flag.
        /// </summary>
        ~OfficeDocumentManager()
        {
            Dispose(false);
        }

        /// <summary>
        /// Explicit interface implementation, so callers must cast to IDisposable to dispose.
        /// </summary>
        void IDisposable.Dispose()
        {
            // Suppresses finalization before disposing, so the finalizer will not call
            // Dispose(false) again afterwards.
            GC.SuppressFinalize(this);
            Dispose(true);
        }

        /// <summary>
        /// Create a relative relationship using specified <paramref name="targetUri"/> relative to path of <see cref="ActivePart"/>.
        /// Use this method when adding a relationship to a <b>part</b>.
        /// </summary>
        public string CreateInternalRelationship(Uri targetUri, PartManagerBase targetPartManager)
        {
            // Relationship type is taken from the target prototype for the current conformance.
            return CreateInternalRelationship(targetUri, targetPartManager.GetRelationshipType(Conformance));
        }

        /// <summary>
        /// Create a relative relationship using specified <paramref name="targetUri"/> relative to path of <see cref="ActivePart"/>.
        /// Use this method when adding a relationship to a <b>part</b>.
        /// </summary>
        public string CreateInternalRelationship(Uri targetUri, string relationshipType)
        {
            return CreateRelationship(targetUri, relationshipType, RelationshipTargetMode.Internal, null);
        }

        public string CreateExternalRelationship(Uri targetUri, string relationshipType)
        {
            return CreateRelationship(targetUri, relationshipType, RelationshipTargetMode.External, null);
        }
        /// <summary>
        /// Addresses that parse as a URI take the Uri overload; otherwise the raw string is passed
        /// as an unparsed external target.
        /// </summary>
        public string CreateExternalRelationship(string targetAddress, string relationshipType)
        {
            Uri targetUri;
            if (UriUtilities.TryCreateRelativeOrAbsoluteURI(targetAddress, out targetUri))
                return CreateExternalRelationship(targetUri, relationshipType);

            // CreateRelationship hands this raw address to the active part when it implements
            // IPackagePartEx.
            return CreateRelationship(null, relationshipType, RelationshipTargetMode.External, targetAddress);
        }

        /// <summary>
        /// Create a relative part using the specified <paramref name="partManagerPrototype"/>.
        /// If <paramref name="partManagerPrototype"/>.IsNumbered is true, then the name of the new part will be determined
        /// by checking whether <paramref name="partManagerPrototype"/>.GetPartName() is in use.  If it's in use, the method
        /// will use whether <paramref name="partManagerPrototype"/>.NumberedPartsConsiderExtensionWhenDeterminingUniqueness
        /// is true to determine where to append the numeric value.
        /// </summary>
        public WorkItem<Tuple<Uri, string>> CreatePart(PartManagerBase partManagerPrototype, object context = null, string preferredRelationshipId = null)
        {
            // Base name comes from the prototype for this application.
            var partBasePath = partManagerPrototype.GetPartName(this.Application);
            // Numbered parts always get a numeric suffix starting at 1; with no collision, a base
            // name like /a/sheet.xml becomes /a/sheet1.xml, and if that exists, /a/sheet2.xml. The
            // negation turns the prototype's flag into GetNumberedPartName's ignore-extension
            // argument.
            if (partManagerPrototype.IsNumbered)
            {
                // If IsNumbered is true and partBasePath is the same as partManagerPrototype.GetPartName(),
                // then we should have gotten a new name here.
                partBasePath = GetNumberedPartName(partBasePath, !partManagerPrototype.NumberedPartsConsiderExtensionWhenDeterminingUniqueness);
            }
            return CreatePart(partManagerPrototype, partBasePath, context, preferredRelationshipId);
        }
        /// <summary>
        /// Adds the relationship from the active part first, then writes the new part with its own
        /// active-part context; returns the part URI and the relationship id.
        /// </summary>
        WorkItem<Tuple<Uri, string>> CreatePart(PartManagerBase partManagerPrototype, string partPath, object context = null, string preferredRelationshipId = null)
        {
            string relationshipId;
            var partName = UriUtilities.CreateRelativeOrAbsoluteURI(partPath);

            // A preferred id is used only when no existing relationship of the active part already
            // has it; otherwise the next generated id is used.
            if (preferredRelationshipId != null && IsRelationshipIdAvailable(preferredRelationshipId))
            {
                relationshipId = preferredRelationshipId;
                // This overload still increments the counter, so generated ids that follow also
                // advance past this relationship.
                CreateRelationship(partName, partManagerPrototype.GetRelationshipType(this.Conformance), RelationshipTargetMode.Internal, relationshipId, null /* external target */);
            }
            else
            {
                relationshipId = CreateRelationship(partName, partManagerPrototype.GetRelationshipType(this.Conformance), RelationshipTargetMode.Internal);
            }
            // Captured before the async work so the finally block can restore it on success or
            // failure.
            var lastActivePart = _activePart;

            return Async.Try(
                () =>
                {
                    if (lastActivePart != null)
                    {
                        // The previous active part becomes the parent of the new part while it is
                        // written.
                        _parentPartStack.Push(lastActivePart);
                    }
                    var part = _zipPackage.CreatePart(partName, partManagerPrototype.ContentType);
                    _activePart = part;
                    // A fresh counter makes relationships created by the new part's manager start
                    // again at rId1 within that part.
                    _partRelationshipCounters.Push(new PartRelationshipCounter());
                    return Async.Using(part.GetStream(FileMode.Create, FileAccess.Write),
                        stream =>
                    {
                        // A clone bound to this manager and the write stream does the
                        // serialization; the prototype itself is not written through.
                        var partManager = partManagerPrototype.CloneForSerialization(this, stream);
                        return partManager.Save(context);
                    })
                        .Then(()=>
                        {
                            // Pops the counter pushed above, returning id generation to the
                            // enclosing part.
                            _partRelationshipCounters.Pop();
                            // Dictionary.Add throws if this path already has data, so each part
                            // path can be created only once per manager.
                            _partDataByPath.Add(partPath, context);
                        });}
                , finally_: () =>
                {
                    // Runs on success or failure, undoing the parent push and restoring the
                    // previous active part.
                    if (lastActivePart != null)
                    {
                        _parentPartStack.Pop();
                    }
                    _activePart = lastActivePart;
                }
            ).Then(() =>
            {
                // Returns the part URI with the relationship id that points to it from the
                // previous active part.
                return Tuple.Create(partName, relationshipId);
            });
        }

        /// <summary>
        /// Creates a part using the <see cref="PartManagerBase"/> that is registered when
        /// <see cref="RegisterPartManagerPrototype"/> is called with the specified <paramref name="contentType"/>.
        /// </summary>
        public WorkItem<Tuple<Uri, string>> CreatePart(string contentType, string partPath, object context = null, string preferredRelationshipId = null)
        {
            // Both a null path and an unregistered content type return null instead of a work
            // item, so callers must check for null before chaining.
            if (partPath == null)
            {
                return null;
            }

            var partManagerPrototype = GetPartManagerPrototypeForContentType(contentType);

            if (partManagerPrototype == null)
            {
                return null;
            }

            return CreatePart(partManagerPrototype, partPath, context, preferredRelationshipId);
        }

        /// <summary>
        /// Null when there is no stream; otherwise the file name Utilities derives from the stream.
        /// </summary>
        public string GetLocalPath()
        {
            if (_zipPackageStream == null)
                return null;
            return Utilities.GetFileName(_zipPackageStream);
        }

        public XmlNamespaceDefinitionBase GetNamespaceDefinition(string namespaceUri)
        {
            XmlNamespaceDefinitionBase result;
            _registeredNamespacesByNamespceUri.TryGetValue(namespaceUri, out result);
            return result;
        }

        public IPackagePart GetPart(Uri absolutePartPath)
        {
            return ZipPackage.GetPart(absolutePartPath);
        }

        public object GetPartData(IPackagePart part)
        {
            return GetPartData(part.Uri.ToString());
        }

        public object GetPartData(IPackageRelationship relationship)
        {
            // Resolves the relationship's target part path and returns the data stored for that
            // part.
            var sourcePartPath = PackageUtilities.GetTargetPartPath(relationship).OriginalString;
            return GetPartData(sourcePartPath);
        }

        /// <summary>
        /// Linear scan using Object.Equals; returns the first matching path, or null when no part
        /// has this data.
        /// </summary>
        public Uri GetPartUri(object data)
        {
            foreach (var kvp in _partDataByPath)
            {
                if (Object.Equals(kvp.Value, data))
                {
                    return UriUtilities.CreateRelativeOrAbsoluteURI(kvp.Key);
                }
            }
            return null;
        }

        /// <summary>
        /// If the relationshipId refers to a relationship that turns out to be an external hyperlink, the data that is
        /// returned by this method is a string representing that external URI
        /// </summary>
        public object GetRelationshipDataFromActivePart(string relationshipId)
        {
            // Looks in the active part's relationships, or the package's relationships when no
            // part is active.
            var relationship = GetRelationshipFromActivePart(relationshipId);

            if (relationship == null)
            {
                return null;
            }

            // External targets return their address; internal targets return the data stored for
            // the target part.
            if (relationship.TargetMode == RelationshipTargetMode.External)
            {
                // prefer to return implementation of IInvalidPackageRelationshipTarget.TargetString and
                // not Uri because some implementations of IPackageRelationship creating Uri by
                // Uri.Scheme with some invalid badly formatted URI's (i.e. '-sb1257885103q8jwb')
                // through that into exception.
                if (relationship is IInvalidPackageRelationshipTarget)
                    return ((IInvalidPackageRelationshipTarget)relationship).TargetString;

                return relationship.TargetUri;
            }


            // If not external, it must be an internal relationship
            return GetPartData(relationship);
        }

        /// <summary>
        /// Uses the first relationship of the prototype's type; if its data is null the search
        /// stops and null is returned without trying later matches.
        /// </summary>
        public Tuple<string, TData> GetRelationshipDataFromActivePart<TData>(PartManagerBase partManager)
        {
            var relationshipType = partManager.GetRelationshipType(Conformance);

            foreach (var relationship in GetActiveRelationships())
            {
                if (relationship.RelationshipType == relationshipType)
                {
                    var data = GetRelationshipDataFromActivePart(relationship.Id);
                    if (data == null)
                        break;
                    // The cast throws when the stored data is not a TData, for example when an
                    // external relationship yields a string or Uri.
                    return Tuple.Create(relationship.Id, (TData)data);
                }
            }

            return null;
        }

        /// <summary>
        /// With no active part, the id is looked up among the package-level relationships.
        /// </summary>
        public IPackageRelationship GetRelationshipFromActivePart(string relationshipId)
        {
            if (_activePart == null)
            {
                return _zipPackage.GetRelationship(relationshipId);
            }
            return _activePart.GetRelationship(relationshipId);
        }

        /// <summary>
        /// Matches by reference equality against stored part data, unlike GetPartUri, which uses
        /// Object.Equals.
        /// </summary>
        public IPackageRelationship GetRelationshipFromActivePart(object contextDataForPart)
        {
            foreach (var relationship in GetActiveRelationships())
            {
                // Returns the first relationship whose target part's data is this object, or null.
                if (GetPartData(relationship) == contextDataForPart)
                {
                    return relationship;
                }
            }

            return null;
        }

        /// <summary>
        /// Converts a relationship type in either conformance form into the form for
        /// targetConformance, using the first registered prototype that knows it. E.g. with strict
        /// as target, a transitional worksheet type returns that prototype's strict worksheet type;
        /// an unknown type returns null.
        /// </summary>
        internal string GetTargetRelationshipType(ST_ConformanceClass targetConformance, string relationId)
        {
            // srcConf is the requested form and destConf is the other one; a match on either form
            // returns the requested form.
            var srcConf = targetConformance;
            var destConf = (srcConf == ST_ConformanceClass.strict) ? ST_ConformanceClass.transitional : ST_ConformanceClass.strict;

            foreach (var sourcePartManagerPrototype in _registeredPartManagerPrototypesByRelationshipType)
            {
                var sourceRelTypeValue = sourcePartManagerPrototype.Value.GetRelationshipType(destConf);
                var destRelValue = sourcePartManagerPrototype.Value.GetRelationshipType(srcConf);

                if (sourceRelTypeValue == relationId || relationId == destRelValue)
                    return destRelValue;
            }
            return null;
        }

        /// <summary>
        /// Registering again overwrites the same keys, so repeated calls from Load and Save do not
        /// throw.
        /// </summary>
        public virtual void Initialize()
        {
            RegisterNamespace(XmlNamespace.Instance);
            RegisterNamespace(VmlNamespace.Instance);

            RegisterNamespace(CoreProperties.Instance);
            RegisterNamespace(DcDcmiType.Instance);
            RegisterNamespace(DcElements.Instance);
            RegisterNamespace(DcTerms.Instance);
            RegisterNamespace(Drawing2010Main.Instance);
            RegisterNamespace(Drawing2010Slicer.Instance);
            RegisterNamespace(DrawingMLChart.Instance);
            RegisterNamespace(DrawingMLChart2014.Instance);
            RegisterNamespace(DrawingMLChartEx2015_9_8.Instance);
            RegisterNamespace(DrawingMLChartEx2015_10_21.Instance);
            RegisterNamespace(DrawingMLChartEx2016_5_10.Instance);
            RegisterNamespace(DrawingMLMain.Instance);
            RegisterNamespace(EmptyNamespace.Instance);
            RegisterNamespace(MarkupCompatibility2006.Instance);
            RegisterNamespace(OfficeDocumentDocPropsVTypes.Instance);
            RegisterNamespace(OfficeDocumentExtendedProperties.Instance);
            RegisterNamespace(OfficeDocumentRelationships.Instance);
            RegisterNamespace(OfficeNamespace.Instance);
            RegisterNamespace(XmlSchemaInstance.Instance);
            RegisterNamespace(IGOfficeExtensions.Instance);

            // Derived classes may return null to register no drawing namespace.
            var drawingProperties = this.DrawingPropertiesNamespace;
            if (drawingProperties != null)
            {
                RegisterNamespace(drawingProperties);
            }
            // Conformance passed to the constructor or set by UpdateConformance takes precedence
            // over detection.
            if (!_conformance.HasValue)
            {
                _conformance = this.GetConformance();
            }
        }
        protected abstract ST_ConformanceClass GetConformance();

        public bool IsNamespaceRecognized(string namespaceUri)
        {
            return _registeredNamespacesByNamespceUri.ContainsKey(namespaceUri);
        }

        /// <summary>
        /// Initialize runs inside the continuation, so registration happens before LoadCore walks
        /// the package.
        /// </summary>
        public WorkItem Load()
        {
            return this.InitializationWorkItem.Then(() =>
            {
                this.Initialize();
                return LoadCore();
            });
        }

        public virtual void OnUnsupportedContentDetected() { }

        /// <summary>
        /// One-entry cache: the last non-empty input and its result, plus a separate result for
        /// null or empty input.
        /// </summary>
        string _lastStrictNamespaceUri;
        string _lastResolveStrictNamespaceUri;
        string _lastResolveStrictNamespaceUri_Empty;
        /// <summary>
        /// Maps a registered namespace URI in either form to its strict URI; unregistered URIs are
        /// returned unchanged.
        /// </summary>
        public string ResolveStrictNamespaceUri(string namespaceUri)
        {
            // Null and empty inputs share the empty-input cache slot.
            if (namespaceUri == null || namespaceUri.Length == 0)
            {
                if (_lastResolveStrictNamespaceUri_Empty != null)
                    return _lastResolveStrictNamespaceUri_Empty;
            }
            else
            {
                // String comparison by value; a repeat of the last non-empty input returns the
                // cached result without a lookup.
                if (Object.Equals(namespaceUri, _lastStrictNamespaceUri))
                    return _lastResolveStrictNamespaceUri;
                _lastStrictNamespaceUri = namespaceUri;
            }

            var namespaceInformation = this.GetNamespaceDefinition(namespaceUri);

            if (namespaceInformation != null)
            {
                // Registered definitions are indexed by both forms, so this yields the strict URI
                // whichever form was passed.
                namespaceUri = namespaceInformation.GetNamespaceUri(ST_ConformanceClass.strict);
            }

            // The result is cached in the slot chosen by whether the result, not the input, is
            // empty.
            if (namespaceUri == null || namespaceUri.Length == 0)
            {
                _lastResolveStrictNamespaceUri_Empty = namespaceUri;
            }
            else
            {
                _lastResolveStrictNamespaceUri = namespaceUri;
            }
            return namespaceUri;
        }

        /// <summary>
        /// Unlike Load, Initialize runs synchronously before any chained work.
        /// </summary>
        public WorkItem Save()
        {
            // Namespaces and conformance must be settled before SaveCore creates any part.
            this.Initialize();

            return InitializationWorkItem.Then(() =>
            {
                return SaveCore();
            }).Then(() =>
            {
                // Extensibility parts are created after SaveCore, relative to whichever part is
                // active at that point.
                return Async.If(Office2007Extensibility != null, () => {
                    return this.CreatePart(PartManagers.Office2007ExtensibilityPartManager.Instance);
                });
            }).Then(() =>
            {
                return Async.If(Office2010Extensibility != null, () =>
                {
                    return this.CreatePart(PartManagers.Office2010ExtensibilityPartManager.Instance);
                });
            });
        }
        protected abstract WorkItem SaveCore();

        /// <summary>
        /// Relationship types already used to register part manager prototypes keep the conformance
        /// in effect when they were registered.
        /// </summary>
        public void UpdateConformance(ST_ConformanceClass conformance)
        {
            _conformance = conformance;
        }

        /// <summary>
        /// Defaults to transitional while no conformance has been provided or detected.
        /// </summary>
        public ST_ConformanceClass Conformance
        {
            get { return _conformance.GetValueOrDefault(ST_ConformanceClass.transitional); }
        }

        protected internal IPackage ZipPackage { get { return _zipPackage; } }

        #region MyRegion

        public IPackagePart ActivePart { get { return _activePart; } }

        public bool IsLoading { get { return _isLoading; } }

        /// <summary>
        /// Read by LoadCore to decide whether the default theme part still needs loading.
        /// </summary>
        public bool IsThemePartLoaded { get; set; }

        /// <summary>
        /// During loads and creates, the top entry is the parent of the part currently being
        /// processed.
        /// </summary>
        public Stack<IPackagePart> ParentPartStack { get { return _parentPartStack; } }

        /// <summary>
        /// Disposes and clears the package whether or not disposing is true; the stream itself is
        /// not disposed here, and a second call does nothing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (_zipPackage != null)
            {
                _zipPackage.Dispose();
                _zipPackage = null;
            }
        }

        /// <summary>
        /// Starts from the package-level relationships with no source part or prototype, so no
        /// priority sorting or deferral applies at the root.
        /// </summary>
        protected virtual WorkItem LoadCore()
        {
            return LoadPartRelationships(null, null, _zipPackage.GetRelationships(), false).Then(t =>
            {
                var wereRelationshipsSkipped = t.GetResult();
                if (_themePartManagerPrototype != null && !this.IsThemePartLoaded)
                {
                    // With ignoreOtherParts true the first numbered candidate is returned without
                    // checking existing parts, e.g. a base name like /a/theme.xml yields
                    // /a/theme1.xml.
                    var defaultThemePartName = GetNumberedPartName(_themePartManagerPrototype.GetPartName(this.Application), false, true);
                    Uri defaultThemePartUri = null;
                    // The default theme is loaded only when that path was not visited yet, parses
                    // as a relative URI and exists in the package.
                    return Async.If(!_loadedPartPaths.Contains(defaultThemePartName) && Uri.TryCreate(defaultThemePartName, UriKind.Relative, out defaultThemePartUri) && _zipPackage.PartExists(defaultThemePartUri),
                        () =>
                        {
                            return LoadPart(_zipPackage.GetPart(defaultThemePartUri));
                        });
                }

                return null;
            });
        }

        /// <summary>
        /// Hook for parts with no registered prototype; by default it reports unsupported content.
        /// </summary>
        protected virtual void OnUnknownPartLoaded(IPackagePart part)
        {
            this.OnUnsupportedContentDetected();
        }

        /// <summary>
        /// Both the strict and transitional URIs map to this definition; a later registration with
        /// the same URI replaces the earlier one.
        /// </summary>
        protected void RegisterNamespace(XmlNamespaceDefinitionBase namespaceDefinition)
        {
            _registeredNamespacesByNamespceUri[namespaceDefinition.GetNamespaceUri(ST_ConformanceClass.strict)] = namespaceDefinition;
            _registeredNamespacesByNamespceUri[namespaceDefinition.GetNamespaceUri(ST_ConformanceClass.transitional)] = namespaceDefinition;
        }

        /// <summary>
        /// Registers the prototype for lookup by relationship type, and by content type when it is
        /// the default for that content type.
        /// </summary>
        protected void RegisterPartManagerPrototype(PartManagerBase partManagerPrototype, bool isDefaultPartManagerForContentType = true)
        {
            if (isDefaultPartManagerForContentType)
            {
                // Non-default prototypes stay reachable only through their relationship type or a
                // preferred-manager choice.
                _registeredPartManagerPrototypesByContentType[partManagerPrototype.ContentType] = partManagerPrototype;
            }
            // Keyed under the relationship type for the current conformance, so conformance should
            // be settled before registration.
            _registeredPartManagerPrototypesByRelationshipType[partManagerPrototype.GetRelationshipType(Conformance)] = partManagerPrototype;

            // Parts declaring image/jpg resolve to the same prototype as image/jpeg.
            if (partManagerPrototype.ContentType == "image/jpeg")
            {
                _registeredPartManagerPrototypesByContentType["image/jpg"] = partManagerPrototype;
            }

            // The last theme prototype registered is kept for LoadCore's default-theme fallback.
            var themePartManagerPrototype = partManagerPrototype as ThemePartManager;
            if (themePartManagerPrototype != null)
            {
                _themePartManagerPrototype = themePartManagerPrototype;
            }
        }

        #endregion MyRegion

        /// <summary>
        /// Generates the next id for the current part and creates the relationship under it.
        /// </summary>
        private string CreateRelationship(Uri targetPartName, string relationshipType, RelationshipTargetMode targetMode
            , string externalTargetPart = null)
        {
            var partRelationshipCounter = _partRelationshipCounters.Peek();
            // The id is one more than the count so far, e.g. after two relationships in this part
            // the next id is rId3.
            var relationshipId = GenerateRelationshipId(partRelationshipCounter.RelationshipCount);
            CreateRelationship(targetPartName, relationshipType, targetMode, relationshipId, externalTargetPart);
            return relationshipId;
        }

        private void CreateRelationship(Uri targetPartName, string relationshipType, RelationshipTargetMode targetMode, string relationshipId,
            string externalTargetPart)
        {
            // Counted before the relationship is created, including when a preferred id was
            // supplied.
            _partRelationshipCounters.Peek().IncrementRelationshipCount();

            Uri pathRelativeToSource;
            if (targetMode == RelationshipTargetMode.Internal)
            {
                // With no active part, internal targets are made relative to the package root "/".
                if (_activePart == null)
                {
                    var partRoot = new Uri('/'.ToString(), UriKind.RelativeOrAbsolute);
                    pathRelativeToSource = PackageUtilities.GetRelativePath(partRoot, targetPartName);
                }
                else
                {
                    pathRelativeToSource = PackageUtilities.GetRelativePath(_activePart.Uri, targetPartName);
                }
            }
            else
            {
                // Override the default pathRelativeToSource for external relationships
                if (targetPartName == null && externalTargetPart != null)
                {
                    // An unparsed external address can only be written through IPackagePartEx; if
                    // the active part does not implement it, execution falls through with
                    // targetPartName as the target URI.
                    var packagePartEx = _activePart as IPackagePartEx;
                    if (packagePartEx != null)
                    {
                        packagePartEx.CreateExternalRelationship(externalTargetPart, relationshipType, relationshipId);
                        return;
                    }
                }
                // External URIs are used as given, without relativizing.
                pathRelativeToSource = targetPartName;
            }

            // Package-level relationships are created when no part is active.
            if (_activePart == null)
            {
                _zipPackage.CreateRelationship(pathRelativeToSource, targetMode, relationshipType, relationshipId);
            }
            else
            {
                _activePart.CreateRelationship(pathRelativeToSource, targetMode, relationshipType, relationshipId);
            }
        }

        /// <summary>
        /// E.g. a count of 0 yields "rId1".
        /// </summary>
        internal static string GenerateRelationshipId(int currentRelationshipCount)
        {
            return RelationshipIdPrefix + (currentRelationshipCount + 1).ToString();
        }

        public abstract DrawingNamespaceDefinitionBase DrawingPropertiesNamespace { get; }

        public abstract OfficeApplication Application { get; }

        /// <summary>
        /// Relationships of the active part, or of the package when no part is active.
        /// </summary>
        IEnumerable<IPackageRelationship> GetActiveRelationships()
        {
            if (_activePart != null)
            {
                return _activePart.GetRelationships();
            }
            return _zipPackage.GetRelationships();
        }

        /// <summary>
        /// Any conformance value other than strict uses the transitional hyperlink type.
        /// </summary>
        public string GetHyperlinkRelationshipType()
        {
            switch (this.Conformance)
            {
                case ST_ConformanceClass.transitional:
                    return HyperlinkRelationshipTypeValueTransitional;
                case ST_ConformanceClass.strict:
                    return HyperlinkRelationshipTypeValueStrict;
                default:
                    return HyperlinkRelationshipTypeValueTransitional;
            }
        }

        /// <summary>
        /// Returns a new part name based on the specialized <paramref name="basePartName"/> that doesn't
        /// collide with any existing part names.  If the part name is taken, a numeric value will be
        /// inserted into the URI, and the value incremented until it finds a free URI.
        /// </summary>
        private string GetNumberedPartName(string basePartName, bool ignoreExtensionWhenDeterminingUniqueness = false,
            bool ignoreOtherParts = false)
        {
            // Case-insensitive set of existing part URIs with their extensions removed.
            var tempPartUrisIgnoringExtensions = new HashSet<string>(StringUtilities.StringComparerInvariantCultureIgnoreCase);
            // Filled only when comparing without extensions and other parts are not ignored.
            if (!ignoreOtherParts &&  ignoreExtensionWhenDeterminingUniqueness)
            {
                foreach (var packagePart in _zipPackage.GetParts())
                {
                    var partUri = packagePart.Uri.ToString();
                    var partExtension = Path.GetExtension(partUri);
                    // Path.GetExtension returns an empty string for names without an extension, so
                    // those are kept whole.
                    var partPathWithoutExtension = partUri.Substring(0, (partUri.Length - partExtension.Length));
                    tempPartUrisIgnoringExtensions.Add(partPathWithoutExtension);
                }
            }

            var basePartExtension = Path.GetExtension(basePartName);
            var basePartPathWithoutExtension = basePartName.Substring(0, (basePartName.Length - basePartExtension.Length));

            // Starts at 1, so even the first candidate carries a number.
            int partNameNumericSuffix = 1;
            while (true)
            {
                if (ignoreExtensionWhenDeterminingUniqueness)
                {
                    var partPathWithoutExtension = basePartPathWithoutExtension + partNameNumericSuffix;
                    // Compares extension-less paths, so /a/sheet1.bin blocks /a/sheet1.xml.
                    if (ignoreOtherParts ||  !tempPartUrisIgnoringExtensions.Contains(partPathWithoutExtension))
                    {
                        partPathWithoutExtension += basePartExtension;
                        return partPathWithoutExtension;
                    }
                }
                else
                {
                    var testPartName = basePartPathWithoutExtension + partNameNumericSuffix + basePartExtension;
                    // Compares full names against the package's existing parts.
                    if (ignoreOtherParts || !_zipPackage.PartExists(UriUtilities.CreateRelativeOrAbsoluteURI(testPartName)))
                    {
                        return testPartName;
                    }
                }
                // Keeps counting until a candidate is free; the package has finitely many parts,
                // so the loop ends.
                partNameNumericSuffix++;
            }
        }

        private object GetPartData(string absolutePartPath)
        {
            object result;
            _partDataByPath.TryGetValue(absolutePartPath, out result);
            return result;
        }

        private PartManagerBase GetPartManagerPrototypeForContentType(string partContentType)
        {
            PartManagerBase result;
            _registeredPartManagerPrototypesByContentType.TryGetValue(partContentType, out result);
            return result;
        }

        /// <summary>
        /// Looks up by relationship type, falling back from the strict worksheet and drawing types
        /// to their transitional keys.
        /// </summary>
        private PartManagerBase GetPartManagerPrototypeForRelationshipType(string partRelationshipType)
        {
            PartManagerBase result;
            if (!_registeredPartManagerPrototypesByRelationshipType.TryGetValue(partRelationshipType, out result))
            {
                // Only these two strict types have a fallback; other unmatched types return null.
                switch (partRelationshipType)
                {
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/worksheet":
                        _registeredPartManagerPrototypesByRelationshipType.TryGetValue("http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet", out result);
                        break;
                    case "http://purl.oclc.org/ooxml/officeDocument/relationships/drawing":
                        _registeredPartManagerPrototypesByRelationshipType.TryGetValue("http://schemas.openxmlformats.org/officeDocument/2006/relationships/drawing", out result);
                        break;
                }
            }
            return result;
        }

        /// <summary>
        /// Linear scan over the active part's relationships, or the package's when no part is
        /// active.
        /// </summary>
        private bool IsRelationshipIdAvailable(string relationshipId)
        {
            foreach (var relationship in GetActiveRelationships())
            {
                if (relationship.Id == relationshipId)
                {
                    return false;
                }
            }
            return true;
        }

        /// <summary>
        /// Loads a part in up to two passes: targets for which the source prototype's
        /// ShouldBeLoadedBeforeTarget returns true are loaded after this part, and all other
        /// internal targets are loaded before it.
        /// </summary>
        private WorkItem LoadPart(IPackagePart part, PartManagerBase partManagerPrototype = null)
        {
            if (partManagerPrototype == null)
            {
                partManagerPrototype = GetPartManagerPrototypeForContentType(part.ContentType);
            }

            // Relationships are read before the duplicate check, even when the part turns out to
            // be loaded already.
            var relationships = part.GetRelationships();

            string partName = part.Uri.ToString();
            // The path is marked before the content is read, so a relationship leading back to
            // this part during recursion is skipped too.
            if (!_loadedPartPaths.Add(partName))
            {
                return null;
            }

            object partData = null;
            PartManagerBase partManager = null;

            // First pass with hasSourcePartBeenLoaded false loads the targets that must come
            // before this part.
            return LoadPartRelationships(part, partManagerPrototype, relationships, false).Then(t =>
            {
                var wereRelationshipsSkipped = t.GetResult();

                // Without a prototype, the part is reported through OnUnknownPartLoaded and its
                // content is not read.
                return Async.If(partManagerPrototype != null,
                    () =>
                    {
                        var lastActivePart = _activePart;

                        return Async.Try(() =>
                        {
                            // Active while its manager reads, so relationship lookups made while
                            // reading resolve against this part.
                            _activePart = part;
                            return Async.Using(part.GetStream(FileMode.Open, FileAccess.Read), (partStream) =>
                            {
                                partManager = partManagerPrototype.CloneForSerialization(this, partStream);
                                return partManager.Load().Then(t2 =>
                                {
                                    partData = t2.GetResult();
                                });
                            });
                        }, () =>
                        {
                            _activePart = lastActivePart;
                        });
                    },
                    () =>
                    {
                        this.OnUnknownPartLoaded(part);
                        return null;
                    }).Then(() =>
                        {
                            // Null results are not stored; the indexer overwrites any data already
                            // recorded for this path.
                            if (partData != null)
                            {
                                _partDataByPath[partName] = partData;
                            }
                            // The second pass loads only the targets deferred in the first; the
                            // rest were already loaded or are skipped again.
                            return Async.If(wereRelationshipsSkipped, () =>
                            {
                                return LoadPartRelationships(part, partManagerPrototype, relationships, true);
                            });
                        })
                    .Then(() =>
                    {
                        // Notified only after the part and both relationship passes have loaded.
                        if (partManager != null)
                        {
                            partManager.OnPartAndRelationshipsLoaded();
                        }
                    });
            });
        }

        /// <summary>
        /// Loads the internal targets of one source part, or of the package root when sourcePart is
        /// null, and returns whether any targets were deferred to another pass.
        /// </summary>
        WorkItem<bool> LoadPartRelationships(IPackagePart sourcePart,
            PartManagerBase sourcePartManagerPrototype, IEnumerable<IPackageRelationship> relationships,
            bool hasSourcePartBeenLoaded)
        {
            var wereRelationshipsSkipped = false;
            return Async.Try(() =>
            {
                if (sourcePart != null)
                {
                    // The source part is the parent while its targets load; the finally block pops
                    // it.
                    _parentPartStack.Push(sourcePart);
                }
                // Reorders the targets by the source prototype's priorities before loading.
                SortRelationshipsByPriority(sourcePartManagerPrototype, ref relationships);
                return Async.ForEach(relationships, relationship =>
                {
                    // Hyperlinks are not loaded as parts here.
                    if (relationship.RelationshipType == GetHyperlinkRelationshipType())
                        return null;

                    switch (relationship.TargetMode)
                    {
                        case RelationshipTargetMode.Internal:
                            // Ordering applies only when the source prototype is known; otherwise
                            // each internal target loads on the first pass.
                            if (sourcePartManagerPrototype != null)
                            {
                                var partToLoadManagerPrototype = GetPartManagerPrototypeForRelationshipType(relationship.RelationshipType);
                                var targetShouldBeLoadedFirst = partToLoadManagerPrototype != null
                                    && sourcePartManagerPrototype.ShouldBeLoadedBeforeTarget(partToLoadManagerPrototype);
                                // A target loads on the pass that matches its ordering flag: the
                                // first pass (false) loads targets whose flag is false, the second
                                // pass (true) loads targets whose flag is true.
                                if (hasSourcePartBeenLoaded != targetShouldBeLoadedFirst)
                                {
                                    wereRelationshipsSkipped = true;
                                    return null;
                                }
                            }

                            // Relationships whose target is the literal "NULL" are ignored.
                            if (relationship.TargetUri != null && relationship.TargetUri.OriginalString == @"NULL")
                                return null;

                            var partPath = PackageUtilities.GetTargetPartPath(relationship);
                            var partToLoad = _zipPackage.GetPart((partPath));
                            PartManagerBase partManager = null;
                            if (sourcePartManagerPrototype != null)
                            {
                                partManager = sourcePartManagerPrototype.GetPreferredPartManager(partToLoad, relationship);
                            }

                            // If there's no preferred part manager and the part has the generic xml content type,
                            // use the part manager registered for the relationship type and override the part's
                            // content type with that part manager's content type.     e.g. drawing.xml => chart.xml
                            if (partManager == null && partToLoad != null && partToLoad.ContentType == @"application/xml")
                            {
                                // The prototype registered for the relationship type replaces the
                                // generic content type, so the part is read as that type.
                                var contentTypeBasedPartManager = GetPartManagerPrototypeForRelationshipType(relationship.RelationshipType);
                                if (contentTypeBasedPartManager != null && contentTypeBasedPartManager.ContentType != partToLoad.ContentType)
                                {
                                    partToLoad = new OverrideContentTypePart(partToLoad, contentTypeBasedPartManager.ContentType);
                                }
                                // Assigned even when null or when the content types already match;
                                // LoadPart then falls back to a content-type lookup if it is null.
                                partManager = contentTypeBasedPartManager;
                            }
                            return LoadPart(partToLoad, partManager);
                        case RelationshipTargetMode.External:
                            // External targets have no part in the package and are not loaded.
                            return null;
                        default:
                            Debug.Fail("Unknown RelationshipTargetMode");
                            return null;
                    }
                });
            }, finally_: () =>
            {
                if (sourcePart != null)
                {
                    _parentPartStack.Pop();
                }
            }).Then(() =>
                {
                    return wereRelationshipsSkipped;
                });
        }

        private void SortRelationshipsByPriority(PartManagerBase partManagerPrototype, ref IEnumerable<IPackageRelationship> relationships)
        {
            if (partManagerPrototype == null)
                return;
            // A null prototype or priority dictionary leaves the original order.
            var priorityDictionary = partManagerPrototype.CreateTargetLoadPriorityDictionary();
            if (priorityDictionary == null)
                return;

            var relationshipPriorities = new Dictionary<string, int>();
            foreach (var entry in priorityDictionary)
            {
                // Keys are converted to relationship types for the current conformance;
                // Dictionary.Add throws if two keys share one type.
                relationshipPriorities.Add(entry.Key.GetRelationshipType(Conformance), entry.Value);
            }

            var relationshipList = new List<IPackageRelationship>(relationships);
            // Listed types come first in ascending priority value; unlisted ones follow. List.Sort
            // is not stable, so entries comparing equal may change relative order.
            relationshipList.Sort((p1, p2) =>
            {
                int p1Value, p2Value;
                var p1WasTarget = relationshipPriorities.TryGetValue(p1.RelationshipType, out p1Value);
                var p2WasTarget = relationshipPriorities.TryGetValue(p2.RelationshipType, out p2Value);

                if (!p1WasTarget && !p2WasTarget)
                {
                    return 0;
                }
                else if (p1WasTarget && !p2WasTarget)
                {
                    return -1;
                }
                else if (!p1WasTarget && p2WasTarget)
                {
                    return +1;
                }
                else
                {
                    return p1Value.CompareTo(p2Value);
                }
            });

            relationships = relationshipList;
        }

        /// <summary>
        /// Counts relationships created from one part; GenerateRelationshipId turns the count into
        /// the next id.
        /// </summary>
        private class PartRelationshipCounter
        {
            int _relationshipCount;

            public PartRelationshipCounter()
            {
            }

            public void IncrementRelationshipCount()
            {
                _relationshipCount++;
            }

            public int RelationshipCount
            {
                get { return _relationshipCount; }
            }
        }
    }
}
