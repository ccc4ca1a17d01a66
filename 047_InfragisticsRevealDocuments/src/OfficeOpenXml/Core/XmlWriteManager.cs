/*
 * Writes one XML part through an XmlWriter. Callers name elements and attributes with strict
 * "namespace/localName" strings, which are split at the last slash, mapped to the package's
 * conformance namespace and paired with the prefix already declared on the writer. Ignorable
 * namespace declarations are queued and emitted as one Ignorable attribute just before the next
 * start tag, end tag, text or raw XML, so they must follow a start element while its tag is open.
 * It also writes AlternateContent blocks and replays cached unknown elements, letting the part
 * manager write each one itself first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    internal class XmlWriteManager
    {
        private readonly OfficeDocumentManager _documentManager;
        /// <summary>
        /// Prefixes declared as ignorable since the last flush; emptied each time the Ignorable
        /// attribute is written.
        /// </summary>
        private readonly List<string> _ignorablePrefixes;
        private readonly XmlPartManagerBase _partManager;
        private readonly XmlWriter _writer;

        public XmlWriteManager(XmlPartManagerBase partManager, XmlWriter writer)
        {
            _ignorablePrefixes = new List<string>();

            _documentManager = partManager.DocumentManager;
            _partManager = partManager;
            _writer = writer;
        }

        public string LookupPrefix(XmlNamespaceDefinitionBase namespaceDefinition)
        {
            // Returns the prefix the writer has in scope for the conformance-specific URI, or null
            // when none is declared; WriteAlternateContentElement relies on the null case to find
            // namespaces it must declare.
            return _writer.LookupPrefix(namespaceDefinition.GetNamespaceUri(_documentManager.Conformance));
        }

        private void ParseQualifiedName(string strictQualifiedName, out string prefix, out string localName, out string namespaceName)
        {
            // Splits at the last slash, so "ns/sheetData" gives namespace "ns" and local name
            // "sheetData". A name with no slash gets an empty namespace and an empty, not null,
            // prefix, so a caller's default prefix is never used for it.
            int lastIndexOfSlash = strictQualifiedName.LastIndexOf('/');
            if (lastIndexOfSlash < 0)
            {
                localName = strictQualifiedName;
                namespaceName = "";
                prefix = string.Empty;
                return;
            }

            localName = strictQualifiedName.Substring(lastIndexOfSlash + 1);
            namespaceName = strictQualifiedName.Substring(0, lastIndexOfSlash);

            // In strict packages the namespace is used exactly as given.
            if (_documentManager.Conformance != ST_ConformanceClass.strict)
            {
                // If the namespace name is recognized, make sure to get the proper version of it
                // for the file's conformance level.
                XmlNamespaceDefinitionBase nsDef = _documentManager.GetNamespaceDefinition(namespaceName);
                if (nsDef != null)
                    namespaceName = nsDef.GetNamespaceUri(_documentManager.Conformance);
            }

            prefix = _writer.LookupPrefix(namespaceName);

            // If no prefix is in scope, the same URI with a trailing slash is tried; when that
            // form is declared, its prefix and the slashed URI are both used, otherwise the prefix
            // stays null or empty.
            if (string.IsNullOrEmpty(prefix))
            {
                string baseUri = namespaceName + '/';
                prefix = _writer.LookupPrefix(baseUri);
                if (!string.IsNullOrEmpty(prefix))
                    namespaceName = baseUri;
            }
        }

        private void VerifyIgnorableAttribute()
        {
            if (_ignorablePrefixes.Count == 0)
                return;

            // The attribute can only go on a start tag that is still open, so every method that
            // moves the writer past the tag calls this first. Pending prefixes "a" and "b" produce
            // Ignorable="a b" after the markup-compatibility namespace is declared.
            WriteNamespaceDeclaration(MarkupCompatibility2006.Instance);
            WriteAttribute("http://schemas.openxmlformats.org/markup-compatibility/2006/Ignorable", string.Join(" ", _ignorablePrefixes));

            _ignorablePrefixes.Clear();
        }

        public void WriteAlternateContentElement(IEnumerable<AlternateContentChoice> choices, Action fallbackContent = null, bool closeElement = true)
        {
            if (choices != null)
            {
                // A set, so a namespace required by several choices is declared once; only
                // namespaces with no prefix in scope are collected.
                var namespacesToDeclare = new HashSet<XmlNamespaceDefinitionBase>();
                foreach (var choice in choices)
                {
                    foreach (var requiredNamespace in
                        from n in choice.RequiredNamespaces
                        where LookupPrefix(n) == null
                        select n)
                    {
                        namespacesToDeclare.Add(requiredNamespace);
                    }
                }

                MarkupCompatibility2006.WriteAlternateContentElement(_partManager);

                foreach (var namespaceToDeclare in namespacesToDeclare)
                {
                    // Declared on the AlternateContent element itself, before any Choice, so every
                    // choice can use these prefixes.
                    WriteNamespaceDeclaration(namespaceToDeclare);
                }

                foreach (var choice in choices)
                {
                    MarkupCompatibility2006.WriteChoiceElement(_partManager, choice.RequiredNamespaces);
                    // Each choice's content sits between its own start and end, so ChoiceContent
                    // must leave the writer at the depth it found it.
                    choice.ChoiceContent();
                    WriteEndElement();
                }
            }

            if (fallbackContent != null)
            {
                MarkupCompatibility2006.WriteFallbackElement(_partManager);
                fallbackContent();

                WriteEndElement();
            }

            // With closeElement false, AlternateContent stays open and the caller must close it
            // with WriteEndElement.
            if (closeElement)
                WriteEndElement();
        }

        public void WriteAttribute(string strictAttributeName, string value)
        {
            // A null value writes no attribute at all, while an empty string still writes one.
            if (value == null)
                return;

            string prefix, localName, namespaceName;
            ParseQualifiedName(strictAttributeName, out prefix, out localName, out namespaceName);

            WriteAttribute(prefix, localName, namespaceName, value);
        }

        public void WriteAttribute(string prefix, string localName, string namespaceUri, string value)
        {
            _writer.WriteAttributeString(prefix, localName, namespaceUri, value);
        }

        public void WriteAttributeLocal(string localName, string value)
        {
            _writer.WriteAttributeString(localName, value);
        }

        public void WriteEndElement()
        {
            // Flushing before closing puts pending Ignorable prefixes on the element being closed
            // when it received no content.
            VerifyIgnorableAttribute();
            _writer.WriteEndElement();
        }

        public void WriteStartElement(string strictAttributeName)
        {
            WriteStartElement(strictAttributeName, null);
        }

        public void WriteStartElement(string strictElementName, string defaultPrefix)
        {
            string prefix, localName, namespaceUri;
            ParseQualifiedName(strictElementName, out prefix, out localName, out namespaceUri);
            // The default prefix applies only when ParseQualifiedName found no prefix and returned
            // null, never when it returned an empty one.
            WriteStartElement(prefix ?? defaultPrefix, localName, namespaceUri);
        }

        public void WriteStartElement(string prefix, string localName, string namespaceUri)
        {
            // Pending Ignorable prefixes are flushed onto the parent before the child starts.
            VerifyIgnorableAttribute();
            _writer.WriteStartElement(prefix, localName, namespaceUri);
        }

        /// <summary>
        /// Flushes pending ignorable prefixes first, so they stay attached to the element started
        /// before it.
        /// </summary>
        public void WriteStartElementLocal(string localName)
        {
            VerifyIgnorableAttribute();
            _writer.WriteStartElement(localName);
        }

        public void WriteNamespaceDeclaration(XmlNamespaceDefinitionBase namespaceDefinition, bool isIgnorable = false)
        {
            WriteNamespaceDeclaration(namespaceDefinition.NamespacePrefix, namespaceDefinition.GetNamespaceUri(_documentManager.Conformance), isIgnorable);
        }

        private void WriteNamespaceDeclaration(string namespacePrefix, string strictNamespaceUri, bool isIgnorable = false)
        {
            string namespaceUri = strictNamespaceUri;

            // In strict packages the URI is written as given.
            if (_documentManager.Conformance != ST_ConformanceClass.strict)
            {
                // If the namespace name is recognized, make sure to get the proper version of it
                // for the file's conformance level.
                XmlNamespaceDefinitionBase nsDef = _documentManager.GetNamespaceDefinition(strictNamespaceUri);
                if (nsDef != null)
                    namespaceUri = nsDef.GetNamespaceUri(_documentManager.Conformance);
            }

            // Written as an xmlns attribute, so this must run while a start tag is open.
            _writer.WriteAttributeString("xmlns", namespacePrefix, "http://www.w3.org/2000/xmlns/", namespaceUri);

            if (isIgnorable)
                _ignorablePrefixes.Add(namespacePrefix);
        }

        public void WriteRawXml(string xml)
        {
            VerifyIgnorableAttribute();
            _writer.WriteRaw(xml);
        }

        public void WriteUnknownStructure(UnknownStructure unknownStructure)
        {
            VerifyIgnorableAttribute();

            // A fresh ancestor stack for each structure; the recursion pushes and pops, so it is
            // empty again when this returns.
            var ancestorStack = new Stack<UnknownElementCache>();
            WriteUnknownElement(unknownStructure.RootElement, ancestorStack);
        }

        private void WriteUnknownElement(UnknownElementCache elementData, Stack<UnknownElementCache> ancestorStack)
        {
            // The part manager sees the element and its ancestor stack and may write part or all
            // of the element itself.
            OverwriteRoundTripDataResult result = _partManager.TryOverwriteRoundTripData(elementData, ancestorStack);
            // ElementAndDescendantsWritten means nothing is left to write, not even the end tag.
            if (result == OverwriteRoundTripDataResult.ElementAndDescendantsWritten)
                return;

            // With ElementStartWritten the start tag, attributes and value are skipped, but
            // children and the end tag are still written here; any other result writes everything
            // from the cache.
            if (result != OverwriteRoundTripDataResult.ElementStartWritten)
            {
                // Write the element's start
                QualifiedNameInfo elementNameInfo = elementData.ElementName.ToCurrentConformance(_documentManager);
                WriteStartElement(elementNameInfo.Prefix, elementNameInfo.LocalName, elementNameInfo.NamespaceURI);

                if (elementData.HasAttributes)
                {
                    // Write attributes
                    foreach (AttributeValue attributeValue in elementData.Attributes)
                    {
                        QualifiedNameInfo attributeNameInfo = attributeValue.AttributeName.ToCurrentConformance(_documentManager);
                        WriteAttribute(attributeNameInfo.Prefix, attributeNameInfo.LocalName, attributeNameInfo.NamespaceURI, attributeValue.Value);
                    }
                }

                if (elementData.Value != null)
                {
                    // Write the element's value
                    WriteValue(elementData.Value);
                }
            }

            if (elementData.HasChildren)
            {
                // Write child elements
                ancestorStack.Push(elementData);
                foreach (UnknownElementCache childData in elementData.Children)
                {
                    WriteUnknownElement(childData, ancestorStack);
                }
                ancestorStack.Pop();
            }

            // Write the element's end
            WriteEndElement();
        }

        public void WriteValue(string value)
        {
            VerifyIgnorableAttribute();
            _writer.WriteString(value);
        }

        public void WriteXmlDeclaration(string version, string encoding, string standalone)
        {
            VerifyIgnorableAttribute();

            // Empty encoding or standalone arguments are left out, so ("1.0", "UTF-8", "") gives
            // version="1.0" encoding="UTF-8".
            string body = "version=\"" + version + "\"";
            if (encoding.Length > 0)
            {
                body += " encoding=\"" + encoding + "\"";
            }
            if (standalone.Length > 0)
            {
                body += " standalone=\"" + standalone + "\"";
            }

            _writer.WriteProcessingInstruction("xml", body);
        }
    }
}
