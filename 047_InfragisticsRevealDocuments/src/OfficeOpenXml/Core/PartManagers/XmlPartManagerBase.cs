/*
 * Base class for package parts stored as XML. It ties each part to an XmlReadManager for loading
 * and an XmlWriteManager for saving. Load creates a fresh ContextStack and runs LoadCore, which
 * opens a reader on PartStream and, when the stream has a first node, hands element parsing to the
 * read manager. Callbacks for individual elements sit in a dictionary keyed by strict qualified
 * name; the Register methods fill it and GetElementLoadCallbacks looks entries up. Save creates a
 * ContextStack seeded with the save context, opens a buffered UTF-8 writer, optionally writes the
 * XML declaration, then calls the subclass's SaveCore.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Text;
using System.Xml;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers
{
    internal abstract class XmlPartManagerBase : PartManagerBase
    {
        public const string NamespaceDeclarationPrefix = "xmlns";
        public const string NamespaceDeclarationNamespace = "http://www.w3.org/2000/xmlns/";
        public const string NamespaceSeparator = "/";
        public const char NamespaceSeparatorChar = '/';

        /// <summary>
        /// Strict names of the markup-compatibility AlternateContent, Choice and Fallback elements.
        /// Both Register methods return without storing anything when asked to register one of
        /// these.
        /// </summary>
        private const string AlternateContentStrictName = "http://schemas.openxmlformats.org/markup-compatibility/2006/AlternateContent";
        private const string ChoiceStrictName = "http://schemas.openxmlformats.org/markup-compatibility/2006/Choice";
        private const string FallbackStrictName = "http://schemas.openxmlformats.org/markup-compatibility/2006/Fallback";

        /// <summary>
        /// Created anew at the start of each Load and Save, null before either has run, and cleared
        /// by the cleanup delegate in Load.
        /// </summary>
        private ContextStack _contextStack;
        /// <summary>
        /// Each value holds an element-loaded and a children-loaded callback. Each Register method
        /// replaces one of the two and carries the other over.
        /// </summary>
        private Dictionary<string, ElementLoadCallbacks> _elementLoadCallbacksByStrictName;
        /// <summary>
        /// Nesting depth of unsupported-content regions; Enter and Exit calls are meant to pair up
        /// so the depth returns to zero.
        /// </summary>
        private int _isInUnsupportedContentRegionCount;
        private XmlReadManager _xmlReadManager;
        private XmlWriteManager _xmlWriteManager;    
        
        protected abstract WorkItem SaveCore(Object context);

        public XmlPartManagerBase()
            : base()
        {
            _elementLoadCallbacksByStrictName = new Dictionary<string, ElementLoadCallbacks>();
        }

        protected override void InitializeForSerialization()
        {
            base.InitializeForSerialization();

            // Replaces the dictionary with a new one holding the same entries, so later
            // registrations on this object go to a dictionary separate from the one it held
            // before.
            _elementLoadCallbacksByStrictName = new Dictionary<string, ElementLoadCallbacks>(_elementLoadCallbacksByStrictName);
        }

        public override WorkItem<Object> Load()
        {
            // The first delegate does the load with a fresh context stack; the second sets the
            // context stack and read manager fields back to null.
            return Async.Try(() =>
            {
                _contextStack = new ContextStack();
                return LoadCore();
            }, () =>
                {
                    _contextStack = null;
                    _xmlReadManager = null;
                });
        }


        public override WorkItem Save(object context)
        {
            _contextStack = new ContextStack();

            // A null context is not pushed, so SaveCore then starts with an empty stack.
            if (context != null)
            {
                _contextStack.Push(context);
            }

            // Async.Using scopes the writer to this save. The write manager is created before the
            // declaration and SaveCore because both write through it.
            return Async.Using(CreateXmlWriter(),
                               (xmlWriter) =>
                               {
                                   _xmlWriteManager = new XmlWriteManager(this,
                                                                          xmlWriter);

                                   if (ShouldWriteXmlDeclaration)
                                   {
                                       _xmlWriteManager.WriteXmlDeclaration("1.0"/*version*/,
                                                                            "UTF-8"/*encoding*/,
                                                                            "yes"/*standalone*/);
                                   }

                                   return SaveCore(context);
                               });
        }

        public void EnterUnsupportedContentRegion()
        {
            _isInUnsupportedContentRegionCount++;
        }

        public void ExitUnsupportedContentRegion()
        {
            // Only the outermost exit clears the flag. After Enter, Enter, Exit the count is 1 and
            // HaveCreatedRunInUnsupportedContentRegion keeps its value; the next Exit brings the
            // count to 0 and resets the flag to false.
            _isInUnsupportedContentRegionCount--;

            if (_isInUnsupportedContentRegionCount == 0)
            {
                HaveCreatedRunInUnsupportedContentRegion = false;
            }
        }

        [Conditional("DEBUG")]
        public void DebugAssertCanIgnoreChildren(string message)
        {
        }


        public ElementLoadCallbacks GetElementLoadCallbacks(QualifiedNameInfo elementName)
        {
            // Resolves the name to its strict form against DocumentManager first, so the lookup
            // matches the strict names the callbacks were registered under.
            return GetElementLoadCallbacks(elementName.GetStrictQualifiedName(DocumentManager));
        }


        public ElementLoadCallbacks GetElementLoadCallbacks(string strictQualifiedName)
        {
            ElementLoadCallbacks elementLoadCallbacks;

            // When nothing is registered, TryGetValue leaves the default ElementLoadCallbacks
            // value, and that is what the caller receives.
            _elementLoadCallbacksByStrictName.TryGetValue(strictQualifiedName, out elementLoadCallbacks);

            return elementLoadCallbacks;
        }

        public virtual UnknownElementAction GetUnknownElementAction(string strictElementName)
        {
            // By default the unsupported content is reported to the document manager and the
            // element is skipped; overrides can choose another action.
            DocumentManager.OnUnsupportedContentDetected();

            return UnknownElementAction.Ignore;
        }

        public virtual void OnUnknownStructureElementAndChildrenLoaded(UnknownElementCache unknownElement)
        {
        }

        public virtual void OnUnknownStructureLoaded(UnknownStructure unknownStructure)
        {
        }

        public virtual void OnUnknownXmlLoaded(string strictElementName, string xml)
        {
        }

        public void RegisterOnChildrenLoadedCallback(string strictElementName, Action<XmlPartManagerBase> onChildrenLoaded, bool checkForPreviousRegistration = true)
        {

            if (strictElementName == AlternateContentStrictName ||
                strictElementName == ChoiceStrictName ||
                strictElementName == FallbackStrictName)
            {
                return;
            }

            ElementLoadCallbacks elementLoadCallbacks;

            if (_elementLoadCallbacksByStrictName.TryGetValue(strictElementName, out elementLoadCallbacks))
            {
                if (checkForPreviousRegistration &&
                    elementLoadCallbacks.OnChildrenLoaded != null &&
                    onChildrenLoaded != null)
                {//this means we are registering a new callback for an element that already had one registered. 
                 //if this is legitimate, simply set checkForPreviousRegistration = false;

                    bool fSameMethod = IsSameCallback(elementLoadCallbacks.OnChildrenLoaded, onChildrenLoaded);
                }
            }

            // Keeps the existing element-loaded callback and replaces only the children-loaded
            // one, so a null onChildrenLoaded clears a callback registered earlier. When no entry
            // existed, the carried value comes from the default left by TryGetValue.
            _elementLoadCallbacksByStrictName[strictElementName] = new ElementLoadCallbacks(elementLoadCallbacks.OnElementLoaded, onChildrenLoaded);
        }

        /// <summary>
        /// Treats two callbacks as the same when the target's ToString text and the method name
        /// both match, with the text "Null" used for a missing target. Two delegates to the same
        /// static method Foo both give "Null.Foo" and compare equal. Returns false when either
        /// delegate or its Method is null.
        /// </summary>
        private static bool IsSameCallback(Action<XmlPartManagerBase> callback1, Action<XmlPartManagerBase> callback2)
        {
            if (callback1 == null || callback2 == null)
            {
                return false;
            }

            if (callback1.Method == null || callback2.Method == null)
            {
                return false;
            }

            var target1 = callback1.Target == null ? "Null" : callback1.Target.ToString();
            var target2 = callback2.Target == null ? "Null" : callback2.Target.ToString();

            var name1 = string.Format("{0}.{1}", target1, callback1.Method.Name);
            var name2 = string.Format("{0}.{1}", target2, callback2.Method.Name);

            return string.Equals(name1, name2);
        }

        public void RegisterOnElementLoadedCallback(string strictElementName, Action<XmlPartManagerBase> onElementLoaded, bool checkForPreviousRegistration = true)
        {
            if (strictElementName == AlternateContentStrictName ||
                strictElementName == ChoiceStrictName ||
                strictElementName == FallbackStrictName)
            {
                return;
            }
            
            ElementLoadCallbacks elementLoadCallbacks;

            if (_elementLoadCallbacksByStrictName.TryGetValue(strictElementName, out elementLoadCallbacks))
            {
                if (checkForPreviousRegistration && 
                    elementLoadCallbacks.OnElementLoaded != null &&
                    onElementLoaded != null)
                {//this means we are registering a new callback for an element that already had one registered. 
                    //if this is legitimate, simply set checkForPreviousRegistration = false;

                    bool fSameMethod = IsSameCallback(elementLoadCallbacks.OnElementLoaded, onElementLoaded);
                }
            }

            // Mirror of the children-loaded case: replaces the element-loaded callback and keeps
            // the existing children-loaded one.
            _elementLoadCallbacksByStrictName[strictElementName] = new ElementLoadCallbacks(onElementLoaded, elementLoadCallbacks.OnChildrenLoaded);
        }

        public virtual bool ShouldLoadAlternateContentChoice(string requiresAttributeValue)
        {
            //Check whether the required XML Namespaces declarations are supported by our application

            //See 2006/main.xsd: xsd:restriction base="xsd:NMTOKENS" - the string is a space-delimited list of XML prefixes

            if (string.IsNullOrEmpty(requiresAttributeValue))
                return true;

            // Each prefix in the space-separated Requires list is resolved through the read
            // manager, so this only works during a load. A prefix that resolves to nothing is
            // skipped, and the first resolved namespace DocumentManager does not recognize rejects
            // the Choice. For "a14 x", where a14 resolves to a recognized namespace and x to none,
            // the result is true.
            string[] xmlPrefixes = requiresAttributeValue.Split(' ');

            foreach (string xmlPrefix in xmlPrefixes)
            {
                string xmlNamespace = _xmlReadManager.LookupNamespace(xmlPrefix);

                if (!string.IsNullOrEmpty(xmlNamespace))
                {
                    if (!DocumentManager.IsNamespaceRecognized(xmlNamespace))
                    {
                        return false; //do not load this AlternateContent Choice
                    }
                }
            }

            return true;
        }

        public virtual bool ShouldLoadChildren(string strictElementName)
        {
            // Returns false while the current context says children should be ignored; this reads
            // the context stack that Load or Save creates.
            return !ContextStack.ShouldIgnoreChildren;
        }

        public virtual OverwriteRoundTripDataResult TryOverwriteRoundTripData(UnknownElementCache elementData, Stack<UnknownElementCache> ancestorStack)
        {
            // By default nothing is written for a cached unknown element, and the result reports
            // that.
            return OverwriteRoundTripDataResult.NothingWritten;
        }

        [Conditional("DEBUG")]
        public void VerifyCurrentElementName(string strictElementName)
        {
            string s = _xmlReadManager.CurrentElementName.GetStrictQualifiedName(DocumentManager);
        }

        protected virtual XmlReader CreateXmlReader()
        {
            // DTD content is ignored and the resolver is null, so the reader fetches no external
            // DTDs or entities while parsing the part.
            XmlTextReader xmlTextReader = new XmlTextReader(PartStream);
            xmlTextReader.DtdProcessing = DtdProcessing.Ignore;
            xmlTextReader.XmlResolver = null;
            return xmlTextReader;
        }

        protected virtual XmlWriter CreateXmlWriter()
        {
            // Wraps the part stream in a 65536-byte buffer and writes UTF-8, the encoding Save
            // names in the XML declaration.
            return new XmlTextWriter(new BufferedStream(PartStream, 65536), Encoding.UTF8);
        }

        protected virtual WorkItem<Object> LoadCore()
        {
            return Async.Using(CreateXmlReader(),
                               (xmlReader) =>
                               {
                                   // Read returns false for a stream with no nodes. In that case
                                   // no read manager is created and the chain goes straight to
                                   // returning LoadedData.
                                   return Async.If(xmlReader.Read(), /*further processing should continue only upon existence of a readable XML document*/
                                                   () =>
                                                   {                                                       
                                                       _xmlReadManager = new XmlReadManager(this, xmlReader);

                                                       return _xmlReadManager.LoadChildElements();
                                                   });
                               }).Then(
                               () => LoadedData); /*returns null if XmlReader is null or has not content*/
        }

        public ContextStack ContextStack
        {
            get
            {
                return _contextStack;
            }
        }

        /// <summary>
        /// Returned as the result of LoadCore; this class never assigns it, so it stays null unless
        /// it is set during loading.
        /// </summary>
        public Object LoadedData { get; set; }
        public bool HaveCreatedRunInUnsupportedContentRegion { get; set; }

        public bool IsInUnsupportedContentRegion
        {
            get
            {
                return _isInUnsupportedContentRegionCount != 0;
            }
        }

        /// <summary>
        /// Save writes the XML declaration only while this is true.
        /// </summary>
        protected virtual bool ShouldWriteXmlDeclaration
        {
            get { return true; }
        }

        /// <summary>
        /// Null until LoadCore reads a first node, and cleared again by the cleanup delegate in
        /// Load.
        /// </summary>
        public XmlReadManager XmlReadManager
        {
            get
            {
                return _xmlReadManager;
            }
        }

        /// <summary>
        /// Null until Save creates it.
        /// </summary>
        public XmlWriteManager XmlWriteManager
        {
            get
            {
                return _xmlWriteManager;
            }
        }
    }
}
