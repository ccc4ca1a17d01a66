/*
 * Reads and writes the workbook's extended document properties part. The constructor registers a
 * load callback for each element by qualified name, plus variant callbacks and a children-loaded
 * callback for vectors. On load, the Properties element pushes the workbook's DocumentProperties
 * onto the context stack, and only the Company and Manager callbacks store values there. On save,
 * SaveCore writes a fixed sequence of child elements inside Properties: preset constants, heading
 * pairs counted from the sheets and named references, one title per sheet, and the manager and
 * company when present.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
	/// <summary>
	/// Extended properties part manager for OM
	/// </summary>
	internal sealed class ObjectModelExtendedPropertiesPartManager : ExtendedPropertiesPartManager
	{
		#region Members

		/// <summary>
		/// These defaults are written on every save; values read during load are not carried over
		/// into them.
		/// </summary>
		private const string DefaultApplicationValue = "Microsoft Excel";
		private const string DefaultAppVersionValue = "12.0000";

		private const int DefaultDocSecurityValue = 0;

		private const bool DefaultHyperlinksChangedValue = false;
		private const bool DefaultLinksUpToDateValue = false;
		private const bool DefaultScaleCropValue = false;
		private const bool DefaultSharedDocValue = false;
		#endregion Members

		#region Constructor

		/// <summary>
		/// The constructor is private, so callback registration runs once, for the shared Instance.
		/// </summary>
		private ObjectModelExtendedPropertiesPartManager()
		{
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/AppVersion", LoadAppVersionElement, true);
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/Application", LoadApplicationElement, true);
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/Company", LoadCompanyElement, true);
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/DocSecurity", LoadDocSecurityElement, true);
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/HeadingPairs", LoadHeadingPairsElement, true); 
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/HyperlinksChanged", LoadHyperlinksChangedElement, true); 
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/LinksUpToDate", LoadLinksUpToDateElement, true); 
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/Manager", LoadManagerElement, true);
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/Properties", LoadPropertiesElement, true);
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/ScaleCrop", LoadScaleCropElement, true); 
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/SharedDoc", LoadSharedDocElement, true); 
			base.RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/extendedProperties/TitlesOfParts", LoadTitlesOfPartsElement, true);

			OfficeDocumentDocPropsVTypes.RegisterVariantElementCallbacks(this);
			
			base.RegisterOnChildrenLoadedCallback("http://purl.oclc.org/ooxml/officeDocument/docPropsVTypes/vector", LoadVectorEndElement, true);
		}

		#endregion Constructor
		
		#region Methods

		#region Public

		/// <summary>
		/// The whole part is written synchronously, so null is returned instead of a pending work
		/// item.
		/// </summary>
		protected override Core.WorkItem SaveCore(object context)
		{
			Workbook wb = ExcelDocumentManager.Workbook;

			// Each Write…Element call opens an element that the WriteEndElement after it closes;
			// the braces mark the children of Properties, whose own end is written after the
			// block, so dropping any end call would nest later elements wrongly.
			OfficeDocumentExtendedProperties.WritePropertiesElement(this);
			{
				OfficeDocumentExtendedProperties.WriteApplicationElement(this, DefaultApplicationValue);
				XmlWriteManager.WriteEndElement();

				OfficeDocumentExtendedProperties.WriteDocSecurityElement(this, DefaultDocSecurityValue);
				XmlWriteManager.WriteEndElement();

				OfficeDocumentExtendedProperties.WriteScaleCropElement(this, DefaultScaleCropValue);
				XmlWriteManager.WriteEndElement();

				var sheets = ExcelDocumentManager.SaveManager.Sheets;

				// Sheets of any type other than Worksheet or Chartsheet count toward neither
				// total, though they still appear in TitlesOfParts.
				int numWorksheets = 0, numCharts = 0;

				for (int i = 0; i < sheets.Count; i++)
				{
					var sheet = sheets[i];

					if (sheet.Type == SheetType.Worksheet)
						numWorksheets++;
					else if (sheet.Type == SheetType.Chartsheet)
						numCharts++;
				}

				// Entries alternate a category name with its count, for example 3 worksheets, 1
				// chart sheet and 2 names give "Worksheets", 3, "Charts", 1, "Named Ranges", 2; a
				// category with a zero count is left out, so with no sheets and no names the
				// vector is empty.
				List<object> entries = new List<object>();
				if (numWorksheets > 0)
				{
					entries.Add("Worksheets");
					entries.Add(numWorksheets);
				}

				if (numCharts > 0)
				{
					entries.Add("Charts");
					entries.Add(numCharts);
				}

				if (wb.NamedReferences.Count > 0)
				{
					entries.Add("Named Ranges");
					entries.Add(wb.NamedReferences.Count);
				}

                CT_Vector vector = new CT_Vector(entries, ST_VectorBaseType.variant);

                OfficeDocumentExtendedProperties.WriteHeadingPairsElement(this);
				OfficeDocumentDocPropsVTypes.SaveVector(this, vector);
				XmlWriteManager.WriteEndElement();

                // The titles vector has exactly one lpstr slot per sheet, so index i maps straight
                // to sheets[i] and the titles follow the save manager's sheet order.
                vector = new CT_Vector(sheets.Count, ST_VectorBaseType.lpstr);

                for (int i = 0; i < vector.Elements.Length; i++)
                    vector.Elements[i] = sheets[i].Name;

				OfficeDocumentExtendedProperties.WriteTitlesOfPartsElement(this);
				OfficeDocumentDocPropsVTypes.SaveVector(this, vector);
				XmlWriteManager.WriteEndElement();

				string manager = wb.DocumentProperties.Manager;
				// A manager that is only whitespace is skipped and the written value is trimmed,
				// while Company is skipped only when null or empty and is written unchanged.
				if (!string.IsNullOrWhiteSpace(manager))
				{
					OfficeDocumentExtendedProperties.WriteManagerElement(this, manager.Trim());
					XmlWriteManager.WriteEndElement();
				}

				if (!string.IsNullOrEmpty(wb.DocumentProperties.Company))
				{
					OfficeDocumentExtendedProperties.WriteCompanyElement(this, wb.DocumentProperties.Company);
					XmlWriteManager.WriteEndElement();
				}

				OfficeDocumentExtendedProperties.WriteLinksUpToDateElement(this, DefaultLinksUpToDateValue);
				XmlWriteManager.WriteEndElement();

				OfficeDocumentExtendedProperties.WriteSharedDocElement(this, DefaultSharedDocValue);
				XmlWriteManager.WriteEndElement();

				OfficeDocumentExtendedProperties.WriteHyperlinksChangedElement(this, DefaultHyperlinksChangedValue);
				XmlWriteManager.WriteEndElement();

				OfficeDocumentExtendedProperties.WriteAppVersionElement(this, DefaultAppVersionValue);
				XmlWriteManager.WriteEndElement();
			}
			XmlWriteManager.WriteEndElement();

			return null;
		}

		#region Load Callbacks

		/// <summary>
		/// Load callbacks read their element's value into a local; of all these callbacks, only
		/// Company and Manager assign what they read to DocumentProperties.
		/// </summary>
		private static void LoadAppVersionElement(XmlPartManagerBase partManager)
		{
			string value;
			OfficeDocumentExtendedProperties.ReadAppVersionElement(partManager, out value);
		}

		private static void LoadApplicationElement(XmlPartManagerBase partManager)
		{
			string value;
			OfficeDocumentExtendedProperties.ReadApplicationElement(partManager, out value);
		}

		private static void LoadCompanyElement(XmlPartManagerBase partManager)
		{
			// The lookup finds the DocumentProperties pushed by LoadPropertiesElement; with none
			// on the stack, the element's value is not read at all.
			DocumentProperties dp = partManager.ContextStack.Get<DocumentProperties>();
			if (dp == null)
				return;

			string value;
			OfficeDocumentExtendedProperties.ReadCompanyElement(partManager, out value);
			dp.Company = value;
		} 


		private static void LoadDocSecurityElement(XmlPartManagerBase partManager)
		{
			int value;
			OfficeDocumentExtendedProperties.ReadDocSecurityElement(partManager, out value);
		}

		private static void LoadHeadingPairsElement(XmlPartManagerBase partManager)
		{
		}

		private static void LoadHyperlinksChangedElement(XmlPartManagerBase partManager)
		{
			bool value;
			OfficeDocumentExtendedProperties.ReadHyperlinksChangedElement(partManager, out value);
		} 

		private static void LoadLinksUpToDateElement(XmlPartManagerBase partManager)
		{
			bool value;
			OfficeDocumentExtendedProperties.ReadLinksUpToDateElement(partManager, out value);
		}

		private static void LoadManagerElement(XmlPartManagerBase partManager)
		{
			DocumentProperties dp = partManager.ContextStack.Get<DocumentProperties>();
			if (dp == null)
				return;

			string value;
			OfficeDocumentExtendedProperties.ReadManagerElement(partManager, out value);
			dp.Manager = value;
		}

		private static void LoadPropertiesElement(XmlPartManagerBase partManager)
		{
			ObjectModelExcelDocumentManager excelMgr = GetExcelDocumentManager(partManager);
			
			// Pushing the workbook's DocumentProperties is what gives LoadCompanyElement and
			// LoadManagerElement a target on the context stack.
			partManager.ContextStack.Push(excelMgr.Workbook.DocumentProperties);
		}

		private static void LoadScaleCropElement(XmlPartManagerBase partManager)
		{
			bool value;
			OfficeDocumentExtendedProperties.ReadScaleCropElement(partManager, out value);
		} 

		private static void LoadSharedDocElement(XmlPartManagerBase partManager)
		{
			bool value;
			OfficeDocumentExtendedProperties.ReadSharedDocElement(partManager, out value);
		} 

		private static void LoadTitlesOfPartsElement(XmlPartManagerBase partManager)
		{
		}

		private static void LoadVectorEndElement(XmlPartManagerBase partManager)
		{
			CT_Vector vector = partManager.ContextStack.Get<CT_Vector>();
		}

        #endregion Load Callbacks

		#endregion Public

		#endregion Methods

		#region Properties

		public ObjectModelExcelDocumentManager ExcelDocumentManager
		{
			get
			{
				return GetExcelDocumentManager(this);
			}
		}

		private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
		{
			// The cast goes through object so it compiles whatever DocumentManager's declared type
			// is; a manager of another type throws InvalidCastException here at run time.
			return (ObjectModelExcelDocumentManager)(object)partManager.DocumentManager;
		} 

		#endregion Properties

		#region Static Fields

		/// <summary>
		/// Shared instance created through the private constructor, which registers all load
		/// callbacks once.
		/// </summary>
		public static readonly ObjectModelExtendedPropertiesPartManager Instance = new ObjectModelExtendedPropertiesPartManager();

		#endregion Static Fields
	}
}
