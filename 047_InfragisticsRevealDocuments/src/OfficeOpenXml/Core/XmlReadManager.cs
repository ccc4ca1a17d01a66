/*
 * Walks an Office Open XML part with an XmlReader and passes each element to the part manager's
 * load callbacks, which are looked up by the element's strict qualified name. Instead of
 * recursing, the walk keeps explicit stacks of per-level state. After about a thousand elements it
 * saves its position and returns a WorkItem that resumes the walk in a later slice.
 * Markup-compatibility AlternateContent, Choice and Fallback are resolved inline, and mc:Ignorable
 * prefixes are recorded for each open element. Elements with no callbacks are skipped, cached as
 * raw XML, cached as a structure tree, or loaded normally, as the part manager decides. A parallel
 * element-context array restores the part manager's ContextStack when each element ends.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
	internal class XmlReadManager
	{
		/// <summary>
		/// Attributes of the element being loaded. The list is cleared and refilled by every
		/// ReadAttributesAndValue call, so anything kept past a callback must be copied, as
		/// LoadUnknownElementCache does.
		/// </summary>
		public readonly List<AttributeValue> CurrentElementAttributes;
		/// <summary>
		/// Position of the current element among its parent's children. It is set just before each
		/// OnElementLoaded or OnChildrenLoaded call.
		/// </summary>
		public int CurrentElementIndex;
		public QualifiedNameInfo CurrentElementName;
		/// <summary>
		/// Text directly inside the current element's start tag; null when the element is empty or
		/// its first content is not text.
		/// </summary>
		public string CurrentElementValue;
		/// <summary>
		/// Holds one entry for each accepted Choice whose children are being loaded. The top entry
		/// is the innermost Choice, and it is the one MarkCurrentAlternateContentChoiceUnsupported
		/// flags.
		/// </summary>
		private readonly Stack<AlternateContentChoiceContext> _alternateContentChoiceContexts;
		/// <summary>
		/// Index of the innermost open element in _elementContexts, or -1 when no element is open.
		/// </summary>
		private int _currentElementContextIndex;
		/// <summary>
		/// Non-null only while a callback runs for an element being read into an unknown-structure
		/// cache.
		/// </summary>
		private UnknownElementCache _currentUnknownElementCache;
		/// <summary>
		/// Indexed by open-element depth. PushElementContext doubles the array when the depth
		/// outgrows it.
		/// </summary>
		private ElementContext[] _elementContexts;
		private readonly OfficeDocumentManager _documentManager;
		private readonly XmlPartManagerBase _partManager;
		private readonly XmlReader _xmlReader;

		public XmlReadManager(XmlPartManagerBase partManager, XmlReader xmlReader)
		{
			_alternateContentChoiceContexts = new Stack<AlternateContentChoiceContext>();
			CurrentElementAttributes = new List<AttributeValue>();
			// Starting at -1 makes the first PushElementContext use slot 0.
			_currentElementContextIndex = -1;
			_elementContexts = new ElementContext[16];
			_documentManager = partManager.DocumentManager;
			_partManager = partManager;
			_xmlReader = xmlReader;
		}

		/// <summary>
		/// Scans every open element from the outermost to the current one. A namespace is ignorable
		/// if any of them listed it in mc:Ignorable. Slots above the current index have been reset
		/// by PopElementContext, so closed elements never count.
		/// </summary>
		public bool CanNamespaceBeIgnored(string namespaceUri)
		{
			for (int i = 0; i <= _currentElementContextIndex; i++)
			{
				if (_elementContexts[i].ContainsIgnorableNamespace(namespaceUri))
					return true;
			}
			return false;
		}



        /// <summary>
        /// During the normal walk, holds the context of each enclosing level whose children are
        /// being loaded. Between slices it also holds the paused level.
        /// </summary>
        private Stack<LoadChildContext> _loadChildContextStack = new Stack<LoadChildContext>();

        /// <summary>
        /// Compares the name with the top of the normal-walk stack. AlternateContent, Choice and
        /// Fallback are never pushed there, and neither are fast-loaded descendants, so inside them
        /// the top is the nearest normally loaded ancestor.
        /// </summary>
        public bool HasParent(string strictName)
		{
            if (_loadChildContextStack.Count > 0)
            {
                var topContext = _loadChildContextStack.Peek();
                if ( strictName== topContext.ElementName.GetStrictQualifiedName(_documentManager))
                {
                    return true;
                }
            }
            return false;
		}
        /// <summary>
        /// The slice counter is reset only here; nested helper calls and fast loading share the
        /// same budget.
        /// </summary>
        public WorkItem LoadChildElements()
		{
            _elementsLoadedThisSlice = 0;
			// The current stack depth marks the level this walk started at. Reaching the end of
			// that level returns null instead of popping a context that belongs to an outer walk.
			return LoadChildElementsHelper(_loadChildContextStack.Count);
		}
        
        /// <summary>
        /// The counter is checked after each finished element, so a slice ends when it reaches 1001
        /// (1000 &lt; 1001) and the next element is loaded in the following slice.
        /// </summary>
        const int MAX_ELEMENTS_PER_SLICE = 1000;
        int _elementsLoadedThisSlice = 0;

        /// <summary>
        /// Iterative depth-first walk. Going down into an element pushes the parent's
        /// LoadChildContext, and reaching an end pops it. When it yields, it pushes the current
        /// context and returns a WorkItem that calls back with isContinuation set, which pops that
        /// context back. On a continuation the currentChildIndex and alternateContentStatus
        /// arguments are not used; the popped context supplies them.
        /// </summary>
        private WorkItem LoadChildElementsHelper(int startStackDepth, int currentChildIndex = 0, AlternateContentStatus alternateContentStatus = AlternateContentStatus.NotInAlternateContent, bool isContinuation = false, bool justPopped = false)
        {
            LoadChildContext stackContext;
            if (isContinuation)
            {
                stackContext = _loadChildContextStack.Pop();
            }
            else
            {
                stackContext = new LoadChildContext()
                {
                    CurrentChildIndex = currentChildIndex,
                    AlternateContentStatus = alternateContentStatus,
                };
            }
            string strictName = null;
            while (true)
            {
                // After a pop, the restored context is a parent whose children are done. Reading a
                // new element is skipped, and control goes straight to its OnChildrenLoaded and
                // the read past its end tag.
                if (justPopped)
                {
                    justPopped = false;
                }
                else
                {
                    // An end tag here closes the parent of the current level. If this walk started
                    // at this level, it is finished; otherwise the parent's context is popped and
                    // finished.
                    if (_xmlReader.NodeType == XmlNodeType.EndElement)
                    { 
                        if (_loadChildContextStack.Count == startStackDepth)
                        {
                            return null;
                        }
                        stackContext = _loadChildContextStack.Pop();
                        justPopped = true;
                        continue;
                    }
                    // Skips whitespace, comments and declarations. An empty name means the reader
                    // is on anything other than an element, including end of input, and that is
                    // treated as the end of the level.
                    stackContext.ElementName = MoveToNextElement();
                    if (stackContext.ElementName.IsEmpty)
                    {
                        if (_loadChildContextStack.Count == startStackDepth)
                        {
                            return null;
                        }
                        stackContext = _loadChildContextStack.Pop();
                        justPopped = true;
                        continue;
                    }
                    // The context must be pushed before any attributes are read, because an
                    // mc:Ignorable attribute is stored in the current element context.
                    PushElementContext();
                    // Defaults for a child: count it, read past its end tag afterwards, and treat
                    // it as a markup-compatibility element until the switch says otherwise.
                    stackContext.ShouldIncrementChildIndex = true;
                    stackContext.ShouldReadPastEndElement = true;
                    stackContext.IsNormalElement = false;


                    strictName = stackContext.ElementName.GetStrictQualifiedName(_documentManager);
                    WorkItem<bool> wi = null;
                    switch (strictName)
                    {
                        // The AlternateContent element is handled by a nested walk of its children
                        // with status pending. Its own context is not pushed, so the nested walk
                        // stops at its end tag. The continuation then reads past that end tag,
                        // pops the element context, and resumes this level in a new slice.
                        case "http://schemas.openxmlformats.org/markup-compatibility/2006/AlternateContent":
                            return LoadAlternateContentElement(stackContext.ElementName, stackContext.CurrentChildIndex)
                                .Then(() =>
                                {

                                    if (stackContext.ShouldReadPastEndElement)
                                    {
                                        if (!_xmlReader.Read())
                                        {
                                            // The input ended right after the end tag, so the
                                            // enclosing context is popped and finished on the next
                                            // pass.
                                            if (_loadChildContextStack.Count == startStackDepth)
                                            {
                                                return null;
                                            }
                                            stackContext = _loadChildContextStack.Pop();
                                            justPopped = true;
                                        }
                                        else
                                        {
                                            if (stackContext.ShouldIncrementChildIndex)
                                            {
                                                stackContext.CurrentChildIndex++;
                                            }
                                            PopElementContext();
                                        }
                                    }
                                    else
                                    {
                                        if (stackContext.ShouldIncrementChildIndex)
                                        {
                                            stackContext.CurrentChildIndex++;
                                        }
                                        PopElementContext();
                                    }
    
                                    // The level is pushed so that the resumed call's
                                    // isContinuation pop restores it, together with the updated
                                    // child index and justPopped.
                                    _loadChildContextStack.Push(stackContext);
                                    return WorkItem.Create(() =>
                                    {
                                        return LoadChildElementsHelper(startStackDepth, stackContext.CurrentChildIndex, stackContext.AlternateContentStatus, true, justPopped);
                                    }, WorkItemContinuationType.AfterSliceWork);
                                }, WorkItemContinuationType.AfterAllWork);
                          
                        // A Choice is loaded only while its AlternateContent is still pending. The
                        // result is false when the Choice was skipped or rejected.
                        case "http://schemas.openxmlformats.org/markup-compatibility/2006/Choice":
                            wi = TryLoadChoiceElement(stackContext.ElementName, stackContext.CurrentChildIndex, stackContext.AlternateContentStatus);
                            
                            break;
                        case "http://schemas.openxmlformats.org/markup-compatibility/2006/Fallback":
                            wi = TryLoadFallbackElement(stackContext.ElementName, stackContext.CurrentChildIndex, stackContext.AlternateContentStatus);
                           
                            break;
                        default:
                            stackContext.IsNormalElement = true;
                            break;
                    }
                    if (wi != null)
                    {
                        return wi
                            .Then(
                            t =>
                                {
                                    // A false result means TryLoad* has already moved the reader
                                    // past the element. In that case it is neither counted nor
                                    // read past again, which would consume a sibling.
                                    if (!t.GetResult())
                                    {
                                        stackContext.ShouldIncrementChildIndex = false;
                                        stackContext.ShouldReadPastEndElement = false;
                                    }
                                    else
                                    {
                                        // Once a branch is accepted, later Choice or Fallback
                                        // siblings under the same AlternateContent see a
                                        // non-pending status and are skipped.
                                        stackContext.AlternateContentStatus = AlternateContentStatus.InAlternateContentChoiceAccepted;
                                    }
                                    
                                    if (stackContext.ShouldReadPastEndElement)
                                    {
                                        if (!_xmlReader.Read())
                                        {
                                            if (_loadChildContextStack.Count == startStackDepth)
                                            {
                                                return null;
                                            }
                                            stackContext = _loadChildContextStack.Pop();
                                            justPopped = true;
                                        }
                                        else
                                        {
                                            if (stackContext.ShouldIncrementChildIndex)
                                            {
                                                stackContext.CurrentChildIndex++;
                                            }
                                            PopElementContext();
                                        }
                                    }
                                    else
                                    {
                                        if (stackContext.ShouldIncrementChildIndex)
                                        {
                                            stackContext.CurrentChildIndex++;
                                        }
                                        PopElementContext();
                                    }


                                    _loadChildContextStack.Push(stackContext);
                                    return WorkItem.Create(() =>
                                    {
                                        return LoadChildElementsHelper(startStackDepth, stackContext.CurrentChildIndex, stackContext.AlternateContentStatus, true, justPopped);
                                    }, WorkItemContinuationType.AfterSliceWork);
                                }, WorkItemContinuationType.AfterAllWork);
                    }
                    else if (stackContext.IsNormalElement)
                    {
                        // Named fast loading, but this flag means only that
                        // LoadUnknownElementStructure has already consumed the element. Attribute
                        // reading, callbacks and the child walk are then skipped.
                        bool loadChildrenFast = false;
                        stackContext.ElementLoadCallbacks = _partManager.GetElementLoadCallbacks(strictName);
                        // Empty callbacks mean the part manager has no handler for this name, so
                        // it decides through GetUnknownElementAction. When that action is to load
                        // children normally, the empty callbacks are used as is.
                        if (stackContext.ElementLoadCallbacks.IsEmpty)
                        {
                            if (LoadUnknownElementStructure(stackContext.ElementName, stackContext.CurrentChildIndex))
                            {
                                stackContext.ShouldReadPastEndElement = false;
                                loadChildrenFast = true;
                            }
                        }

                        if (!loadChildrenFast)
                        {
                            // IsEmptyElement must be read first, because ReadAttributesAndValue
                            // moves past a non-empty start tag.
                            bool isEmptyElement = _xmlReader.IsEmptyElement;
                            ReadAttributesAndValue(stackContext.ElementName, false);
                            stackContext.IsEmptyElement = isEmptyElement;
                            if (stackContext.ElementLoadCallbacks.OnElementLoaded != null)
                            {
                                CurrentElementName = stackContext.ElementName;
                                CurrentElementIndex = stackContext.CurrentChildIndex;
                                stackContext.ElementLoadCallbacks.OnElementLoaded(_partManager);
                            }
                            if (!stackContext.IsEmptyElement)
                            {
                                // If children are not wanted, each child is skipped until the
                                // element's end tag. OnChildrenLoaded still runs and the end tag
                                // is read past below.
                                if (!_partManager.ShouldLoadChildren(stackContext.ElementName.GetStrictQualifiedName(_documentManager)))
                                {
                                    while (_xmlReader.NodeType != XmlNodeType.EndElement)
                                    {
                                        _xmlReader.Skip();
                                    }
                                    // fall through to OnChildrenLoaded
                                }
                                else if (_elementContexts[_currentElementContextIndex].UseFastLoading)
                                {
                                    return LoadChildElementsFast(_loadFastContextStack.Count).
                                        Then(() =>
                                        {
                                            _loadChildContextStack.Push(stackContext);
                                            return WorkItem.Create(() =>
                                              {
                                                return LoadChildElementsHelper(startStackDepth, stackContext.CurrentChildIndex, stackContext.AlternateContentStatus, true, true);
                                            }, WorkItemContinuationType.AfterSliceWork);
                                        }, WorkItemContinuationType.AfterAllWork);
                                }
                                else
                                {
                                    // Going down a level: the parent is saved and a fresh context
                                    // starts at child index 0, outside any AlternateContent. The
                                    // parent's end is handled when its end tag pops it back.
                                    _loadChildContextStack.Push(stackContext);
                                    stackContext = new LoadChildContext()
                                    {
                                        CurrentChildIndex = 0,
                                        AlternateContentStatus = AlternateContentStatus.NotInAlternateContent
                                    };
                                    continue;
                                }
                            }
                        }
                    }
                }
                // Markup-compatibility elements have no callbacks of their own, so
                // OnChildrenLoaded is limited to normal elements.
                if (stackContext.IsNormalElement)
                {
                    if (stackContext.ElementLoadCallbacks.OnChildrenLoaded != null)
                    {
                        CurrentElementName = stackContext.ElementName;
                        CurrentElementIndex = stackContext.CurrentChildIndex;
                        stackContext.ElementLoadCallbacks.OnChildrenLoaded(_partManager);
                    }
                }

                // A failed Read means the input has ended. The enclosing context is then popped
                // without counting this element or popping its element context.
                if (stackContext.ShouldReadPastEndElement && !_xmlReader.Read())
                {
                    if (_loadChildContextStack.Count == startStackDepth)
                    {
                        return null;
                    }
                    stackContext = _loadChildContextStack.Pop();
                    justPopped = true;
                }
                else
                {
                    if (stackContext.ShouldIncrementChildIndex)
                    {
                        stackContext.CurrentChildIndex++;
                    }
                    PopElementContext();
                    // Counts only elements that were finished while the input continued. Elements
                    // closed because the input ended do not use up the slice budget.
                    _elementsLoadedThisSlice++;
                    
                    if (MAX_ELEMENTS_PER_SLICE < _elementsLoadedThisSlice)
                    {
                        _elementsLoadedThisSlice = 0;
                        break;
                    }
                }
            }

            // The loop is left only by the slice limit, so the in-progress level is saved for the
            // continuation to pop.
            _loadChildContextStack.Push(stackContext);

            return WorkItem.Create(() =>
            {
                return LoadChildElementsHelper(startStackDepth, stackContext.CurrentChildIndex, stackContext.AlternateContentStatus, true, justPopped);
            }, WorkItemContinuationType.AfterSliceWork);
        }

        private Stack<LoadFastContext> _loadFastContextStack = new Stack<LoadFastContext>();

        /// <summary>
        /// Per-level state for LoadChildElementsFast. The fields are only the callbacks, name and
        /// child index, because fast loading has no Choice or Fallback handling and no
        /// unknown-element actions.
        /// </summary>
        struct LoadFastContext
        {
            public ElementLoadCallbacks ElementLoadCallbacks;
            public QualifiedNameInfo ElementName;
            public int CurrentChildIndex;
        }

        /// <param name="isContinuation"> Whether this is a continuation of a slice that has been loaded</param>
        /// <param name="justPopped">Whether the current context has just been popped from the stack</param>
        /// <returns>
        /// The <strong cref="WorkItem">work item</strong> that needs to be complete for this future to run again
        /// </returns>
        private WorkItem LoadChildElementsFast(int startStackDepth,bool isContinuation = false, bool justPopped = false)
        {
            // Same stack-based walk as LoadChildElementsHelper, with a separate stack. It does not
            // ask ShouldLoadChildren or GetUnknownElementAction: each element's callbacks are
            // looked up and every non-empty element's children are walked. Only AlternateContent
            // is handed to the normal walk.
            LoadFastContext stackContext;
            if (isContinuation)
            {
                stackContext = _loadFastContextStack.Pop();
            }
            else
            {
                stackContext = new LoadFastContext();
            }
            string strictName = null;
            while (true)
            {
                if (!justPopped)
                {
                    if (_xmlReader.NodeType == XmlNodeType.EndElement)
                    {
                        if (_loadFastContextStack.Count == startStackDepth)
                        {
                            return null;
                        }
                        stackContext = _loadFastContextStack.Pop();
                        justPopped = true;
                        continue;
                    }
                    stackContext.ElementName = MoveToNextElement();
                    if (stackContext.ElementName.IsEmpty)
                    {
                        if (_loadFastContextStack.Count == startStackDepth)
                        {
                            return null;
                        }
                        stackContext = _loadFastContextStack.Pop();
                        justPopped = true;
                        continue;
                    }
                    PushElementContext();

                    strictName = stackContext.ElementName.GetStrictQualifiedName(_documentManager);
                }

                // The justPopped check is needed because strictName still holds the last element's
                // name after a pop. The AlternateContent is loaded through the normal walk with
                // child index 0, and this level then resumes in a new slice.
                if (!justPopped && strictName=="http://schemas.openxmlformats.org/markup-compatibility/2006/AlternateContent")
                {
                    return LoadAlternateContentElement(stackContext.ElementName, 0)
                        .Then(() =>
                        {
                            if (_xmlReader.Read())
                            {
                                stackContext.CurrentChildIndex++;
                                PopElementContext();
                            }
                            else
                            {
                                if (_loadFastContextStack.Count == startStackDepth)
                                {
                                    return null;
                                }
                                stackContext = _loadFastContextStack.Pop();
                                justPopped = true;
                            }
                            _loadFastContextStack.Push(stackContext);
                            return WorkItem.Create(() =>
                            {
                                return LoadChildElementsFast(startStackDepth, true, justPopped);
                            }, WorkItemContinuationType.AfterSliceWork);
                        }, WorkItemContinuationType.AfterAllWork);
                }
                
                if (justPopped)
                {
                    justPopped = false;
                }
                else
                {
                    // Unknown names get empty callbacks and are walked through without caching.
                    stackContext.ElementLoadCallbacks = _partManager.GetElementLoadCallbacks(strictName);
                    bool emptyElement = _xmlReader.IsEmptyElement;
                    ReadAttributesAndValue(stackContext.ElementName, false);
                    if (stackContext.ElementLoadCallbacks.OnElementLoaded != null)
                    {
                        CurrentElementName = stackContext.ElementName;
                        CurrentElementIndex = stackContext.CurrentChildIndex;
                        stackContext.ElementLoadCallbacks.OnElementLoaded(_partManager);
                    }
                    if (!emptyElement)
                    {
                        // Going down into a non-empty element pushes it and starts a fresh context
                        // with child index 0.
                        _loadFastContextStack.Push(stackContext);
                        stackContext = new LoadFastContext();
                        continue;
                    }
                }

                if (stackContext.ElementLoadCallbacks.OnChildrenLoaded != null)
                {
                    CurrentElementName = stackContext.ElementName;
                    CurrentElementIndex =  stackContext.CurrentChildIndex;
                    stackContext.ElementLoadCallbacks.OnChildrenLoaded(_partManager);
                }
                // Reads past an empty element or the end tag of a finished one. If the input has
                // ended, the enclosing context is popped instead.
                if (!_xmlReader.Read())
                {
                    if (_loadFastContextStack.Count == startStackDepth)
                    {
                        return null;
                    }
                    stackContext = _loadFastContextStack.Pop();
                    justPopped = true;
                }
                else
                {
                    stackContext.CurrentChildIndex++;
                    PopElementContext();
                    // Uses the same counter and limit as the normal walk, so nested fast loading
                    // counts toward the slice begun by LoadChildElements.
                    if (MAX_ELEMENTS_PER_SLICE < ++_elementsLoadedThisSlice)
                    {
                        _elementsLoadedThisSlice = 0;
                        break;
                    }
                }
            }

            _loadFastContextStack.Push(stackContext);
            return WorkItem.Create(() =>
            {
                return LoadChildElementsFast(startStackDepth, true, justPopped);
            }, WorkItemContinuationType.AfterSliceWork);
        }

		/// <summary>
		/// Resolves the prefix against the namespace declarations in scope at the reader's current
		/// node.
		/// </summary>
		public string LookupNamespace(string prefix)
		{
			return _xmlReader.LookupNamespace(prefix);
		}

		/// <summary>
		/// Has no effect outside an accepted Choice. When the flag is set, TryLoadChoiceElement
		/// reports the Choice as rejected after its children load, so the AlternateContent stays
		/// pending and a later Fallback can still load.
		/// </summary>
		public void MarkCurrentAlternateContentChoiceUnsupported()
		{
			if (_alternateContentChoiceContexts.Count == 0)
				return;
			_alternateContentChoiceContexts.Peek().IsUnsupported = true;
		}

		/// <summary>
		/// Marks only the current element. The walk reads the flag right after OnElementLoaded, so
		/// the call has to come from that callback to affect the element's children.
		/// </summary>
		public void UseFastLoadingForDescendants()
		{
			_elementContexts[_currentElementContextIndex].UseFastLoading = true;
		}

		/// <summary>
		/// Each prefix is turned into a namespace URI, because CanNamespaceBeIgnored compares URIs.
		/// Prefixes with no declaration in scope are dropped.
		/// </summary>
		private void AddIgnorableAttributes(HashSet<string> ignorableAttirbutes, params string[] ignorablePrefixes)
		{
			for (int i = 0; i < ignorablePrefixes.Length; i++)
			{
				string str = LookupNamespace(ignorablePrefixes[i]);
				if (str != null)
					ignorableAttirbutes.Add(str);
			}
		}

		/// <summary>
		/// Reads past the start tag and starts a nested walk whose status is pending, so its Choice
		/// and Fallback children can be accepted. An empty AlternateContent returns null, and the
		/// caller reads past it.
		/// </summary>
		private WorkItem LoadAlternateContentElement(QualifiedNameInfo elementName,int currentChildIndex)
		{
			bool isEmptyElement = _xmlReader.IsEmptyElement;
            ReadAttributesAndValue(elementName, false);
			CurrentElementName = elementName;
			CurrentElementIndex = currentChildIndex;
			if (!isEmptyElement)
			{
				return LoadChildElementsHelper(_loadChildContextStack.Count, currentChildIndex, AlternateContentStatus.InAlternateContentPendingAcceptableChoice);
			}

            return null;
		}

		/// <summary>
		/// Reads attributes including namespace declarations, so the cached tree keeps them. The
		/// attributes are copied because CurrentElementAttributes is reused for the next element.
		/// </summary>
		private UnknownElementCache LoadUnknownElementCache(QualifiedNameInfo elementName, out bool isEmptyElement)
		{
			isEmptyElement = _xmlReader.IsEmptyElement;
			ReadAttributesAndValue(elementName, true, true);
			UnknownElementCache unknownCache = new UnknownElementCache(elementName, CurrentElementValue);
			if (CurrentElementAttributes.Count != 0)
			{
				unknownCache.Attributes.AddRange(CurrentElementAttributes);
			}
			return unknownCache;
		}

		/// <summary>
		/// Builds the cache for one element and, synchronously, for its whole subtree, with no
		/// slicing. Registered callbacks still run for each element, and CurrentUnknownElementCache
		/// exposes that element's cache while they run. The reader is left on the element's end
		/// tag, or on the element itself when it is empty.
		/// </summary>
		private UnknownElementCache LoadUnknownElementChild(QualifiedNameInfo childElementName, int currentChildIndex)
		{
			PushElementContext();
			bool isEmptyElement;
			UnknownElementCache childCache = LoadUnknownElementCache(childElementName, out isEmptyElement);
			// This overload takes the QualifiedNameInfo rather than the strict-name string used by
			// the main walk.
			ElementLoadCallbacks loadCallbacks = _partManager.GetElementLoadCallbacks(childElementName);
			if (loadCallbacks.OnElementLoaded != null)
			{
				CurrentElementName = childElementName;
				CurrentElementIndex = currentChildIndex;
				_currentUnknownElementCache = childCache;
				loadCallbacks.OnElementLoaded(_partManager);
				_currentUnknownElementCache = null;
			}
			if (!isEmptyElement)
			{
				if (!_partManager.ShouldLoadChildren(childElementName.GetStrictQualifiedName(_documentManager)))
				{
					while (_xmlReader.NodeType != XmlNodeType.EndElement)
					{
						_xmlReader.Skip();
					}
				}
				else
				{
					LoadUnknownElementChildren(childCache);
				}
			}
			if (loadCallbacks.OnChildrenLoaded != null)
			{
				CurrentElementName = childElementName;
				CurrentElementIndex = currentChildIndex;
				_currentUnknownElementCache = childCache;
				loadCallbacks.OnChildrenLoaded(_partManager);
				_currentUnknownElementCache = null;
			}
			// Called for every element in the cached subtree, after its children and callbacks are
			// done.
			_partManager.OnUnknownStructureElementAndChildrenLoaded(childCache);
			PopElementContext();
			return childCache;
		}

		/// <summary>
		/// Loads children until the parent's end tag or a non-element node, leaving the reader on
		/// it. Each child's closing node is read past so that the next sibling is next.
		/// </summary>
		private void LoadUnknownElementChildren(UnknownElementCache parentElementCache)
		{
			int currentChildIndex = 0;
			while (_xmlReader.NodeType != XmlNodeType.EndElement)
			{
				QualifiedNameInfo nodeName = MoveToNextElement();
				if (nodeName.IsEmpty)
				{
					break;
				}
				UnknownElementCache childCache = LoadUnknownElementChild(nodeName, currentChildIndex);
				parentElementCache.Children.Add(childCache);
				if (!_xmlReader.Read())
				{
					break;
				}
				currentChildIndex++;
			}
		}

		/// <summary>
		/// Returns true when the element has been fully consumed and the reader is already past it,
		/// and false when the caller should treat it as a normal element. Any action not listed is
		/// treated like Ignore.
		/// </summary>
		private bool LoadUnknownElementStructure(QualifiedNameInfo elementName, int currentChildIndex)
		{
			string strictName = elementName.GetStrictQualifiedName(_documentManager);
			UnknownElementAction unknownAction = _partManager.GetUnknownElementAction(strictName);
			switch (unknownAction)
			{
				case UnknownElementAction.Ignore:
					// Skip moves past the whole element, including its end tag.
					_xmlReader.Skip();
					return true;
				case UnknownElementAction.CacheXml:
					// ReadOuterXml returns the element's markup and moves the reader past it.
					string xml = _xmlReader.ReadOuterXml();
					_partManager.OnUnknownXmlLoaded(strictName, xml);
					return true;
				case UnknownElementAction.CacheStructure:
					// The structure is built from the current element downward. The Read that
					// follows moves past the end tag (or the empty element) where
					// LoadUnknownElementChild leaves the reader.
					UnknownElementCache cache = LoadUnknownElementChild(elementName, currentChildIndex);
					UnknownStructure structure = new UnknownStructure(cache);
					_partManager.OnUnknownStructureLoaded(structure);
					_xmlReader.Read();
					return true;
				case UnknownElementAction.LoadChildrenNormally:
					return false;
				default:
					_xmlReader.Skip();
					return true;
			}
		}

		/// <summary>
		/// Returns the current element's name without moving the reader. Whitespace, comments and
		/// XML declarations are skipped first. Any other node gives Empty, which callers treat as
		/// the end of a level.
		/// </summary>
		private QualifiedNameInfo MoveToNextElement()
		{
			switch (_xmlReader.NodeType)
			{
				case XmlNodeType.Element:
					return new QualifiedNameInfo(_xmlReader.Prefix, _xmlReader.NamespaceURI, _xmlReader.LocalName);
				case XmlNodeType.XmlDeclaration:
				case XmlNodeType.Comment:
				case XmlNodeType.Whitespace:
					// At end of input, Read leaves the node type as None. The loop then stops and
					// the recursive call returns Empty.
					do
					{
						_xmlReader.Read();
					} while (_xmlReader.NodeType == XmlNodeType.Whitespace || _xmlReader.NodeType == XmlNodeType.XmlDeclaration || _xmlReader.NodeType == XmlNodeType.Comment);
					return MoveToNextElement();
				default:
					return QualifiedNameInfo.Empty;
			}
		}

		/// <summary>
		/// Rolls the part manager's ContextStack back to the count and current value recorded when
		/// the element opened, which drops whatever its callbacks pushed. The slot is reset so that
		/// its ignorable namespaces stop applying.
		/// </summary>
		private void PopElementContext()
		{
			_partManager.ContextStack.ClearToCountOrCurrent(_elementContexts[_currentElementContextIndex].OriginalContextStackCount,
				_elementContexts[_currentElementContextIndex].OriginalContextStackCurrent);
			_elementContexts[_currentElementContextIndex] = new ElementContext();
			_currentElementContextIndex--;
		}

		private void PushElementContext()
		{
			_currentElementContextIndex++;
			if (_elementContexts.Length <= _currentElementContextIndex)
			{
				// Doubling the array (16, then 32, then 64) keeps growth rare as nesting gets
				// deeper.
				ElementContext[] newArray = new ElementContext[_elementContexts.Length * 2];
				Array.Copy(_elementContexts, newArray, _elementContexts.Length);
				_elementContexts = newArray;
			}
			_elementContexts[_currentElementContextIndex] = new ElementContext(this);
		}

		/// <summary>
		/// Fills CurrentElementAttributes and CurrentElementValue for the element under the reader.
		/// For a non-empty element it leaves the reader past the start tag and any leading text. An
		/// element context must already be pushed, because mc:Ignorable is written into it.
		/// </summary>
		private void ReadAttributesAndValue(QualifiedNameInfo elementNameInfo, bool includeNamespaceDeclarations, bool attributesWillBeCached = false)
		{
			CurrentElementAttributes.Clear();
			CurrentElementValue = null;
			bool isEmptyElement = _xmlReader.IsEmptyElement;
			if (_xmlReader.MoveToFirstAttribute())
			{
				do
				{
					string namespaceUri = _xmlReader.NamespaceURI;
					// Unless includeNamespaceDeclarations is set, xmlns and xmlns:prefix
					// declarations are not reported as attributes.
					if (includeNamespaceDeclarations || namespaceUri != "http://www.w3.org/2000/xmlns/" || (_xmlReader.LocalName != "xmlns" && _xmlReader.Prefix != "xmlns"))
					{
						AttributeValue attrValue = new AttributeValue(_xmlReader.Prefix, namespaceUri, _xmlReader.LocalName, _xmlReader.Value);
						var localName = attrValue.AttributeName.LocalName;
						if (localName == "Ignorable")
						{
							var strictName = attrValue.AttributeName.GetStrictQualifiedName(_documentManager);
							if (strictName == "http://schemas.openxmlformats.org/markup-compatibility/2006/Ignorable")
							{
								// mc:Ignorable holds space-separated prefixes; RemoveEmptyEntries
								// drops the empties left by repeated spaces.
								string[] split = attrValue.Value.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
								AddIgnorableAttributes(_elementContexts[_currentElementContextIndex].IgnorableNamespaces, split);
								// In a do-while, continue jumps to the MoveToNextAttribute
								// condition, so Ignorable is recorded but never added to the
								// attribute list.
								continue;
							}
						}
						CurrentElementAttributes.Add(attrValue);
					}
				}
				while (_xmlReader.MoveToNextAttribute());
				// Moves the reader from the last attribute back to the element, so IsEmptyElement
				// and Read apply to the element again.
				_xmlReader.MoveToElement();
			}
			if (!isEmptyElement && _xmlReader.Read())
			{
				// We special-case the a:t because XDocument (used for loading charts) seems not to report preceding
                // whitespace (e.g. " &lt;tab> in " &lt;tab>content"), while the XmlReader does.
                if (_xmlReader.NodeType == XmlNodeType.Whitespace && elementNameInfo.LocalName == "t" && elementNameInfo.GetStrictQualifiedName(_documentManager) == "http://purl.oclc.org/ooxml/drawingml/main/t")
                {
                    CurrentElementValue = _xmlReader.Value;
                    return;
                }
				// Whitespace before the first content is skipped, so an element holding only
				// whitespace and a child element gets a null value.
				while (_xmlReader.NodeType == XmlNodeType.Whitespace)
				{
					_xmlReader.Read();
				}
				// Only the first text or significant-whitespace node becomes the value. After that
				// the reader is moved to the next node.
				if (_xmlReader.NodeType == XmlNodeType.SignificantWhitespace || _xmlReader.NodeType == XmlNodeType.Text)
				{
					CurrentElementValue = _xmlReader.Value;
					_xmlReader.Read();
				}
			}
		}

		/// <summary>
		/// Turns a prefixed name such as "a:t" into prefix "a" and local name "t". The prefix is
		/// resolved against the reader's current scope and the strict qualified name is returned. A
		/// name with no colon is returned unchanged.
		/// </summary>
		public string ResolveRawEntityName(string name)
		{
			int num = name.IndexOf(':');
			if (num < 0)
				return name;
			string prefix = name.Substring(0, num);
			string localName = name.Substring(num + 1);
			string str2 = LookupNamespace(prefix);
			QualifiedNameInfo info = new QualifiedNameInfo(prefix, str2, localName);
			return info.GetStrictQualifiedName(_documentManager);
		}

		/// <summary>
		/// Returns true when the Choice was accepted and its children were loaded. A false result
		/// always leaves the reader past the Choice element.
		/// </summary>
		private WorkItem<bool> TryLoadChoiceElement(QualifiedNameInfo elementName, int currentChildIndex, AlternateContentStatus alternateContentStatus)
		{
			// Outside a pending AlternateContent, or after a sibling was accepted, the whole
			// Choice is skipped.
			if (alternateContentStatus != AlternateContentStatus.InAlternateContentPendingAcceptableChoice)
			{
				_xmlReader.Skip();
				return WorkItem.FromResult(false);
			}
			bool isEmptyElement = _xmlReader.IsEmptyElement;
            ReadAttributesAndValue(elementName, false);
			CurrentElementName = elementName;
			CurrentElementIndex = currentChildIndex;
            string requires;
            // The requires value read from the Choice's attributes decides, through the part
            // manager, whether this branch is taken.
            MarkupCompatibility2006.ReadChoiceElement(_partManager, out requires);
			if (!_partManager.ShouldLoadAlternateContentChoice(requires))
			{
				// Each child element is skipped, and so is any whitespace after it, until the end
				// tag. The Read below then moves past that end tag, or past the element itself
				// when it is empty.
				while (!isEmptyElement && _xmlReader.NodeType == XmlNodeType.Element)
				{
					_xmlReader.Skip();
					if (_xmlReader.NodeType == XmlNodeType.Whitespace)
					{
						// The XmlReader works like XDocument here; XmlNodeType.Elements will have whitespace after them
						// until an EndElement node type is reached. Actually, an EndElement is the next node type for each
						// XmlNodeType.Element that gets hit here.
						_xmlReader.Skip();
					}
				}
				_xmlReader.Read();

				return WorkItem.FromResult(false);
			}
			bool result = true;
			// The context is pushed only for a non-empty Choice, and it is popped under the same
			// condition. While the children load, IsInAlternateContentChoice is true and
			// MarkCurrentAlternateContentChoiceUnsupported has a target.
			return Async.If(!isEmptyElement, () =>
			{
				_alternateContentChoiceContexts.Push(new AlternateContentChoiceContext());
                WorkItem wi = LoadChildElementsHelper(_loadChildContextStack.Count, 0, AlternateContentStatus.NotInAlternateContent);
				return wi;
			}).Then(() =>
			{
				if (!isEmptyElement)
				{
					// If a descendant marked this Choice unsupported, the reader moves past the
					// end tag and the result becomes false. The children's callbacks have already
					// run by then.
					var context = _alternateContentChoiceContexts.Pop();
					if (context.IsUnsupported)
					{
						_xmlReader.Read();
						result = false;
					}
				}
				return result;
			},WorkItemContinuationType.AfterAllWork);
		}

		/// <summary>
		/// A Fallback that is reached while the AlternateContent is still pending is always
		/// accepted. No AlternateContentChoiceContext is pushed, so IsInAlternateContentChoice
		/// stays false inside it.
		/// </summary>
		private WorkItem<bool> TryLoadFallbackElement(QualifiedNameInfo elementName, int currentChildIndex, AlternateContentStatus alternateContentStatus)
		{
			if (alternateContentStatus != AlternateContentStatus.InAlternateContentPendingAcceptableChoice)
			{
				_xmlReader.Skip();
				return WorkItem.FromResult(false);
			}
			bool isEmptyElement = _xmlReader.IsEmptyElement;
            ReadAttributesAndValue(elementName, false);
			CurrentElementName = elementName;
			CurrentElementIndex = currentChildIndex;
            return Async.If(!isEmptyElement, () =>
            {
                return LoadChildElementsHelper(_loadChildContextStack.Count, 0, AlternateContentStatus.NotInAlternateContent, false, false);
            }).Then(() =>
            {
                return true;
            }, WorkItemContinuationType.AfterAllWork);
		
		}


		/// <summary>
		/// Set only by LoadUnknownElementChild for the duration of each callback it makes.
		/// </summary>
		public UnknownElementCache CurrentUnknownElementCache
		{
			get
			{
				return _currentUnknownElementCache;
			}
		}

		/// <summary>
		/// True while the children of an accepted Choice are loading, at any depth below it.
		/// </summary>
		public bool IsInAlternateContentChoice
		{
			get
			{
				return (_alternateContentChoiceContexts.Count != 0);
			}
		}

		/// <summary>
		/// Namespace URI of the reader's current node, exactly as the reader reports it.
		/// </summary>
		public string NamespaceUriRaw
		{
			get
			{
				return _xmlReader.NamespaceURI;
			}
		}

		/// <summary>
		/// Mutable class rather than struct, so that setting the flag through Peek changes the
		/// instance on the stack.
		/// </summary>
		private class AlternateContentChoiceContext
		{
			public bool IsUnsupported;
		}

		/// <summary>
		/// State of one open element. It is accessed in place through the array, so the lazily
		/// created ignorable set and the fast-loading flag persist on the stored element.
		/// </summary>
		private struct ElementContext
		{
			public readonly int OriginalContextStackCount;
			public readonly object OriginalContextStackCurrent;
			private HashSet<string> _ignorableNamespaces;
			public bool UseFastLoading;

			/// <summary>
			/// Records the part manager's ContextStack as it was when the element opened, so that
			/// PopElementContext can restore it.
			/// </summary>
			public ElementContext(XmlReadManager manager)
			{
				OriginalContextStackCount = manager._partManager.ContextStack.Count;
				OriginalContextStackCurrent = manager._partManager.ContextStack.Current;
				UseFastLoading = false;
				_ignorableNamespaces = null;
			}

			public bool ContainsIgnorableNamespace(string namespaceUri)
			{
				// A default-constructed context has no set and reports no ignorable namespaces.
				return (_ignorableNamespaces != null) && _ignorableNamespaces.Contains(namespaceUri);
			}

			/// <summary>
			/// Created on first use, so elements without mc:Ignorable allocate nothing.
			/// </summary>
			public HashSet<string> IgnorableNamespaces
			{
				get
				{
					if (_ignorableNamespaces == null)
					{
						_ignorableNamespaces = new HashSet<string>();
					}
					return _ignorableNamespaces;
				}
			}
		}

        /// <summary>
        /// Pending means no Choice or Fallback has been accepted yet under the current
        /// AlternateContent. Accepted makes later branches get skipped. Choice and Fallback
        /// elements met outside AlternateContent are skipped as well.
        /// </summary>
        private enum AlternateContentStatus
        {
            NotInAlternateContent,
            InAlternateContentPendingAcceptableChoice,
            InAlternateContentChoiceAccepted
        }
        /// <summary>
        /// Per-level state for LoadChildElementsHelper. ElementName and the flags describe the
        /// child currently being processed at that level, and CurrentChildIndex counts the children
        /// finished so far.
        /// </summary>
        private struct LoadChildContext
        {
            public int CurrentChildIndex;
            public AlternateContentStatus AlternateContentStatus;
            public QualifiedNameInfo ElementName;
            public ElementLoadCallbacks ElementLoadCallbacks;
            public bool ShouldReadPastEndElement;
            public bool ShouldIncrementChildIndex;
            public bool IsNormalElement;
            public bool IsEmptyElement;
        }
    }
}
