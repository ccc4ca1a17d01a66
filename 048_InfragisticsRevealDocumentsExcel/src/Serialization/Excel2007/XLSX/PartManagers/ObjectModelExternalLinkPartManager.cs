/*
 * Reads and writes one external link part of a spreadsheet package. Such a part describes a link
 * from the workbook to another workbook file, an OLE object or a DDE source. On save, SaveCore
 * opens the externalLink root and picks a writer by the runtime type of the context, and each
 * writer closes its nested elements with WriteEndElement in reverse order. On load, the
 * constructor registers one static callback per element, and these callbacks pass objects to each
 * other through the part's ContextStack: the link element pushes its workbook reference, sheetData
 * pushes a worksheet reference, row pushes row values and cell pushes a cell type. Nested handlers
 * fetch the object they need with Get and do nothing if it is absent, and the _currentColumnIndex
 * field carries the column from a cell element to the v element read after it.
 */
using System;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using System.IO;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// The object model external link part manager class.
	/// </summary>
	internal sealed class ObjectModelExternalLinkPartManager : ExternalLinkPartManager
	{
		#region ObjectModelExternalLinkPartManager
		/// <summary>
		/// Initializes a new instance of the <see cref="ObjectModelExternalLinkPartManager"/> class.
		/// </summary>
		private ObjectModelExternalLinkPartManager()
		{
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/cell", LoadCellElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/ddeItem", p => LoadDdeItemElement(p), true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/ddeItems", LoadDdeItemsElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/ddeLink", LoadDdeLinkElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/externalBook", LoadExternalBookElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/externalLink", LoadExternalLinkElement, true);
			// The two oleItem registrations share one handler and differ only in the flag that
			// tells it which namespace's reader to call; the ddeItem registration also wraps its
			// handler in a lambda.
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/oleItem", p => LoadOleItemElement(p, false), true);
			this.RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/oleItem", p => LoadOleItemElement(p, true), true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/oleItems", LoadOleItemsElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/oleLink", LoadOleLinkElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/row", LoadRowElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetData", LoadSheetDataElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetDataSet", LoadSheetDataSetElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetName", LoadSheetNameElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheetNames", LoadSheetNamesElement, true);
			this.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/v", LoadVElement, true);
			// Defined names inside an external book are loaded by shared helper callbacks rather
			// than by handlers in this class.
			ObjectModelCommonPartHelpers.RegisterDefinedNamesElementCallbacks(this);
		}
		#endregion //ObjectModelExternalLinkPartManager

		#region Save

		#region SaveCore

		/// <summary>
		/// If the context is none of the three reference types, only an empty externalLink element
		/// is written. The method returns null rather than a work item.
		/// </summary>
		protected override WorkItem SaveCore(Object context)
		{
			// The root is opened before the type checks and closed after them in every case, so
			// the nested writers must leave their own elements balanced.
			SpreadsheetMLMain.WriteExternalLinkElement(this);

			ExternalWorkbookReference externalWorkbookReference = context as ExternalWorkbookReference;
			if (externalWorkbookReference != null)
				this.SaveExternalBookElement(externalWorkbookReference);
			else
			{
				OleLinkWorkbookReference oleLinkWorkbookReference = context as OleLinkWorkbookReference;
				if (oleLinkWorkbookReference != null)
					this.SaveOleLinkElement(oleLinkWorkbookReference);
				else
				{
					DdeLinkWorkbookReference ddeLinkWorkbookReference = context as DdeLinkWorkbookReference;
					if (ddeLinkWorkbookReference != null)
						this.SaveDdeLinkElement(ddeLinkWorkbookReference);
				}
			}

			this.XmlWriteManager.WriteEndElement();

			return null;
		}

		#endregion // SaveCore

		#region SaveDdeLinkElement

		/// <summary>
		/// Writes ddeLink with the service and topic, then a ddeItems wrapper holding one ddeItem
		/// per entry in Items, in list order.
		/// </summary>
		private void SaveDdeLinkElement(DdeLinkWorkbookReference ddeLinkReference)
		{
			ObjectModelExcelDocumentManager excelDocumentManager = this.ExcelDocumentManager;
			WorkbookSaveManagerExcel2007 saveManager = excelDocumentManager.SaveManager;
			Workbook workbook = saveManager.Workbook;

			SpreadsheetMLMain.WriteDdeLinkElement(this, ddeLinkReference.Service, ddeLinkReference.Topic);

			SpreadsheetMLMain.WriteDdeItemsElement(this);

			foreach (DdeItem ddeItem in ddeLinkReference.Items)
			{
				SpreadsheetMLMain.WriteDdeItemElement(this, ddeItem.Name, ddeItem.Ole, ddeItem.Advise, ddeItem.PreferPic);
				// A ddeItem has no children, so it is closed as soon as it is written.
				this.XmlWriteManager.WriteEndElement();
			}

			this.XmlWriteManager.WriteEndElement(); // ddeItems element

			this.XmlWriteManager.WriteEndElement(); // ddeLink element
		}

		#endregion // SaveDdeLinkElement

		#region SaveExternalBookElement

		/// <summary>
		/// Turns the file name into a URI and stores it as an external relationship, then writes
		/// externalBook pointing at that relationship id, followed by sheetNames, definedNames and
		/// sheetDataSet in that order.
		/// </summary>
		private void SaveExternalBookElement(ExternalWorkbookReference externalWorkbookReference)
		{
			ObjectModelExcelDocumentManager excelDocumentManager = this.ExcelDocumentManager;
			WorkbookSaveManagerExcel2007 saveManager = excelDocumentManager.SaveManager;
			Workbook workbook = saveManager.Workbook;


			string fileName = externalWorkbookReference.FileName;
			string escapedFileName = Utilities.EscapeFileName(fileName);
			bool fileNameIsUri = escapedFileName.StartsWith("file://");

			// get the absolute URI for the external file. The URI may already be an absolute URI, 
			// in which case, it will be stored in the external relationship as a Uri without a prefix.
			// In all other cases, the path is relative so the URI will be relative.
			Uri uri;
			if (fileNameIsUri)
			{
				uri = new Uri(escapedFileName, UriKind.Absolute);
			}
			else if (saveManager.FilePath != null)
			{
				// When the workbook being saved has a path, a relative target or one on the same
				// root as that path (both on "C:\", for example) is written relative to the saved
				// file's location.
				if (Path.IsPathRooted(fileName) == false || Path.GetPathRoot(fileName) == Path.GetPathRoot(saveManager.FilePath))
				{
					// make sure that the path relative to the package with path separators on the fileName 
					// themselves is used since Excel won't load the external reference otherwise.
					string relativeWithExternalSeps = PackageUtilities.GetRelativePath(saveManager.FilePath, externalWorkbookReference.FileName, 
						Utilities.PathDirectorySeparatorChar, true);

					// a UNC path such as "\\path\file" can come back as "//path/file", so one leading "/" is removed.
					if (relativeWithExternalSeps.StartsWith("//"))
						relativeWithExternalSeps = relativeWithExternalSeps.Substring(1);

					uri = UriUtilities.CreateRelativeOrAbsoluteURI(Utilities.EscapeFileName(relativeWithExternalSeps));
				}
				else
				{
					// if the path starts off with a slash then the complete relative path is something like
					// "/path/file" and so we just treat it like a relative path since the package's path is the
					// "file:/" portion; otherwise we go thru the below processing for a rooted path
					if (escapedFileName.StartsWith("/"))
						uri = UriUtilities.CreateRelativeOrAbsoluteURI(escapedFileName);
					else
					{
						if (!fileNameIsUri)
							escapedFileName = escapedFileName.Insert(0, "file:///");

						uri = new Uri(escapedFileName, UriKind.Absolute);
					}
				}
			}
			else if (Path.IsPathRooted(escapedFileName))
			{
				// Used when the saved workbook has no file path; the unprefixed name is kept so
				// that the catch block can strip its root.
				string pathRootRemovedOriginal = escapedFileName;

				if (!fileNameIsUri)
					escapedFileName = escapedFileName.Insert(0, "file:///");

				try
				{
					uri = new Uri(escapedFileName, UriKind.Absolute);
				}
				catch (UriFormatException)
				{
					// If the prefix isn't a valid URI format then parse off the path root (probably a UNC potentially with an invlid host name)
					// and pass the rest of the path as a relative one which means the file and path will be properly escaped.
					string root = Path.GetPathRoot(pathRootRemovedOriginal);
					// When the path is nothing but its root, there would be nothing left after
					// stripping, so the whole string is passed on unchanged.
					if (root != null && root != pathRootRemovedOriginal)
						escapedFileName = pathRootRemovedOriginal.Substring(root.Length);

					uri = UriUtilities.CreateRelativeOrAbsoluteURI(escapedFileName);
				}
			}
			else
				uri = UriUtilities.CreateRelativeOrAbsoluteURI(escapedFileName);


			// The returned id links externalBook to the URI kept in the package relationships;
			// LoadExternalBookElement turns it back into a URI through
			// GetRelationshipDataFromActivePart.
			string fileId = excelDocumentManager.CreateExternalRelationship(uri, excelDocumentManager.GetExternalLinkPathRelationshipType());
			SpreadsheetMLMain.WriteExternalBookElement(this, fileId);


			// sheetNames is written only when names exist, and the same count gates sheetDataSet,
			// so a reference with no sheet names gets neither element.
			if (externalWorkbookReference.WorksheetNames.Count > 0)
			{
				SpreadsheetMLMain.WriteSheetNamesElement(this);
				foreach (String sheetName in externalWorkbookReference.WorksheetNames)
				{
					SpreadsheetMLMain.WriteSheetNameElement(this, sheetName);
					this.XmlWriteManager.WriteEndElement();
				}
				this.XmlWriteManager.WriteEndElement();
			}

			// This needs to be written after the sheet names.
			if (externalWorkbookReference.NamedReferences.Count > 0)
				ObjectModelCommonPartHelpers.SaveDefinedNamesElement(this, externalWorkbookReference);

			if (externalWorkbookReference.WorksheetNames.Count > 0)
			{
				SpreadsheetMLMain.WriteSheetDataSetElement(this);
				// The loop index is written as the sheet index, and on load LoadSheetDataElement
				// passes it to GetWorksheetReference. References that are not
				// WorksheetReferenceExternal are skipped, which leaves gaps in the sequence of
				// indexes.
				for (int worksheetIndex = 0; worksheetIndex < externalWorkbookReference.WorksheetNames.Count; worksheetIndex++)
				{
					WorksheetReferenceExternal worksheetReference =
						externalWorkbookReference.GetWorksheetReference(worksheetIndex) as WorksheetReferenceExternal;

					if (worksheetReference != null)
					{
						SpreadsheetMLMain.WriteSheetDataElement(this, (uint)worksheetIndex, false);

						foreach (WorksheetReferenceExternalRowValues worksheetRowValues in worksheetReference.CachedRowValues)
						{
							// Row indexes are held 0-based and written 1-based, so RowIndex 0 is
							// written as row 1.
							SpreadsheetMLMain.WriteRowElement(this, (uint)(worksheetRowValues.RowIndex + 1));
							foreach (KeyValuePair<Int16, Object> v in worksheetRowValues.CachedValues)
							{
								ST_CellType st_CellType;
								string value;
								WorkbookSaveManagerExcel2007.GetCellValueInfo(v.Value, out st_CellType, out value);
								// The A1 reference is built from the row index and the dictionary
								// key, which serves as the column. GetCellValueInfo supplies the
								// cell type and the text written into the single v child.
								SpreadsheetMLMain.WriteCellElement(this, CellAddress.GetCellReferenceString(worksheetRowValues.RowIndex, v.Key, workbook.CurrentFormat, true, true, -1, -1, false, CellReferenceMode.A1), st_CellType, 0u);
								SpreadsheetMLMain.WriteVElement(this, value);
								// Closes v, then cell.
								this.XmlWriteManager.WriteEndElement();
								this.XmlWriteManager.WriteEndElement();
							}
							// These three calls close row, sheetData and sheetDataSet in turn, and
							// the last call closes the externalBook element opened above.
							this.XmlWriteManager.WriteEndElement();
						}
						this.XmlWriteManager.WriteEndElement();
					}
				}
				this.XmlWriteManager.WriteEndElement();
			}

			this.XmlWriteManager.WriteEndElement();
		}
		#endregion // SaveExternalBookElement

		#region SaveOleLinkElement

		/// <summary>
		/// Stores ObjectLink as an external relationship of the OLE object type, writes oleLink
		/// with that id and the ProgId, and then writes an oleItems wrapper with one childless
		/// oleItem per item.
		/// </summary>
		private void SaveOleLinkElement(OleLinkWorkbookReference oleLinkReference)
		{
			ObjectModelExcelDocumentManager excelDocumentManager = this.ExcelDocumentManager;
			WorkbookSaveManagerExcel2007 saveManager = excelDocumentManager.SaveManager;
			Workbook workbook = saveManager.Workbook;

			string relId = excelDocumentManager.CreateExternalRelationship(oleLinkReference.ObjectLink, excelDocumentManager.GetOleObjectRelationshipType());
			SpreadsheetMLMain.WriteOleLinkElement(this, relId, oleLinkReference.ProgId);

			SpreadsheetMLMain.WriteOleItemsElement(this);

			foreach (OleItem oleItem in oleLinkReference.Items)
			{
				SpreadsheetMLMain.WriteOleItemElement(this, oleItem.Name, oleItem.Icon, oleItem.Advise, oleItem.PreferPic);
				this.XmlWriteManager.WriteEndElement();
			}

			this.XmlWriteManager.WriteEndElement(); // oleItems element

			this.XmlWriteManager.WriteEndElement(); // oleLink element
		}

		#endregion // SaveOleLinkElement

		#endregion // Save

		#region Load

		#region LoadCellElement

		/// <summary>
		/// Acts only inside a row, where row values are on the stack. The A1 reference is parsed so
		/// that its column can be stored for LoadVElement; the parsed row is discarded because the
		/// enclosing row element already chose the row values. The cell type is then pushed onto
		/// the context stack, and this class does not read it back itself.
		/// </summary>
		private static void LoadCellElement(XmlPartManagerBase partManager)
		{
			WorksheetReferenceExternalRowValues worksheetRowValues =
				partManager.ContextStack.Get<WorksheetReferenceExternalRowValues>();

			if (worksheetRowValues == null)
				return;

			string cellReference;
			ST_CellType st_CellType;
			uint sId;
			SpreadsheetMLMain.ReadCellElement(partManager, out cellReference, out st_CellType, out sId);

			ObjectModelExternalLinkPartManager objectModelPartManager = (ObjectModelExternalLinkPartManager)partManager;
			int rowIndex;
			Utilities.ParseA1CellAddress(cellReference, WorkbookFormat.Excel2007, System.Globalization.CultureInfo.InvariantCulture, out objectModelPartManager._currentColumnIndex, out rowIndex);

			partManager.ContextStack.Push(st_CellType);
		}

		#endregion // LoadCellElement

		#region LoadDdeItemElement

		/// <summary>
		/// Ignored unless a DDE reference is on the stack, that is, unless the element sits inside
		/// a ddeLink. Otherwise each item is appended in document order.
		/// </summary>
		private static void LoadDdeItemElement(XmlPartManagerBase partManager)
		{
			DdeLinkWorkbookReference ddeLinkWorkbookReference =
				partManager.ContextStack.Get<DdeLinkWorkbookReference>();

			if (ddeLinkWorkbookReference == null)
				return;

			string name;
			bool ole;
			bool advise;
			bool preferPic;
			SpreadsheetMLMain.ReadDdeItemElement(partManager, out name, out ole, out advise, out preferPic);

			ddeLinkWorkbookReference.Items.Add(new DdeItem(name, ole, advise, preferPic));
		}

		#endregion // LoadDdeItemElement

		#region LoadDdeItemsElement

		/// <summary>
		/// Wrapper elements such as this one need no work, because their children have their own
		/// callbacks.
		/// </summary>
		private static void LoadDdeItemsElement(XmlPartManagerBase partManager)
		{
		}

		#endregion // LoadDdeItemsElement

		#region LoadDdeLinkElement

		/// <summary>
		/// Looks up the workbook's DDE reference for this service and topic and adds it to the load
		/// manager's list. It is then pushed so that the ddeItem handlers can add their items to
		/// it.
		/// </summary>
		private static void LoadDdeLinkElement(XmlPartManagerBase partManager)
		{
			string service;
			string topic;
			SpreadsheetMLMain.ReadDdeLinkElement(partManager, out service, out topic);

			ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
			DdeLinkWorkbookReference workbookReference = excelDocumentManager.Workbook.GetDdeWorkbookReference(service, topic);
			excelDocumentManager.LoadManager.WorkbookReferences.Add(workbookReference);
			partManager.LoadedData = workbookReference; // To support roundtrip of the referenced file
			partManager.ContextStack.Push(workbookReference);
		}

		#endregion // LoadDdeLinkElement

		#region LoadExternalBookElement

		/// <summary>
		/// Resolves the relationship id to a URI, and nothing is recorded if the relationship data
		/// is not a Uri. The URI is cleaned and unescaped into a file path, which undoes the
		/// escaping applied when saving.
		/// </summary>
		private static void LoadExternalBookElement(XmlPartManagerBase partManager)
		{
			string id;
			SpreadsheetMLMain.ReadExternalBookElement(partManager, out id);

			ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);

			Uri uri = excelDocumentManager.GetRelationshipDataFromActivePart(id) as Uri;
			if (uri == null)
			    return;

			string filePath = Utilities.CleanUri(uri).ToString();
			filePath = Utilities.UnescapeFileName(filePath);
			WorkbookReferenceBase workbookReference = excelDocumentManager.Workbook.GetWorkbookReference(filePath);
			// The reference is added to the list even when it is not an ExternalWorkbookReference.
			// Only that type is pushed, however, so sheet names and cached data under any other
			// type are skipped.
			excelDocumentManager.LoadManager.WorkbookReferences.Add(workbookReference);

			ExternalWorkbookReference externalWorkbookReference = workbookReference as ExternalWorkbookReference;
			if (externalWorkbookReference == null)
				return;

			partManager.LoadedData = externalWorkbookReference; // To support roundtrip of the referenced file
			partManager.ContextStack.Push(externalWorkbookReference);
		}

		#endregion // LoadExternalBookElement

		#region LoadExternalLinkElement

		/// <summary>
		/// Needs no work; the root element's children are handled by their own callbacks.
		/// </summary>
		private static void LoadExternalLinkElement(XmlPartManagerBase partManager)
		{
		}

		#endregion // LoadExternalLinkElement

		#region LoadRowElement

		private static void LoadRowElement(XmlPartManagerBase partManager)
		{
			// A row is read only when the enclosing sheetData pushed a WorksheetReferenceExternal.
			WorksheetReferenceExternal worksheetReference = partManager.ContextStack.Get<WorksheetReferenceExternal>();
			if (worksheetReference == null)
				return;

			uint rowIndex;
			SpreadsheetMLMain.ReadRowElement(partManager, out rowIndex);

			// Row numbers in the file are 1-based, so 1 is taken off to undo the +1 the save side adds.
			partManager.ContextStack.Push(worksheetReference.GetRowValues((int)rowIndex - 1));
		}

		#endregion // LoadRowElement

		#region LoadOleItemElement

		/// <summary>
		/// Reads the name and the three flags with the reader that matches the element's namespace,
		/// then appends an OleItem to the OLE reference on the stack.
		/// </summary>
		private static void LoadOleItemElement(XmlPartManagerBase partManager, bool is2009Schema)
		{
			OleLinkWorkbookReference oleLinkWorkbookReference =
				partManager.ContextStack.Get<OleLinkWorkbookReference>();

			if (oleLinkWorkbookReference == null)
				return;

			string name;
			bool icon;
			bool advise;
			bool preferPic;
			if (is2009Schema)
				SpreadsheetML2009Main.ReadOleItemElement(partManager, out name, out icon, out advise, out preferPic);
			else
				SpreadsheetMLMain.ReadOleItemElement(partManager, out name, out icon, out advise, out preferPic);

			oleLinkWorkbookReference.Items.Add(new OleItem(name, icon, advise, preferPic));
		}

		#endregion // LoadOleItemElement

		#region LoadOleItemsElement

		/// <summary>
		/// Needs no work; each oleItem has its own callback.
		/// </summary>
		private static void LoadOleItemsElement(XmlPartManagerBase partManager)
		{
		}

		#endregion // LoadOleItemsElement

		#region LoadOleLinkElement

		/// <summary>
		/// Works like LoadExternalBookElement but for OLE links: the reference is looked up by
		/// ProgId and the cleaned URI, and nothing happens if the relationship does not resolve to
		/// a Uri.
		/// </summary>
		private static void LoadOleLinkElement(XmlPartManagerBase partManager)
		{
			string id;
			string progId;
			SpreadsheetMLMain.ReadOleLinkElement(partManager, out id, out progId);

			ObjectModelExcelDocumentManager excelDocumentManager = GetExcelDocumentManager(partManager);
			Uri uri = excelDocumentManager.GetRelationshipDataFromActivePart(id) as Uri;
			if (uri == null)
				return;

			OleLinkWorkbookReference workbookReference = excelDocumentManager.Workbook.GetOleWorkbookReference(progId, Utilities.CleanUri(uri));
			excelDocumentManager.LoadManager.WorkbookReferences.Add(workbookReference);

			partManager.LoadedData = workbookReference; // To support roundtrip of the referenced file
			partManager.ContextStack.Push(workbookReference);
		}

		#endregion // LoadOleLinkElement

		#region LoadSheetDataElement

		/// <summary>
		/// Resolves the sheet index against the external workbook's worksheet references, which are
		/// positional by the order of sheetName elements. The result of the "as" cast is pushed for
		/// the row handlers.
		/// </summary>
		private static void LoadSheetDataElement(XmlPartManagerBase partManager)
		{
			ExternalWorkbookReference externalWorkbookReference =
				partManager.ContextStack.Get<ExternalWorkbookReference>();

			if (externalWorkbookReference == null)
				return;

			uint sheetIndex;
			bool refresh;
			SpreadsheetMLMain.ReadSheetDataElement(partManager, out sheetIndex, out refresh);

			WorksheetReferenceSingle worksheetReference = externalWorkbookReference.GetWorksheetReference((int)sheetIndex) as WorksheetReferenceSingle;

			partManager.ContextStack.Push(worksheetReference);
		}

		#endregion // LoadSheetDataElement

		#region LoadSheetDataSetElement

		/// <summary>
		/// Needs no work; each sheetData has its own callback.
		/// </summary>
		private static void LoadSheetDataSetElement(XmlPartManagerBase partManager)
		{
		}

		#endregion // LoadSheetDataSetElement

		#region LoadSheetNameElement

		/// <summary>
		/// Names are appended in document order, so their positions become the sheet indexes that
		/// sheetData elements refer to.
		/// </summary>
		private static void LoadSheetNameElement(XmlPartManagerBase partManager)
		{
			ExternalWorkbookReference externalWorkbookReference =
				partManager.ContextStack.Get<ExternalWorkbookReference>();

			if (externalWorkbookReference == null)
				return;

			string sheetName;
			SpreadsheetMLMain.ReadSheetNameElement(partManager, out sheetName);

			externalWorkbookReference.WorksheetNames.Add(sheetName);
		}

		#endregion // LoadSheetNameElement

		#region LoadSheetNamesElement

		/// <summary>
		/// Needs no work; each sheetName has its own callback.
		/// </summary>
		private static void LoadSheetNamesElement(XmlPartManagerBase partManager)
		{
		}

		#endregion // LoadSheetNamesElement

		#region LoadVElement

		/// <summary>
		/// Depends on the cell element having been read first, because it uses the column that
		/// LoadCellElement stored. The helper converts the text, and the result is cached in the
		/// current row under that column.
		/// </summary>
		private static void LoadVElement(XmlPartManagerBase partManager)
		{
			WorksheetReferenceExternalRowValues worksheetRowValues =
				partManager.ContextStack.Get<WorksheetReferenceExternalRowValues>();

			if (worksheetRowValues == null)
				return;

			ObjectModelExternalLinkPartManager objectModelPartManager = (ObjectModelExternalLinkPartManager)partManager;
			object o = ObjectModelCommonPartHelpers.LoadVElementHelper(partManager, objectModelPartManager._currentColumnIndex);
			worksheetRowValues.SetCachedValue(objectModelPartManager._currentColumnIndex, o);
		}

		#endregion // LoadVElement

		#endregion // Load

		#region Properties

		#region ExcelDocumentManager
		/// <summary>
		/// Casts the part's generic document manager to the object model manager, which provides
		/// the save manager, load manager and workbook.
		/// </summary>
		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get { return ObjectModelExternalLinkPartManager.GetExcelDocumentManager(this); }
		}
		#endregion // ExcelDocumentManager

		#endregion // Properties

		#region Methods

		#region Static Methods

		#region GetExcelDocumentManager
		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
		}
		#endregion // GetExcelDocumentManager

		#endregion // Static Methods

		#endregion // Methods

		#region Data

		/// <summary>
		/// Column of the most recently read cell, written by LoadCellElement and read by
		/// LoadVElement. Because this class is used through the single Instance, this is state
		/// shared across every load that uses it.
		/// </summary>
		private short _currentColumnIndex;

		/// <summary>
		/// The constructor is private, so this shared instance and its registered callbacks serve
		/// every external link part.
		/// </summary>
		public static readonly ObjectModelExternalLinkPartManager Instance = new ObjectModelExternalLinkPartManager();

		#endregion // Data
	}
}
