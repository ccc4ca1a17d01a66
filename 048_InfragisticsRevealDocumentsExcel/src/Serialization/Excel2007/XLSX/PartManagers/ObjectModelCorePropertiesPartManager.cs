/*
 * Maps the package core-properties part to and from the workbook's DocumentProperties. Loading
 * works through element callbacks registered in the constructor: the coreProperties callback
 * pushes the workbook's DocumentProperties onto the context stack, and each child callback looks
 * that object up, reads its element and copies the value onto the matching property. Saving opens
 * the root element, writes each child element whose source property has content, closes every
 * child with WriteEndElement, and finally closes the root.
 */
using System;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	internal sealed class ObjectModelCorePropertiesPartManager : CorePropertiesPartManager
	{
		#region Singleton

		private ObjectModelCorePropertiesPartManager()
		{
			// Each registration binds a namespace-qualified element name to the static loader for
			// that element; this runs once, when Instance is created.
			this.RegisterOnElementLoadedCallback(
				"http://schemas.openxmlformats.org/package/2006/metadata/core-properties/category",
				LoadCategoryElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://schemas.openxmlformats.org/package/2006/metadata/core-properties/contentStatus",
				LoadContentStatusElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://schemas.openxmlformats.org/package/2006/metadata/core-properties/coreProperties",
				LoadCorePropertiesElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://schemas.openxmlformats.org/package/2006/metadata/core-properties/keywords",
				LoadKeywordsElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://schemas.openxmlformats.org/package/2006/metadata/core-properties/lastModifiedBy",
				LoadLastModifiedByElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://purl.org/dc/elements/1.1/creator",
				LoadCreatorElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://purl.org/dc/elements/1.1/description",
				LoadDescriptionElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://purl.org/dc/elements/1.1/subject",
				LoadSubjectElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://purl.org/dc/elements/1.1/title",
				LoadTitleElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://purl.org/dc/terms/created",
				LoadCreatedElement,
				true);
			this.RegisterOnElementLoadedCallback(
				"http://purl.org/dc/terms/modified",
				LoadModifiedElement,
				true);
		}

		public static readonly ObjectModelCorePropertiesPartManager Instance = new ObjectModelCorePropertiesPartManager();

		#endregion // Singleton

		#region Base Member Overrides

		/// <summary>
		/// Each Write*Element call opens an element that the WriteEndElement right after it closes,
		/// so every pair must stay together and inside the root. Title, subject, keywords,
		/// description, category and status are skipped when null or empty, while the author is
		/// skipped when null, empty or only whitespace.
		/// </summary>
		protected override WorkItem SaveCore(object context)
		{
			var workbook = this.ExcelDocumentManager.Workbook;

			// Opens the coreProperties root; every child below is written inside it until the
			// final WriteEndElement.
			CoreProperties.WriteCorePropertiesElement(this);

			// 'dc:title'.

			if (!String.IsNullOrEmpty(workbook.DocumentProperties.Title))
			{
				DcElements.WriteTitleElement(this, workbook.DocumentProperties.Title);
				this.XmlWriteManager.WriteEndElement();
			}

			// 'dc:subject'.

			if (!String.IsNullOrEmpty(workbook.DocumentProperties.Subject))
			{
				DcElements.WriteSubjectElement(this, workbook.DocumentProperties.Subject);
				this.XmlWriteManager.WriteEndElement();
			}

			// 'dc:creator'.

			if (!String.IsNullOrWhiteSpace(workbook.DocumentProperties.Author))
			{
				// Author is trimmed, so "  x  " is written as "x"; a value of "   " passes
				// IsNullOrEmpty but fails IsNullOrWhiteSpace, so it writes no creator element.
				DcElements.WriteCreatorElement(this, workbook.DocumentProperties.Author.Trim());
				this.XmlWriteManager.WriteEndElement();
			}

			// 'cp:keywords'.

			if (!String.IsNullOrEmpty(workbook.DocumentProperties.Keywords))
			{
				CoreProperties.WriteKeywordsElement(this, null, workbook.DocumentProperties.Keywords);
				this.XmlWriteManager.WriteEndElement();
			}

			// 'dc:description'.

			if (!String.IsNullOrEmpty(workbook.DocumentProperties.Comments))
			{
				DcElements.WriteDescriptionElement(this, workbook.DocumentProperties.Comments);
				this.XmlWriteManager.WriteEndElement();
			}

			// 'cp:lastModifiedBy'.

			if (!String.IsNullOrWhiteSpace(workbook.DocumentProperties.Author))
			{
				// The same trimmed Author value fills lastModifiedBy as well as creator, under the
				// same whitespace check.
				CoreProperties.WriteLastModifiedByElement(this, workbook.DocumentProperties.Author.Trim());
				this.XmlWriteManager.WriteEndElement();
			}

			// 'dcterms:created'.

			var timestamp = DateTime.Now;
			// One DateTime.Now value is captured and written to both created and modified, so the
			// two timestamps are identical; unlike the other elements, these two are written on
			// every save whatever the document properties hold.
			DcTerms.WriteCreatedElement(this, timestamp);
			this.XmlWriteManager.WriteEndElement();

			// 'dcterms:modified'.

			DcTerms.WriteModifiedElement(this, timestamp);
			this.XmlWriteManager.WriteEndElement();

			// 'cp:category'.

			if (!String.IsNullOrEmpty(workbook.DocumentProperties.Category))
			{
				CoreProperties.WriteCategoryElement(this, workbook.DocumentProperties.Category);
				this.XmlWriteManager.WriteEndElement();
			}

			// 'cp:contentStatus'.

			if (!String.IsNullOrEmpty(workbook.DocumentProperties.Status))
			{
				CoreProperties.WriteContentStatusElement(this, workbook.DocumentProperties.Status);
				this.XmlWriteManager.WriteEndElement();
			}

			// Closes the coreProperties root opened by WriteCorePropertiesElement.
			this.XmlWriteManager.WriteEndElement();

			return null;
		}

		#endregion // Base Member Overrides

		#region Private/Internal Methods

		// 'cp:category' elements.

		private static void LoadCategoryElement(XmlPartManagerBase partManager)
		{
			// The target object comes from the context stack, where LoadCorePropertiesElement
			// pushes it; if none is found, the element is ignored and nothing is read from it.
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string category;
			CoreProperties.ReadCategoryElement(partManager, out category);
			documentProperties.Category = category;
		}

		// 'cp:contentStatus' elements.

		private static void LoadContentStatusElement(XmlPartManagerBase partManager)
		{
			// Looked up the same way as in the other child loaders; a missing DocumentProperties
			// skips the element.
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string contentStatus;
			CoreProperties.ReadContentStatusElement(partManager, out contentStatus);
			// The contentStatus element maps to DocumentProperties.Status, the property that
			// SaveCore writes back as contentStatus.
			documentProperties.Status = contentStatus;
		}

		// 'cp:coreProperties' elements.

		private static void LoadCorePropertiesElement(XmlPartManagerBase partManager)
		{
			// The static callback receives only the base part manager, so the workbook is reached
			// through the cast in GetExcelDocumentManager.
			var workbook = GetExcelDocumentManager(partManager).Workbook;

			// Push the core document properties onto the object context stack.

			partManager.ContextStack.Push(workbook.DocumentProperties);
		}

		// 'dcterms:created' elements.

		private static void LoadCreatedElement(XmlPartManagerBase partManager)
		{
			DateTime time;
			DcTerms.ReadCreatedElement(partManager, out time);
		}

		// 'dc:creator' elements.

		private static void LoadCreatorElement(XmlPartManagerBase partManager)
		{
			// Same lookup as the other child loaders; without a DocumentProperties on the stack,
			// the creator element is skipped.
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string creator;
			DcElements.ReadCreatorElement(partManager, out creator);
			// The creator element becomes Author; on save, Author feeds both creator and
			// lastModifiedBy.
			documentProperties.Author = creator;
		}

		// 'dc:description' elements.

		private static void LoadDescriptionElement(XmlPartManagerBase partManager)
		{
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string description;
			DcElements.ReadDescriptionElement(partManager, out description);
			// The description element maps to Comments, which SaveCore writes back as
			// dc:description.
			documentProperties.Comments = description;
		}

		// 'cp:keywords' elements.

		private static void LoadKeywordsElement(XmlPartManagerBase partManager)
		{
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string languageValue;
			string keywords;
			CoreProperties.ReadKeywordsElement(
				partManager,
				out languageValue,
				out keywords);
			// Only the keywords text is stored; SaveCore writes the keywords element with a null
			// first value.
			documentProperties.Keywords = keywords;
		}

		// 'cp:lastModifiedBy' elements.

		private static void LoadLastModifiedByElement(XmlPartManagerBase partManager)
		{
			string lastModifiedBy;
			CoreProperties.ReadLastModifiedByElement(partManager, out lastModifiedBy);
		}

		// 'dcterms:modified' elements.

		private static void LoadModifiedElement(XmlPartManagerBase partManager)
		{
			DateTime time;
			DcTerms.ReadModifiedElement(partManager, out time);
		}

		// 'dc:subject' elements.

		private static void LoadSubjectElement(XmlPartManagerBase partManager)
		{
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string subject;
			DcElements.ReadSubjectElement(partManager, out subject);
			// Subject maps one to one, and SaveCore skips it on save when it is null or empty.
			documentProperties.Subject = subject;
		}

		// 'dc:title' elements.

		private static void LoadTitleElement(XmlPartManagerBase partManager)
		{
			var documentProperties = partManager.ContextStack.Get<DocumentProperties>();

			if (documentProperties == null)
				return;

			string title;
			DcElements.ReadTitleElement(partManager, out title);
			// Title maps one to one, and SaveCore skips it on save when it is null or empty.
			documentProperties.Title = title;
		}

		public ObjectModelExcelDocumentManager ExcelDocumentManager { get { return GetExcelDocumentManager(this); } }
		/// <summary>
		/// Casts partManager.DocumentManager, so an InvalidCastException is thrown for any manager
		/// that is not an ObjectModelExcelDocumentManager.
		/// </summary>
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}

		#endregion // Private/Internal Methods
	}
}
