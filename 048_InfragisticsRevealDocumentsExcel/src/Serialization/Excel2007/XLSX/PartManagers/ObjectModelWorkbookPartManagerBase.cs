/*
 * Maps the workbook part of an XLSX package to and from the Workbook object model. On load, the
 * constructor registers a static callback for each element. LoadWorkbookElement pushes the
 * Workbook onto the ContextStack, and the other callbacks fetch it from there; customWorkbookViews
 * pushes the CustomViewCollection for its child views. On save, SaveCore first creates the
 * dependent parts (connections, pivot cache definitions, sheets, styles, theme, shared strings,
 * external links, VBA project) and records pivot cache relationship ids in _pivotCacheRIds.
 * SaveWorkbookElement then writes the workbook XML and reads those relationships back. Each
 * Write*Element call opens an element that a matching WriteEndElement closes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Excel.PartManagers;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Core.MsoCrypto;
using PartManagerBase = Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.PartManagerBase;
using XmlPartManagerBase = Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers.XmlPartManagerBase;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers
{
    /// <summary>
    /// Abstract base holding the load callbacks and save logic for the workbook part. The load
    /// callbacks are static, so they reach per-document state only through the part manager they
    /// are given.
    /// </summary>
    internal abstract class ObjectModelWorkbookPartManagerBase : WorkbookPartManagerBase
    {
        #region Constructor

        protected ObjectModelWorkbookPartManagerBase()
        {
            // Keys are strict-namespace element names; the last three registrations use the 2009
            // namespace instead. Only the element name is matched, not its parent, so pivotCache
            // children of both pivotCaches containers reach LoadPivotCacheElement, which tells
            // them apart with HasParent.
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/bookViews", LoadBookViewsElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/calcPr", LoadCalcPrElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customWorkbookView", LoadCustomWorkbookViewElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/customWorkbookViews", LoadCustomWorkbookViewsElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/ext", LoadExtElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/externalReference", LoadExternalReferenceElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/externalReferences", LoadExternalReferencesElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/extLst", LoadExtLstElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/fileSharing", LoadFileSharingElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/pivotCache", LoadPivotCacheElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/pivotCaches", LoadPivotCachesElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheet", LoadSheetElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/sheets", LoadSheetsElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/workbook", LoadWorkbookElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/workbookPr", LoadWorkbookPrElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/workbookProtection", LoadWorkbookProtectionElement, true);
            RegisterOnElementLoadedCallback("http://purl.oclc.org/ooxml/spreadsheetml/main/workbookView", LoadWorkbookViewElement, true);
            RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/slicerCache", LoadSlicerCacheElement, true);
            RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/slicerCaches", LoadSlicerCachesElement, true);
            // The 2009 pivotCaches container gets its own no-op handler. Its pivotCache children
            // are main-namespace elements, as SaveExtElement_PivotCaches writes them with
            // SpreadsheetMLMain.WritePivotCacheElement.
            RegisterOnElementLoadedCallback("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/pivotCaches", LoadPivotCaches2009Element, true);

            // On the save side, defined names are written by
            // ObjectModelCommonPartHelpers.SaveDefinedNamesElement, which SaveWorkbookElement
            // calls between externalReferences and calcPr.
            ObjectModelCommonPartHelpers.RegisterDefinedNamesElementCallbacks(this); 
        }


        #endregion //Constructor

        #region Base class overrides

        #region CreateTargetLoadPriorityDictionary

        /// <summary>
        /// Ranks the parts this workbook part targets: theme 0, styles 1, shared strings 2. Per the
        /// comment below, the lower value loads first, so swapping these numbers changes whether
        /// styles can rely on the theme.
        /// </summary>
        public override Dictionary<PartManagerBase, int> CreateTargetLoadPriorityDictionary()
        {
            return new Dictionary<PartManagerBase, int>()
            {
                // Make sure the theme is loaded before the styles.
                { ObjectModelThemePartManager.DocumentInstance, 0 },

                { ObjectModelStylesPartManager.Instance, 1 },

                { ObjectModelSharedStringsPartManager.Instance, 2 },
            };
        }

        #endregion //CreateTargetLoadPriorityDictionary

        #region LoadCore

        /// <summary>
        /// Wraps the base load in a continuation, so OnAfterLoadGlobalSettings runs only after the
        /// base work item has finished. The continuation returns the base result, so callers
        /// receive it unchanged.
        /// </summary>
        protected override WorkItem<object> LoadCore()
        {
            WorkItem<object> workItem = base.LoadCore();

            return workItem.Then(
                () =>
                {
                    this.ExcelDocumentManager.LoadManager.OnAfterLoadGlobalSettings();

                    return workItem.GetResult<object>(); 
                });
        }

        #endregion //LoadCore

        #region SaveCore

        protected override WorkItem SaveCore(object context)
        {
            ObjectModelExcelDocumentManager documentManager = this.ExcelDocumentManager;
            WorkbookSaveManagerExcel2007 saveManager = this.ExcelDocumentManager.SaveManager;
            Workbook workbook = saveManager.Workbook;

            // A fresh map is made on every save, so relationship ids from an earlier save are
            // never reused. SavePivotCacheElement reads it for both the regular and the 2009 pivot
            // cache lists.
            _pivotCacheRIds = new Dictionary<RoundTripControlData, string>();

            // The steps run in sequence, and every dependent part is created before
            // SaveWorkbookElement, because that method looks up the relationships these CreatePart
            // calls add (sheet, external link and pivot cache ids). Passing null as the else
            // branch of Async.If means no part is created when the condition is false.
            return Async.If(workbook.ExternalConnectionsCache != null,
                    () => documentManager.CreatePart(ObjectModelConnectionsPartManager.Instance, null, null),
                    null)
                .Then(() => Async.ForEach<PivotCacheInfo>(workbook.GetPivotCaches(), pivotCache =>
                    this.ExcelDocumentManager.CreatePart(ObjectModelPivotCacheDefinitionPartManager.Instance, pivotCache.PivotCacheDefinitionData, null)
                        .Then(t =>
                        {
                            // Item2 of the CreatePart result is the relationship id later written
                            // as the pivotCache r:id. Dictionary.Add throws if the same definition
                            // data appears twice, including once in each list.
                            _pivotCacheRIds.Add(pivotCache.PivotCacheDefinitionData, t.GetResult().Item2);
                        })))
                .Then(() => Async.ForEach<PivotCacheInfo>(workbook.GetPivotCaches2009(), pivotCache =>
                    this.ExcelDocumentManager.CreatePart(ObjectModelPivotCacheDefinitionPartManager.Instance, pivotCache.PivotCacheDefinitionData, null)
                        .Then(t =>
                        {
                            // The 2009 caches share the same map, so SaveExtElement_PivotCaches
                            // finds their ids the same way SavePivotCachesElement does for the
                            // regular list.
                            _pivotCacheRIds.Add(pivotCache.PivotCacheDefinitionData, t.GetResult().Item2);
                        })))
                .Then(() => Async.ForEach<Sheet>(saveManager.Sheets, sheet =>
                {
                    // Only worksheets and chartsheets get a part; any other sheet type returns a
                    // null work item.
                    if (sheet.Type == SheetType.Worksheet)
                        return documentManager.CreatePart(ObjectModelWorksheetPartManager.Instance, sheet, null);

                    if (sheet.Type == SheetType.Chartsheet)
                        return documentManager.CreatePart(ObjectModelChartsheetPartManager.Instance, sheet, null);

                    return null;
                }))
                .Then(() => documentManager.CreatePart(ObjectModelStylesPartManager.Instance, null, null))
                .Then(() => documentManager.CreatePart(ObjectModelThemePartManager.DocumentInstance, null, null))
                .Then(() => Async.If(saveManager.TotalSharedStringCount != 0,
                    () => documentManager.CreatePart(ObjectModelSharedStringsPartManager.Instance, null, null),
                    null))
                .Then(() => Async.ForEach<WorkbookReferenceBase>(saveManager.ExternalReferences.Keys, workbookRef =>
                {
                    // The current workbook's own reference is skipped, so only references to other
                    // workbooks become externalLink parts. SaveWorkbookElement later finds those
                    // parts by relationship type.
                    if (workbookRef is CurrentWorkbookReference)
                        return null;

                    return documentManager.CreatePart(ObjectModelExternalLinkPartManager.Instance, workbookRef, null);
                }))
                .Then(() => Async.If(workbook.VBAData2007 != null,
                    () => documentManager.CreatePart(ObjectModelVbaProjectPartManager.Instance, null, null),
                    null))
                .Then(() => this.SaveWorkbookElement(saveManager));
        }

        #endregion //SaveCore

        #region ShouldBeLoadedBeforeTarget

        /// <summary>
        /// Returns true for worksheet and chartsheet prototypes and leaves every other prototype to
        /// the base rule.
        /// </summary>
        public override bool ShouldBeLoadedBeforeTarget(PartManagerBase targetPartManagerPrototype)
        {
            // Worksheets and chartsheets are loaded before the workbook part.
            if ( targetPartManagerPrototype is ObjectModelWorksheetPartManager ||
                 targetPartManagerPrototype is ObjectModelChartsheetPartManager )
                return true;

            return base.ShouldBeLoadedBeforeTarget(targetPartManagerPrototype);
        }

        #endregion //ShouldBeLoadedBeforeTarget

        #region ShouldLoadChildren

        /// <summary>
        /// For an ext element, reads its uri attribute and returns true only for the two URIs
        /// written by SaveExtElement_SlicerCaches and SaveExtElement_PivotCaches, so their
        /// slicerCache and pivotCache children reach the callbacks registered above. An ext with
        /// any other uri, or none, yields false. Every other element goes to the base rule.
        /// </summary>
        public override bool ShouldLoadChildren(string strictElementName)
        {
            // Only the children of the slicer caches and pivot caches extensions are loaded
            if ( strictElementName == "http://purl.oclc.org/ooxml/spreadsheetml/main/ext" )
            {
                string uri;
                SpreadsheetMLMain.ReadExtElement(this, out uri);

                switch ( uri )
                {
                    case "{BBE1A952-AA13-448e-AADC-164F8A28A991}":
                        return true;

                    case "{876F7934-8845-4945-9796-88D515C7AA90}":
                        return true;
                }

                return false;
            }

            return base.ShouldLoadChildren(strictElementName);
        }

        #endregion //ShouldLoadChildren
 
        #endregion //Base class overrides

        #region Private/Internal methods

        #region Load element methods

        #region LoadBookViewsElement

        /// <summary>
        /// Nothing is read from bookViews itself; its workbookView child is handled by
        /// LoadWorkbookViewElement.
        /// </summary>
        private static void LoadBookViewsElement(XmlPartManagerBase partManager)
        {
        }

        #endregion //LoadBookViewsElement

        #region LoadCalcPrElement

        /// <summary>
        /// Copies calculation settings from calcPr onto the Workbook found on the ContextStack, and
        /// returns early when LoadWorkbookElement has pushed no Workbook.
        /// </summary>
        private static void LoadCalcPrElement(XmlPartManagerBase partManager)
        {
            var workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            uint? calcId;
            ST_CalcMode calcMode;
            bool fullCalcOnLoad;
            ST_RefMode refMode;
            bool iterate;
            uint iterateCount;
            double iterateDelta;
            bool fullPrecision;
            bool calcCompleted;
            bool calcOnSave;
            bool concurrentCalc;
            uint? concurrentManualCount;
            bool? enableThreadSafeCalc;
            // calcId, fullCalcOnLoad, calcCompleted, concurrentCalc, concurrentManualCount and
            // enableThreadSafeCalc are read but not kept; SaveWorkbookElement writes its own
            // values for them.
            SpreadsheetMLMain.ReadCalcPrElement(partManager, out calcId, out calcMode, out fullCalcOnLoad, out refMode,
                out iterate, out iterateCount, out iterateDelta, out fullPrecision, out calcCompleted,
                out calcOnSave, out concurrentCalc, out concurrentManualCount, out enableThreadSafeCalc);

            workbook.CalculationMode = XlsxUtilities.ToCalculationMode(calcMode);
            workbook.CellReferenceMode = XlsxUtilities.ToCellReferenceMode(refMode);
            workbook.IterativeCalculationsEnabled = iterate;
            // In the default unchecked context, a count above int.MaxValue turns negative when
            // cast: 2147483648 becomes -2147483648.
            workbook.MaxRecursionIterations = (int)iterateCount;
            workbook.MaxChangeInIteration = iterateDelta;
            // fullPrecision true maps to real cell values and false to displayed values. The save
            // side writes the reverse test, Precision == UseRealCellValues.
            workbook.Precision = fullPrecision ? Precision.UseRealCellValues : Precision.UseDisplayedCellValues;
            workbook.RecalculateBeforeSave = calcOnSave;
        }

        #endregion //LoadCalcPrElement

        #region LoadCustomWorkbookViewElement

        /// <summary>
        /// Builds or updates one CustomView from a customWorkbookView element, using the
        /// CustomViewCollection pushed by LoadCustomWorkbookViewsElement. It returns when the
        /// ContextStack holds no such collection.
        /// </summary>
        private static void LoadCustomWorkbookViewElement(XmlPartManagerBase partManager)
        {
            var customViewCollection = partManager.ContextStack.Get<CustomViewCollection>();
            if (customViewCollection == null)
                return;

            string name;
            ST_Guid guid;
            uint activeSheetId;
            uint windowWidth;
            uint windowHeight;
            bool autoUpdate;
            uint? mergeInterval;
            bool changesSavedWin;
            bool onlySync;
            bool personalView;
            bool includePrintSettings;
            bool includeHiddenRowCol;
            bool windowMaximized;
            bool windowMinimized;
            bool windowHscrollBarVisible;
            bool windowVscrollBarVisible;
            bool tabStripVisible;
            int windowLeft;
            int windowTop;
            uint tabRatio;
            bool showFormulaBar;
            bool showStatusBar;
            ST_Comments showComments;
            ST_Objects showObjects;
            // autoUpdate, mergeInterval, changesSavedWin, onlySync, personalView, windowMinimized
            // and showComments are read but not applied; SaveCustomView writes fixed values for
            // them.
            SpreadsheetMLMain.ReadCustomWorkbookViewElement(partManager, out name, out guid, out activeSheetId, 
                out windowWidth, out windowHeight, out autoUpdate, out mergeInterval, out changesSavedWin,
                out onlySync, out personalView, out includePrintSettings, out includeHiddenRowCol,
                out windowMaximized, out windowMinimized, out windowHscrollBarVisible, out windowVscrollBarVisible, out tabStripVisible,
                out windowLeft, out windowTop, out tabRatio, out showFormulaBar, out showStatusBar,
                out showComments, out showObjects);

            // Views are matched by GUID, so a second element with the same guid updates the view
            // created by the first instead of adding another.
            var customView = customViewCollection[(Guid)guid];
            if (customView == null)
            {
                // The Id is set before Add, so a later element with the same guid finds this view
                // through the GUID indexer above.
                customView = new CustomView(customViewCollection.Workbook, true, true);
                customView.Id = (Guid)guid;
                customViewCollection.Add(customView);
            }

            var windowOptions = customView.WindowOptions;
            customView.Name = name;
            customView.SetSavePrintOptions(includePrintSettings);
            customView.SetSaveHiddenRowsAndColumns(includeHiddenRowCol);
            windowOptions.Maximized = windowMaximized;
            // ScrollBars is rebuilt from None, so no earlier flag survives. For example,
            // horizontal true and vertical false gives exactly ScrollBars.Horizontal.
            windowOptions.ScrollBars = ScrollBars.None;
            if (windowHscrollBarVisible) windowOptions.ScrollBars |= ScrollBars.Horizontal;
            if (windowVscrollBarVisible) windowOptions.ScrollBars |= ScrollBars.Vertical;
            windowOptions.TabBarVisible = tabStripVisible;
            // These coordinates are pixels, whereas LoadWorkbookViewElement fills BoundsInTwips.
            // Width and height arrive as uint and are cast to int.
            windowOptions.BoundsInPixels = Utilities.CreateRectangle(windowLeft, windowTop, (int)windowWidth, (int)windowHeight);
            windowOptions.TabBarWidth = (int)tabRatio;
            // activeSheetId is a sheet id, not a position. SaveCustomView writes
            // SelectedSheet.SheetId back, or 0 when no sheet is selected.
            windowOptions.SelectedWorksheetTabId = (int)activeSheetId;
            windowOptions.ShowFormulaBar = showFormulaBar;
            windowOptions.ShowStatusBar = showStatusBar;
            windowOptions.ObjectDisplayStyle = XlsxUtilities.ToObjectDisplayStyle(showObjects);
        }

        #endregion //LoadCustomWorkbookViewElement

        #region LoadCustomWorkbookViewsElement

        /// <summary>
        /// Pushes the workbook's CustomViews so each child customWorkbookView callback can fetch it
        /// from the ContextStack.
        /// </summary>
        private static void LoadCustomWorkbookViewsElement(XmlPartManagerBase partManager)
        {
            var workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            partManager.ContextStack.Push(workbook.CustomViews);
        }

        #endregion //LoadCustomWorkbookViewsElement

        #region LoadExtElement

        /// <summary>
        /// The uri is read and dropped; whether an extension's children are loaded is decided in
        /// ShouldLoadChildren.
        /// </summary>
        private static void LoadExtElement(XmlPartManagerBase partManager)
        {
            string uri;
            SpreadsheetMLMain.ReadExtElement(partManager, out uri);
        }

        #endregion //LoadExtElement

        #region LoadExternalReferenceElement

        /// <summary>
        /// Resolves the r:id against the active part's relationships to the WorkbookReferenceBase
        /// loaded for it. If that data is some other type, the as cast yields null and the null is
        /// still appended, so list positions keep matching the order of the externalReference
        /// elements.
        /// </summary>
        private static void LoadExternalReferenceElement(XmlPartManagerBase partManager)
        {
            string rId;
            SpreadsheetMLMain.ReadExternalReferenceElement(partManager, out rId);

            ObjectModelExcelDocumentManager documentManager = GetExcelDocumentManager(partManager);
            var workbookReference = documentManager.GetRelationshipDataFromActivePart(rId) as WorkbookReferenceBase;

            // Append external references to an ordered list.
            documentManager.LoadManager.OrderedExternalReferences.Add(workbookReference);
        }

        #endregion //LoadExternalReferenceElement

        #region LoadExternalReferencesElement

        private static void LoadExternalReferencesElement(XmlPartManagerBase partManager)
        {
            // Contents will be updated from LoadExternalReferenceElement
        }

        #endregion //LoadExternalReferencesElement

        #region LoadExtLstElement

        private static void LoadExtLstElement(XmlPartManagerBase partManager)
        {
        }

        #endregion //LoadExtLstElement

        #region LoadFileSharingElement

        private static void LoadFileSharingElement(XmlPartManagerBase partManager)
        {
            LoadFileSharingElementHelper(partManager);
        }

        /// <summary>
        /// Reads the file write-protection verifier. Unlike the other callbacks, it takes the
        /// Workbook from the document manager rather than the ContextStack, so it does not depend
        /// on LoadWorkbookElement's push.
        /// </summary>
        private static void LoadFileSharingElementHelper(XmlPartManagerBase partManager)
        {
            Workbook workbook = GetExcelDocumentManager(partManager).Workbook;

            ProtectionValidationInfo validationInfo = null;

            string userName;

            // if there is a reservationPassword then there are no other attributes
            if (partManager.XmlReadManager.CurrentElementAttributes.Any(a => a.AttributeName.GetStrictQualifiedName(partManager.DocumentManager) == "reservationPassword"))
            {
                // A reservationPassword attribute, matched by its strict qualified name, selects
                // this single 16-bit hash form instead of the algorithm, hash, salt and spin count
                // form below.
                bool isReadOnlyRecommended;
                ushort passwordHash;
                SpreadsheetMLMain.ReadFileSharingElement(partManager, out userName, out isReadOnlyRecommended, out passwordHash);

                // Built unconditionally from the hash, so in this branch the user name and pending
                // verifier are always stored below.
                validationInfo = ProtectionValidationInfo.Create(passwordHash);
            }
            else
            {
                bool isReadOnlyRecommended;
                string algorithmName;
                byte[] hashValue;
                byte[] saltValue;
                uint? countValue;
                SpreadsheetMLMain.ReadFileSharingElement(partManager, out userName, out isReadOnlyRecommended, out algorithmName, out hashValue, out saltValue, out countValue);

                // Without a hash value, nothing is stored. A missing spin count becomes 0:
                // algorithm, hash and salt with no spinCount give Create(algorithm, hash, salt,
                // 0).
                if (hashValue != null)
                    validationInfo = ProtectionValidationInfo.Create(algorithmName, hashValue, saltValue, countValue ?? 0);
            }

            // The user name is kept only together with a verifier, so a fileSharing element
            // carrying just a userName leaves the workbook unchanged.
            if (validationInfo != null)
            {
                workbook.PendingFileWriteProtectionValidationInfo = validationInfo;
                workbook.FileWriteProtectedBy = userName;
            }
        }

        #endregion //LoadFileSharingElement

        #region LoadPivotCacheElement

        /// <summary>
        /// Adds one PivotCacheInfo to either the 2009 list or the regular list, depending on
        /// whether the element sits inside the 2009 pivotCaches container. The save side writes the
        /// two lists in separate places, so the split survives a round trip.
        /// </summary>
        private static void LoadPivotCacheElement(XmlPartManagerBase partManager)
        {
            bool isPartOf2009Container = partManager.XmlReadManager.HasParent("http://schemas.microsoft.com/office/spreadsheetml/2009/9/main/pivotCaches");
            var workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            uint cacheId;
            string rId;
            SpreadsheetMLMain.ReadPivotCacheElement(partManager, out cacheId, out rId);

            var documentManager = GetExcelDocumentManager(partManager);
            // The definition part is already loaded as relationship data. If that data is not
            // RoundTripControlData, both lists are left untouched.
            var pivotCacheDefinition = documentManager.GetRelationshipDataFromActivePart(rId) as RoundTripControlData;
            if (pivotCacheDefinition != null)
            {
                var cacheInfo = new PivotCacheInfo(pivotCacheDefinition, cacheId);
                if (isPartOf2009Container)
                    workbook.AddPivotCache2009(cacheInfo);
                else
                    workbook.AddPivotCache(cacheInfo);
            }
        }

        #endregion //LoadPivotCacheElement

        #region LoadPivotCachesElement

        private static void LoadPivotCachesElement(XmlPartManagerBase partManager)
        {
            // Contents will be updated from LoadPivotCacheElement
        }

        #endregion //LoadPivotCachesElement

        #region LoadPivotCaches2009Element

        private static void LoadPivotCaches2009Element(XmlPartManagerBase partManager)
        {
            // Contents will be updated from LoadPivotCacheElement
        }

        #endregion //LoadPivotCaches2009Element

        #region LoadSheetElement

        /// <summary>
        /// Registers one sheet from a sheet element. The relationship type decides worksheet or
        /// chartsheet, and LoadManager.AddSheet pairs the new sheet with the path of its target
        /// part.
        /// </summary>
        private static void LoadSheetElement(XmlPartManagerBase partManager)
        {
            Workbook workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            string name;
            uint sheetId;
            ST_SheetState state;
            string id;
            SpreadsheetMLMain.ReadSheetElement(partManager, out name, out sheetId, out state, out id);

            // The workbook part might reference a missing part in which case the id will be null
            if (string.IsNullOrEmpty(id))
                return;

            IPackageRelationship r = partManager.DocumentManager.GetRelationshipFromActivePart(id);

            // Worksheet is the default, so a relationship type matching neither pair below still
            // yields a worksheet. Both the transitional and the strict relationship type URIs are
            // accepted.
            SheetType type = SheetType.Worksheet;

            if (r.RelationshipType == "http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet" ||
                r.RelationshipType == "http://purl.oclc.org/ooxml/officeDocument/relationships/worksheet")
            {
                type = SheetType.Worksheet;
            }
            else if (r.RelationshipType == "http://schemas.openxmlformats.org/officeDocument/2006/relationships/chartsheet" ||
                r.RelationshipType == "http://purl.oclc.org/ooxml/officeDocument/relationships/chartsheet")
            {
                type = SheetType.Chartsheet;
            }

            // sheetId is narrowed to ushort, so values above 65535 wrap: 65536 becomes 0.
            var sheet = workbook.Sheets.Add(name, (ushort)sheetId, type);

            if (sheet.Type == SheetType.Worksheet)
            {
                ((Worksheet)sheet).ShouldSaveDefaultColumnWidths256th = false;
            }

            sheet.DisplayOptionsInternal.Visibility = XlsxUtilities.ToWorksheetVisibility(state);
            string fileName = PackageUtilities.GetTargetPartPath(r).OriginalString;

            var documentManager = GetExcelDocumentManager(partManager);

            // The sheet element carries only name, id, state and relationship. The target path
            // recorded here is what ties the sheet to its own part.
            documentManager.LoadManager.AddSheet(sheet, fileName);
        }

        #endregion //LoadSheetElement

        #region LoadSheetsElement

        private static void LoadSheetsElement(XmlPartManagerBase partManager)
        {
            // Contents will be updated from LoadSheetElement
        }

        #endregion //LoadSheetsElement

        #region LoadSlicerCacheElement

        /// <summary>
        /// Adds the slicer cache part's data to the workbook, ignoring a relationship whose data is
        /// not BinaryData. On save, SaveSlicerCacheElement creates a new part from the same
        /// BinaryData.
        /// </summary>
        private static void LoadSlicerCacheElement(XmlPartManagerBase partManager)
        {
            Workbook workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            string rId;
            SpreadsheetML2009Main.ReadSlicerCacheElement(partManager, out rId);

            var documentManager = GetExcelDocumentManager(partManager);
            var slicerCacheData = documentManager.GetRelationshipDataFromActivePart(rId) as BinaryData;

            if (slicerCacheData == null)
                return;

            workbook.AddSlicerCache(slicerCacheData);
        }

        #endregion //LoadSlicerCacheElement

        #region LoadSlicerCachesElement

        private static void LoadSlicerCachesElement(XmlPartManagerBase partManager)
        {
            // Contents will be updated from LoadSlicerCacheElement
        }

        #endregion //LoadSlicerCachesElement

        #region LoadWorkbookElement

        /// <summary>
        /// The conformance attribute is read but not kept here. Pushing the document's Workbook is
        /// what lets every callback that calls ContextStack.Get&lt;Workbook&gt; act; without it
        /// they return without effect.
        /// </summary>
        private static void LoadWorkbookElement(XmlPartManagerBase partManager)
        {
            ST_ConformanceClass conformance;
            SpreadsheetMLMain.ReadWorkbookElement(partManager, out conformance);
            partManager.ContextStack.Push(GetExcelDocumentManager(partManager).Workbook);
        }

        #endregion //LoadWorkbookElement

        #region LoadWorkbookPrElement

        /// <summary>
        /// Only the date system, object display style, code name, external link value saving and
        /// default theme version are kept; the other workbookPr values are read and dropped.
        /// </summary>
        private static void LoadWorkbookPrElement(XmlPartManagerBase partManager)
        {
            var workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            bool date1904;
            ST_Objects showObjects;
            bool showBorderUnselectedTables;
            bool filterPrivacy;
            bool promptedSolutions;
            bool showInkAnnotation;
            bool backupFile;
            bool saveExternalLinkValues;
            ST_UpdateLinks updateLinks;
            string codeName;
            bool hidePivotFieldList;
            bool showPivotChartFilter;
            bool allowRefreshQuery;
            bool publishItems;
            bool checkCompatibility;
            bool autoCompressPictures;
            bool refreshAllConnections;
            uint? defaultThemeVersion;
            bool showChangesInProgress;
            SpreadsheetMLMain.ReadWorkbookPrElement(partManager, out date1904, out showObjects, out showBorderUnselectedTables,
                out filterPrivacy, out promptedSolutions, out showInkAnnotation, out backupFile, out saveExternalLinkValues, out updateLinks,
                out codeName, out hidePivotFieldList, out showPivotChartFilter, out allowRefreshQuery, out publishItems, out checkCompatibility,
                out autoCompressPictures, out refreshAllConnections, out defaultThemeVersion, out showChangesInProgress);

            // date1904 true selects the 1904 date system; SaveWorkbookElement writes DateSystem ==
            // From1904 back.
            workbook.DateSystem = date1904 ? DateSystem.From1904 : DateSystem.From1900;
            workbook.WindowOptions.ObjectDisplayStyle = XlsxUtilities.ToObjectDisplayStyle(showObjects);
            // codeName is kept even without a VBA project, but SaveWorkbookElement writes it back
            // only when VBAData2007 is not null.
            workbook.VBAObjectName = codeName;
            workbook.SaveExternalLinkedValues = saveExternalLinkValues;
            // Stays nullable throughout: an absent defaultThemeVersion loads as null and is
            // written back as null.
            workbook.DefaultThemeVersion2007 = defaultThemeVersion;
        }

        #endregion //LoadWorkbookPrElement

        #region LoadWorkbookProtectionElement

        /// <summary>
        /// Sets the structure and window locks and the pending password verifier. A
        /// workbookPassword attribute, matched by strict name, selects the 16-bit hash form;
        /// otherwise the algorithm, base64 hash, base64 salt and spin count form is read. Revision
        /// lock and revision password values are read in both forms but not applied.
        /// </summary>
        private static void LoadWorkbookProtectionElement(XmlPartManagerBase partManager)
        {
            var workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            bool lockStructure;
            bool lockWindows;
            bool lockRevision;
            ProtectionValidationInfo protectionValidationInfo = null;

            // if there is a workbookPassword then there are no other attributes
            if (partManager.XmlReadManager.CurrentElementAttributes.Any(a => a.AttributeName.GetStrictQualifiedName(partManager.DocumentManager) == "workbookPassword"))
            {
                ushort? passwordHash;
                ushort? revisionsPasswordHash;
                SpreadsheetMLMain.ReadWorkbookProtectionElement(partManager, out lockStructure, out lockWindows, out lockRevision,
                    out passwordHash, out revisionsPasswordHash);

                // A missing hash leaves the verifier null, and the locks below still apply without
                // a password.
                if (passwordHash != null)
                {
                    protectionValidationInfo = ProtectionValidationInfo.Create(passwordHash.Value);
                }
            }
            else
            {
                string workbookAlgorithmName;
                string workbookHashValue;
                string workbookSaltValue;
                uint? workbookSpinCount;
                string revisionsAlgorithmName;
                string revisionsHashValue;
                string revisionsSaltValue;
                uint? revisionsSpinCount;
                SpreadsheetMLMain.ReadWorkbookProtectionElement(partManager, out lockStructure, out lockWindows, out lockRevision,
                    out revisionsAlgorithmName, out revisionsHashValue, out revisionsSaltValue, out revisionsSpinCount,
                    out workbookAlgorithmName, out workbookHashValue, out workbookSaltValue, out workbookSpinCount);

                // Hash, salt and spin count must all be present, or there is no verifier.
                // Convert.FromBase64String throws FormatException on text that is not valid
                // base64.
                if (workbookHashValue != null && workbookSaltValue != null && workbookSpinCount != null)
                    protectionValidationInfo = ProtectionValidationInfo.Create(workbookAlgorithmName, Convert.FromBase64String(workbookHashValue), Convert.FromBase64String(workbookSaltValue), (uint)workbookSpinCount.Value);
            }

            // The file stores locks while the object model stores permissions, so each flag is
            // inverted: lockStructure true gives AllowEditStructure false.
            workbook.Protection.AllowEditStructure = !lockStructure;
            workbook.Protection.AllowEditWindows = !lockWindows;
            workbook.Protection.PasswordInfo.PendingValidationInfo = protectionValidationInfo;
            // Protection follows the locks alone, not the password. With both locks false and a
            // hash present, InitializeIsProtected receives false while the verifier is still kept
            // pending.
            workbook.Protection.PasswordInfo.InitializeIsProtected(lockStructure || lockWindows);
        }

        #endregion //LoadWorkbookProtectionElement

        #region LoadWorkbookViewElement

        /// <summary>
        /// Applies workbookView attributes to the workbook window options. visibility and
        /// autoFilterDateGrouping are read but not kept; SaveWorkbookElement writes visible and
        /// true for them.
        /// </summary>
        private static void LoadWorkbookViewElement(XmlPartManagerBase partManager)
        {
            var workbook = partManager.ContextStack.Get<Workbook>();
            if (workbook == null)
                return;

            WorkbookWindowOptions windowOptions = workbook.WindowOptions;

            ST_Visibility visibility;
            bool minimized;
            bool hScrollBarVisible;
            bool vScrollBarVisible;
            bool tabStripVisible;
            int? left;
            int? top;
            uint? width;
            uint? height;
            uint tabRatio;
            uint firstSheet;
            uint activeTab;
            bool autoFilterDateGrouping;
            SpreadsheetMLMain.ReadWorkbookViewElement(partManager, out visibility, out minimized, out hScrollBarVisible,
                out vScrollBarVisible, out tabStripVisible, out left, out top, out width, out height,
                out tabRatio, out firstSheet, out activeTab, out autoFilterDateGrouping);

            windowOptions.Minimized = minimized;
            windowOptions.ScrollBars = ScrollBars.None;
            if (hScrollBarVisible) windowOptions.ScrollBars |= ScrollBars.Horizontal;
            if (vScrollBarVisible) windowOptions.ScrollBars |= ScrollBars.Vertical;
            windowOptions.TabBarVisible = tabStripVisible;
            // Bounds here are in twips. Missing attributes become 0, and SaveWorkbookElement
            // writes 0 back as an omitted attribute, so absent and zero values round-trip alike.
            // Width and height are uint and are cast to int.
            windowOptions.BoundsInTwips = Utilities.CreateRectangle(left ?? 0, top ?? 0, (int)(width ?? 0), (int)(height ?? 0));
            windowOptions.TabBarWidth = (int)tabRatio;
            // firstSheet and activeTab are positions in the sheet order, not sheet ids;
            // SaveWorkbookElement writes them back as positions in saveManager.Sheets.
            windowOptions.FirstVisibleTabIndex = (int)firstSheet;
            windowOptions.SelectedSheetIndex = (int)activeTab;
        }

        #endregion //LoadWorkbookViewElement

        #endregion //Load element methods
        
        #region Save methods

        #region SaveCustomView

        /// <summary>
        /// Writes one customWorkbookView element. Settings the object model does not keep go out as
        /// fixed values: the false flags, no merge interval, and comment indicators for
        /// showComments. The active sheet is SelectedSheet.SheetId, or 0 when nothing is selected,
        /// and bounds come from BoundsInPixels, the same unit LoadCustomWorkbookViewElement fills.
        /// </summary>
        private void SaveCustomView(CustomView customView)
        {
            var windowOptions = customView.WindowOptions;

            var bounds = windowOptions.BoundsInPixels;
            SpreadsheetMLMain.WriteCustomWorkbookViewElement(this,
                customView.Name,
                (ST_Guid)customView.Id,
                (uint)(windowOptions.SelectedSheet != null ? windowOptions.SelectedSheet.SheetId : 0),
                (uint)bounds.Width,
                (uint)bounds.Height,
                false, // AutoUpdate
                null, // MergeInterval
                false, // ChangesSavedWin
                false, // OnlySync
                false, // PersonalView
                customView.SavePrintOptions,
                customView.SaveHiddenRowsAndColumns,
                windowOptions.Maximized,
                false, // Minimized
                windowOptions.ScrollBars.HasFlag(ScrollBars.Horizontal),
                windowOptions.ScrollBars.HasFlag(ScrollBars.Vertical),
                windowOptions.TabBarVisible,
                (int)bounds.X,
                (int)bounds.Y,
                (uint)windowOptions.TabBarWidth,
                windowOptions.ShowFormulaBar,
                windowOptions.ShowStatusBar,
                ST_Comments.commIndicator,
                XlsxUtilities.ToST_Objects(windowOptions.ObjectDisplayStyle));

            XmlWriteManager.WriteEndElement();
        }

        #endregion //SaveCustomView

        #region SaveExtElement_PivotCaches

        /// <summary>
        /// Writes the 2009 pivot caches inside their own ext element, or returns null when the
        /// workbook has none, so SaveExtLstElement adds nothing for them.
        /// </summary>
        private WorkItem SaveExtElement_PivotCaches(Workbook workbook)
        {
            // Save pivotCaches element in a 2009 extension for 2009 PivotCaches
            if (!workbook.HasPivotCaches2009)
                return null;

            // <ext uri="{876F7934-8845-4945-9796-88D515C7AA90}">
            SpreadsheetMLMain.WriteExtElement(this, "{876F7934-8845-4945-9796-88D515C7AA90}", null);

            //   <pivotCaches> in the SpreadsheetML 2009 namespace
            XmlWriteManager.WriteNamespaceDeclaration(SpreadsheetML2009Main.Instance, false);
            SpreadsheetML2009Main.WritePivotCachesElement(this);

            // Each cache becomes a main-namespace pivotCache element carrying the relationship id
            // SaveCore stored. The body is synchronous and returns a null work item. The closing
            // calls must run in order: pivotCaches first, then ext.
            return Async.ForEach<PivotCacheInfo>(workbook.GetPivotCaches2009(), p =>
                {
                    SavePivotCacheElement(p);
                    return (WorkItem)null;
                })
                .Then(() =>
                {
                    //   </pivotCaches>
                    XmlWriteManager.WriteEndElement();
                    // </ext>
                    XmlWriteManager.WriteEndElement();
                });
        }

        #endregion //SaveExtElement_PivotCaches

        #region SaveExtElement_SlicerCaches

        /// <summary>
        /// Writes the slicer caches inside the ext element whose uri ShouldLoadChildren accepts on
        /// load, or returns null when there are none.
        /// </summary>
        private WorkItem SaveExtElement_SlicerCaches(Workbook workbook)
        {
            if (!workbook.HasSlicerCaches)
                return null;

            // <ext uri="{BBE1A952-AA13-448e-AADC-164F8A28A991}">
            SpreadsheetMLMain.WriteExtElement(this, "{BBE1A952-AA13-448e-AADC-164F8A28A991}", null);

            //   <slicerCaches> in the SpreadsheetML 2009 namespace
            XmlWriteManager.WriteNamespaceDeclaration(SpreadsheetML2009Main.Instance, false);
            SpreadsheetML2009Main.WriteSlicerCachesElement(this);

            // Unlike pivot caches, slicer cache parts are created here rather than in SaveCore,
            // one per BinaryData, and each element is written once its part exists.
            return Async.ForEach<BinaryData>(workbook.GetSlicerCaches(), this.SaveSlicerCacheElement).
                Then(() =>
                {
                    //   </slicerCaches>
                    XmlWriteManager.WriteEndElement();
                    // </ext>
                    XmlWriteManager.WriteEndElement();
                });
        }

        #endregion //SaveExtElement_SlicerCaches

        #region SaveExtLstElement

        /// <summary>
        /// Opens extLst only when at least one extension will follow. The pivot cache ext is
        /// written before the slicer cache ext, and extLst closes after both have finished.
        /// </summary>
        private WorkItem SaveExtLstElement(Workbook workbook)
        {
            bool hasExtElements = workbook.HasSlicerCaches || workbook.HasPivotCaches2009;

            // Skip saving an extLst if there are no extElements
            if (!hasExtElements)
                return null;

            // <extLst>
            SpreadsheetMLMain.WriteExtLstElement(this);

            return this.SaveExtElement_PivotCaches(workbook).
                Then(() => this.SaveExtElement_SlicerCaches(workbook)).
                Then(() =>
                {
                    // </extLst>
                    XmlWriteManager.WriteEndElement();
                });
        }

        #endregion //SaveExtLstElement

        #region SaveFileSharingElement

        private void SaveFileSharingElement(Workbook workbook)
        {
            SaveFileSharingElementHelper(workbook);
        }

        /// <summary>
        /// Writes fileSharing only when a write password is set. Transitional output gets the
        /// 16-bit XOR verifier; strict output gets algorithm, hash, salt and spin count from
        /// GetStrictVerifier. These are the two forms LoadFileSharingElementHelper reads back.
        /// ReadOnlyRecommended is always written false.
        /// </summary>
        private void SaveFileSharingElementHelper(Workbook workbook)
        {
            if (!workbook.HasFileWriteProtectionPassword)
                return;

            byte[] writePasswordUnicodeBytes = workbook.GetFileWriteProtectionPasswordUnicode();

            if (DocumentManager.Conformance == ST_ConformanceClass.Transitional)
            {
                SpreadsheetMLMain.WriteFileSharingElement(this,
                    workbook.FileWriteProtectedByResolved,
                    false,  // ReadOnlyRecommended
                    ProtectionValidationInfo.GetXorObfuscationVerifier(writePasswordUnicodeBytes));
            }
            else
            {
                string algorithmName;
                byte[] saltValue;
                uint spinCount;
                byte[] hashValue = ProtectionValidationInfo.GetStrictVerifier(writePasswordUnicodeBytes, out algorithmName, out saltValue, out spinCount);

                SpreadsheetMLMain.WriteFileSharingElement(this,
                    workbook.FileWriteProtectedByResolved,
                    false,                  // ReadOnlyRecommended
                    algorithmName,
                    hashValue,
                    saltValue,
                    spinCount);
            }

            XmlWriteManager.WriteEndElement();
        }

        #endregion //SaveFileSharingElement
        
        #region SavePivotCacheElement

        /// <summary>
        /// Needs SaveCore to have run first: a cache without an entry in _pivotCacheRIds makes the
        /// indexer throw KeyNotFoundException.
        /// </summary>
        private void SavePivotCacheElement(PivotCacheInfo pivotCache)
        {
            string rId = _pivotCacheRIds[pivotCache.PivotCacheDefinitionData];

            SpreadsheetMLMain.WritePivotCacheElement(this,
                pivotCache.CacheId,
                rId);

            XmlWriteManager.WriteEndElement();
        }

        #endregion //SavePivotCacheElement

        #region SavePivotCachesElement

        /// <summary>
        /// Writes only the regular pivot cache list, and nothing at all when that list is empty;
        /// the 2009 list goes to SaveExtElement_PivotCaches.
        /// </summary>
        private void SavePivotCachesElement(Workbook workbook)
        {
            if (!workbook.HasPivotCaches)
                return;

            SpreadsheetMLMain.WritePivotCachesElement(this);

            Utilities.ForEach(workbook.GetPivotCaches(), SavePivotCacheElement);

            XmlWriteManager.WriteEndElement();
        }

        #endregion //SavePivotCachesElement
        
        #region SaveSheetElement

        /// <summary>
        /// Finds the relationship that CreatePart added for this sheet in SaveCore and writes its
        /// id together with the sheet's name, id and visibility.
        /// </summary>
        private void SaveSheetElement(Sheet sheet)
        {
            var r = DocumentManager.GetRelationshipFromActivePart(sheet);

            SpreadsheetMLMain.WriteSheetElement(this,
                sheet.Name,
                (uint)sheet.SheetId,
                XlsxUtilities.ToST_SheetState(sheet.DisplayOptionsInternal.Visibility),
                r.Id);

            XmlWriteManager.WriteEndElement();
        }

        #endregion //SaveSheetElement

        #region SaveSlicerCacheElement

        /// <summary>
        /// Creates the slicer cache part, then in the continuation writes the slicerCache element
        /// with the new relationship id (Item2) and closes it.
        /// </summary>
        private WorkItem SaveSlicerCacheElement(BinaryData slicerCache)
        {
            return this.ExcelDocumentManager.CreatePart(ObjectModelSlicerCachePartManager.Instance, slicerCache)
                .Then(t =>
                {
                    var rId = t.GetResult().Item2;

                    SpreadsheetML2009Main.WriteSlicerCacheElement(this, rId);

                    XmlWriteManager.WriteEndElement();
                });
        }

        #endregion //SaveSlicerCacheElement

        #region SaveWorkbookElement

        /// <summary>
        /// Writes the workbook XML with its children in the sequence the SpreadsheetML workbook
        /// schema fixes: fileVersion, fileSharing, workbookPr, workbookProtection, bookViews,
        /// sheets, externalReferences, definedNames, calcPr, customWorkbookViews, pivotCaches,
        /// extLst. Moving a block breaks that order. Only the extLst step is asynchronous, so the
        /// workbook element is closed in its continuation.
        /// </summary>
        private WorkItem SaveWorkbookElement(WorkbookSaveManagerExcel2007 saveManager)
        {
            var workbook = saveManager.Workbook;
            var windowOptions = workbook.WindowOptions;
            var bounds = windowOptions.BoundsInTwips;

            SpreadsheetMLMain.WriteWorkbookElement(this, saveManager.DocumentManager.Conformance);

            // fileVersion is written with fixed values and closed at once.
            SpreadsheetMLMain.WriteFileVersionElement(this, "xl", "5", "5", "9303", null);
            XmlWriteManager.WriteEndElement();

            this.SaveFileSharingElement(workbook);

            // Flags the object model does not keep are written as fixed values, and codeName is
            // written only when a VBA project exists.
            SpreadsheetMLMain.WriteWorkbookPrElement(this,
                workbook.DateSystem == DateSystem.From1904,
                XlsxUtilities.ToST_Objects(windowOptions.ObjectDisplayStyle),
                true,   // ShowBorderUnselectedTable
                false,  // FilterPrivacy
                false,  // PromptedSolutions
                true,   // ShowInkAnnotation
                false, //BackupFile
                workbook.SaveExternalLinkedValues,
                ST_UpdateLinks.userSet,
                workbook.VBAData2007 != null ? workbook.VBAObjectName : null,
                false, // HidePivotFieldList
                false, // ShowPivotChartFilter
                false, //AllowRefreshQuery
                false, // PublishItems
                false, // CheckCompatibility
                true, // AutoCompressPictures
                false, //RefreshAllConnections
                workbook.DefaultThemeVersion2007,
                true); // ShowChangesInProgress

            XmlWriteManager.WriteEndElement();

            SaveWorkbookProtectionElement(workbook);

            SpreadsheetMLMain.WriteBookViewsElement(this);
            // Positions, not sheet ids, are written for the active and the first visible tab,
            // matching how LoadWorkbookViewElement reads them.
            int selectedIndex = saveManager.Sheets.IndexOf(windowOptions.SelectedSheet);
            // Clamped to the last sheet: FirstVisibleTabIndex 7 with 3 sheets gives Min(7, 2) = 2.
            int firstVisibleTabIndex = Math.Min(windowOptions.FirstVisibleTabIndex, saveManager.Sheets.Count - 1);

            // Zero coordinates are written as null so the attribute is omitted; on load, an
            // omitted value reads back as 0.
            SpreadsheetMLMain.WriteWorkbookViewElement(this,
                ST_Visibility.visible,
                windowOptions.Minimized,
                windowOptions.ScrollBars.HasFlag(ScrollBars.Horizontal),
                windowOptions.ScrollBars.HasFlag(ScrollBars.Vertical),
                windowOptions.TabBarVisible,
                bounds.X != 0 ? (int?)bounds.X : null,
                bounds.Y != 0 ? (int?)bounds.Y : null,
                bounds.Width != 0 ? (uint?)bounds.Width : null,
                bounds.Height != 0 ? (uint?)bounds.Height : null,
                (uint)windowOptions.TabBarWidth,
                (uint)firstVisibleTabIndex,
                (uint)selectedIndex,
                true); // AutoFilterDateGrouping

            // Close workbookView and bookViews elements
            XmlWriteManager.WriteEndElement();
            XmlWriteManager.WriteEndElement();

            // SaveSheetElement runs once for each sheet in saveManager.Sheets, in list order,
            // inside a single sheets element.
            SpreadsheetMLMain.WriteSheetsElement(this);
            Utilities.ForEach(saveManager.Sheets, SaveSheetElement);
            XmlWriteManager.WriteEndElement();

            // Save ExternalReferences...
            string externalLinkRelationshipType = ObjectModelExternalLinkPartManager.Instance.GetRelationshipType(this.DocumentManager.Conformance);
            // Links are found by relationship type on the workbook part rather than from the
            // workbook's reference list, so only the externalLink parts SaveCore created appear.
            // The type string depends on conformance, and externalReferences is omitted when there
            // are none.
            List<IPackageRelationship> links = new List<IPackageRelationship>(this.DocumentManager.ActivePart.GetRelationships().Where(r => r.RelationshipType == externalLinkRelationshipType));
            if (links.Count > 0)
            {
                SpreadsheetMLMain.WriteExternalReferencesElement(this);
                
                foreach (var link in links)
                {
                    SpreadsheetMLMain.WriteExternalReferenceElement(this, link.Id);
                    XmlWriteManager.WriteEndElement();
                }
                
                // Close externalReferences element
                XmlWriteManager.WriteEndElement();
            }

            // Save DefinedNames
            ObjectModelCommonPartHelpers.SaveDefinedNamesElement(this, workbook.CurrentWorkbookReference);

            // Mirrors LoadCalcPrElement: mode, reference mode, iteration settings, precision and
            // recalculate-before-save come from the workbook, and the literal arguments fill the
            // fields the object model does not keep.
            SpreadsheetMLMain.WriteCalcPrElement(this,
                162913,
                XlsxUtilities.ToST_CalcMode(workbook.CalculationMode),
                false,
                XlsxUtilities.ToST_RefMode(workbook.CellReferenceMode),
                workbook.IterativeCalculationsEnabled,
                (uint)workbook.MaxRecursionIterations,
                workbook.MaxChangeInIteration,
                workbook.Precision == Precision.UseRealCellValues,
                true,
                workbook.RecalculateBeforeSave,
                true,
                null,
                null);

            XmlWriteManager.WriteEndElement();

            // customWorkbookViews is written only when the workbook has custom views, with each
            // view written by SaveCustomView.
            if (workbook.HasCustomViews)
            {
                SpreadsheetMLMain.WriteCustomWorkbookViewsElement(this);

                Utilities.ForEach(workbook.CustomViews, SaveCustomView);

                XmlWriteManager.WriteEndElement();
            }
            // Regular pivot caches are written here synchronously; the 2009 caches follow inside
            // extLst.
            this.SavePivotCachesElement(workbook);

            // Necessary for Pivot Caches and Slicers.
            return this.SaveExtLstElement(workbook).
                Then(() => {
                    // Close Workbook element
                    XmlWriteManager.WriteEndElement();
                });
        }

        #endregion //SaveWorkbookElement

        #region SaveWorkbookProtectionElement

        /// <summary>
        /// Writes workbookProtection only for a protected workbook. Transitional output uses the
        /// 16-bit XOR password value; strict output uses algorithm, base64 hash, base64 salt and
        /// spin count, with null for any missing piece. Locks are the inverse of the Allow flags,
        /// and revision locking is always false.
        /// </summary>
        private void SaveWorkbookProtectionElement(Workbook workbook)
        {
            if (!workbook.IsProtected)
                return;

            var wp = workbook.Protection;

            if (this.DocumentManager.Conformance == ST_ConformanceClass.Transitional)
            {
                SpreadsheetMLMain.WriteWorkbookProtectionElement(this,
                    !wp.AllowEditStructure,
                    !wp.AllowEditWindows,
                    false,    // LockRevision
                    wp.PasswordInfo.GetXorPasswordValue(),
                    null);    // RevisionsPassword
            }
            else
            {
                string algorithmName;
                byte[] hashValue;
                byte[] saltValue;
                uint? spinCount;
                wp.PasswordInfo.GetStrictPasswordValue(out algorithmName, out hashValue, out saltValue, out spinCount);

                SpreadsheetMLMain.WriteWorkbookProtectionElement(this, 
                    !wp.AllowEditStructure, //LockStructure
                    !wp.AllowEditWindows,   //LockWindows
                    false,                  //LockRevision
                    null, //RevisionsAlgorithmName
                    null, //RevisionsHashValue
                    null, //RevisionsSaltValue
                    null, //RevisionsSpinCount
                    algorithmName, //WorkbookAlgorithmName
                    hashValue != null ? Convert.ToBase64String(hashValue) : null, //WorkbookHashValue
                    saltValue !=null ? Convert.ToBase64String(saltValue) : null, //WorkbookSaltValue
                    spinCount); //WorkbookSpinCount
            }
            XmlWriteManager.WriteEndElement();
        }

        #endregion //SaveWorkbookProtectionElement

        #endregion //Save methods

        #endregion //Private/Internal methods

        #region Properties

        /// <summary>
        /// Typed view of DocumentManager, used by the instance save methods.
        /// </summary>
        public ObjectModelExcelDocumentManager ExcelDocumentManager
        {
            get { return GetExcelDocumentManager(this); }
        }

        /// <summary>
        /// The static callbacks receive only the part manager, so they reach the document manager
        /// through this cast. A DocumentManager of any other type makes the cast throw
        /// InvalidCastException.
        /// </summary>
        private static ObjectModelExcelDocumentManager GetExcelDocumentManager(XmlPartManagerBase partManager)
        {
            return (ObjectModelExcelDocumentManager)partManager.DocumentManager;
        }

        #endregion //Properties
        
        #region Fields

        /// <summary>
        /// Maps each pivot cache definition's data to the relationship id of the part SaveCore
        /// created for it. It is null until the first SaveCore and is rebuilt on each save.
        /// </summary>
        Dictionary<RoundTripControlData, string> _pivotCacheRIds;

        #endregion //Fields
    }
}
