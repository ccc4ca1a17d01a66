/*
 * Rebuilds the geographic query results and the axis scaling parts of a chart-ex object model from
 * a part manager, through static handlers that each build one object. Each handler casts the part
 * manager, asks Get for the enclosing object of the type it belongs under, and does nothing more
 * when Get returns null. New objects are attached to that parent, and those that have children of
 * their own are passed to Push. That is how later handlers find their parent: LoadGeoData pushes a
 * CT_GeoData, which LoadGeoPolygons and LoadCopyrights then fetch with Get. The handlers therefore
 * only build a connected tree when a parent's handler runs before its children's handlers.
 */
using System;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.Excel2007.XLSX.PartManagers;
using Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.ChartEx;

namespace Infragistics.Reveal.Documents.Excel.Serialization.Excel2007
{
    partial class ChartExDeserializer
    {
        #region LoadGeoLocationQuery
        /// <summary>
        /// Sets an empty CT_GeoLocationQuery on the enclosing query result. Nothing is read from
        /// the part, and the new object is not pushed, so no handler here can attach anything to
        /// it.
        /// </summary>
        public static void LoadGeoLocationQuery(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoLocationQueryResult geoLocationQueryResult = Get<CT_GeoLocationQueryResult>(pm, true);
            if (geoLocationQueryResult == null)
                return;

            CT_GeoLocationQuery geoLocationQuery = new CT_GeoLocationQuery();
            geoLocationQueryResult.GeoLocationQuery = geoLocationQuery;
        }
        #endregion //LoadGeoLocationQuery

        #region LoadGeoLocations
        /// <summary>
        /// Attaches a new CT_GeoLocations to the enclosing query result and pushes it.
        /// LoadGeoLocation asks Get for a CT_GeoLocations, and this Push is the only place here
        /// that supplies one.
        /// </summary>
        public static void LoadGeoLocations(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoLocationQueryResult geoLocationQueryResult = Get<CT_GeoLocationQueryResult>(pm, true);
            if (geoLocationQueryResult == null)
                return;

            CT_GeoLocations geoLocations = new CT_GeoLocations();
            geoLocationQueryResult.GeoLocations = geoLocations;
            Push(pm, geoLocations);
        }
        #endregion //LoadGeoLocations

        #region LoadGeoLocation
        /// <summary>
        /// GeoLocation is a single property, so a second location under the same parent replaces
        /// the first instead of adding to it. The new location is pushed so that LoadAddress can
        /// find it.
        /// </summary>
        public static void LoadGeoLocation(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoLocations geoLocations = Get<CT_GeoLocations>(pm, true);
            if (geoLocations == null)
                return;

            CT_GeoLocation geoLocation = new CT_GeoLocation();
            geoLocations.GeoLocation = geoLocation;
            Push(pm, geoLocation);
        }
        #endregion //LoadGeoLocation

        #region LoadAddress
        /// <summary>
        /// The address is built entirely by CT_Address.Read from the part manager. It is not
        /// pushed, so no handler here nests anything under it.
        /// </summary>
        public static void LoadAddress(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoLocation geoLocation = Get<CT_GeoLocation>(pm, true);
            if (geoLocation == null)
                return;

            CT_Address address = CT_Address.Read(pm);
            geoLocation.Address = address;
        }
        #endregion //LoadAddress

        #region LoadGeoDataEntityQueryResult
        /// <summary>
        /// Unlike the single-valued properties above, each call appends one new result to the list,
        /// so results keep the order in which the handler is called. The result is pushed so that
        /// LoadGeoDataEntityQuery and LoadGeoData can fill it.
        /// </summary>
        public static void LoadGeoDataEntityQueryResult(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoDataEntityQueryResults geoDataEntityQueryResults = Get<CT_GeoDataEntityQueryResults>(pm, true);
            if (geoDataEntityQueryResults == null)
                return;
            CT_GeoDataEntityQueryResult geoDataEntityQueryResult = new CT_GeoDataEntityQueryResult();
            geoDataEntityQueryResults.GeoDataEntityQueryResult.Add(geoDataEntityQueryResult);
            Push(pm, geoDataEntityQueryResult);
        }
        #endregion //LoadGeoDataEntityQueryResult

        #region LoadGeoDataEntityQuery
        public static void LoadGeoDataEntityQuery(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoDataEntityQueryResult geoDataEntityQueryResult = Get<CT_GeoDataEntityQueryResult>(pm, true);
            if (geoDataEntityQueryResult == null)
                return;

            // Read hands back the entity type and id through out parameters, and the query object
            // is then built from those two values.
            ST_EntityType entityType;
            string entityId;
            CT_GeoDataEntityQuery.Read(pm, out entityType, out entityId);
            CT_GeoDataEntityQuery geoDataEntityQuery = new CT_GeoDataEntityQuery()
            {
                EntityId = entityId,
                EntityType = entityType
            };
            // A repeated query under the same result overwrites the earlier one.
            geoDataEntityQueryResult.GeoDataEntityQuery = geoDataEntityQuery;
        }
        #endregion //LoadGeoDataEntityQuery

        #region LoadGeoData
        public static void LoadGeoData(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoDataEntityQueryResult geoDataEntityQueryResult = Get<CT_GeoDataEntityQueryResult>(pm, true);
            if (geoDataEntityQueryResult == null)
                return;

            CT_GeoData geoData = CT_GeoData.Read(pm);
            geoDataEntityQueryResult.GeoData = geoData;
            Push(pm, geoData);
        }
        #endregion //LoadGeoData

        #region LoadGeoPolygons
        /// <summary>
        /// The wrapper is never stored on geoData. Instead it is given geoData.GeoPolygons as its
        /// GeoPolygon collection, and then pushed, so that LoadGeoPolygon's adds go into that
        /// collection.
        /// </summary>
        public static void LoadGeoPolygons(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoData geoData = Get<CT_GeoData>(pm, true);
            if (geoData == null)
                return;

            CT_GeoPolygons geoPolygons = new CT_GeoPolygons();
            geoPolygons.GeoPolygon = geoData.GeoPolygons;
            Push(pm, geoPolygons);
        }
        #endregion //LoadGeoPolygons

        #region LoadCopyrights
        public static void LoadCopyrights(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoData geoData = Get<CT_GeoData>(pm, true);
            if (geoData == null)
                return;

            CT_Copyrights copyrights = new CT_Copyrights();
            copyrights.Copyright = geoData.Copyrights;
            Push(pm, copyrights);
        }
        #endregion //LoadCopyrights

        #region LoadGeoPolygon
        /// <summary>
        /// Each polygon is read in full by CT_GeoPolygon.Read and appended, so polygons keep their
        /// read order.
        /// </summary>
        public static void LoadGeoPolygon(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoPolygons geoPolygons = Get<CT_GeoPolygons>(pm, true);
            if (geoPolygons == null)
                return;

            CT_GeoPolygon geoPolygon = CT_GeoPolygon.Read(pm);
            geoPolygons.GeoPolygon.Add(geoPolygon);
        }
        #endregion //LoadGeoPolygon

        #region LoadCopyright
        public static void LoadCopyright(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Copyrights copyrights = Get<CT_Copyrights>(pm, true);
            if (copyrights == null)
                return;

            // Every string is appended as it is, so duplicates and repeated entries are all kept.
            string copyright = GetString(pm);
            copyrights.Copyright.Add(copyright);
        }
        #endregion //LoadCopyright

        #region LoadGeoDataPointToEntityQueryResult
        /// <summary>
        /// Works like LoadGeoDataEntityQueryResult: it appends one result per call and pushes it,
        /// so that LoadGeoDataPointQuery and LoadGeoDataPointToEntityQuery can attach to it.
        /// </summary>
        public static void LoadGeoDataPointToEntityQueryResult(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoDataPointToEntityQueryResults geoDataPointToEntityQueryResults = Get<CT_GeoDataPointToEntityQueryResults>(pm, true);
            if (geoDataPointToEntityQueryResults == null)
                return;
            CT_GeoDataPointToEntityQueryResult geoDataPointToEntityQueryResult = new CT_GeoDataPointToEntityQueryResult();
            geoDataPointToEntityQueryResults.GeoDataPointToEntityQueryResult.Add(geoDataPointToEntityQueryResult);
            Push(pm, geoDataPointToEntityQueryResult);
        }
        #endregion //LoadGeoDataPointToEntityQueryResult

        #region LoadGeoDataPointQuery
        /// <summary>
        /// Sets the point query on the most recently pushed point-to-entity result. A second call
        /// on the same result replaces the first query.
        /// </summary>
        public static void LoadGeoDataPointQuery(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoDataPointToEntityQueryResult geoDataPointToEntityQueryResult = Get<CT_GeoDataPointToEntityQueryResult>(pm, true);
            if (geoDataPointToEntityQueryResult == null)
                return;

            CT_GeoDataPointQuery geoDataPointQuery = CT_GeoDataPointQuery.Read(pm);
            geoDataPointToEntityQueryResult.GeoDataPointQuery = geoDataPointQuery;
        }
        #endregion //LoadGeoDataPointQuery

        #region LoadGeoDataPointToEntityQuery
        /// <summary>
        /// Fills the other single-valued property of the same result that LoadGeoDataPointQuery
        /// uses, so the two handlers can run in either order.
        /// </summary>
        public static void LoadGeoDataPointToEntityQuery(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoDataPointToEntityQueryResult geoDataPointToEntityQueryResult = Get<CT_GeoDataPointToEntityQueryResult>(pm, true);
            if (geoDataPointToEntityQueryResult == null)
                return;

            CT_GeoDataPointToEntityQuery geoDataPointToEntityQuery = CT_GeoDataPointToEntityQuery.Read(pm);
            geoDataPointToEntityQueryResult.GeoDataPointToEntityQuery = geoDataPointToEntityQuery;
        }
        #endregion //LoadGeoDataPointToEntityQuery

        #region LoadGeoChildEntitiesQueryResult
        public static void LoadGeoChildEntitiesQueryResult(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoChildEntitiesQueryResults geoChildEntitiesQueryResults = Get<CT_GeoChildEntitiesQueryResults>(pm, true);
            if (geoChildEntitiesQueryResults == null)
                return;
            CT_GeoChildEntitiesQueryResult geoChildEntitiesQueryResult = new CT_GeoChildEntitiesQueryResult();
            geoChildEntitiesQueryResults.GeoChildEntitiesQueryResult.Add(geoChildEntitiesQueryResult);
            Push(pm, geoChildEntitiesQueryResult);
        }
        #endregion //LoadGeoChildEntitiesQueryResult

        #region LoadGeoChildEntitiesQuery
        /// <summary>
        /// The entity id is read and the query is built before the null check. The read therefore
        /// happens even when there is no enclosing result, and its values are then dropped.
        /// </summary>
        public static void LoadGeoChildEntitiesQuery(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            string entityId;
            CT_GeoChildEntitiesQuery.Read(pm, out entityId);
            CT_GeoChildEntitiesQuery geoChildEntitiesQuery = new CT_GeoChildEntitiesQuery()
            {
                EntityId = entityId
            };

            CT_GeoChildEntitiesQueryResult geoChildEntitiesQueryResult = Get<CT_GeoChildEntitiesQueryResult>(pm, true);
            if (geoChildEntitiesQueryResult == null)
                return;

            geoChildEntitiesQueryResult.GeoChildEntitiesQuery = geoChildEntitiesQuery;
            // The query is pushed because LoadGeoChildTypes looks it up with
            // Get<CT_GeoChildEntitiesQuery>.
            Push(pm, geoChildEntitiesQuery);
        }
        #endregion //LoadGeoChildEntitiesQuery

        #region LoadGeoChildEntities
        /// <summary>
        /// The pushed wrapper uses the result's GeoChildEntities as its GeoHierarchyEntity
        /// collection. LoadGeoHierarchyEntity adds to that collection.
        /// </summary>
        public static void LoadGeoChildEntities(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoChildEntitiesQueryResult geoChildEntitiesQueryResult = Get<CT_GeoChildEntitiesQueryResult>(pm, true);
            if (geoChildEntitiesQueryResult == null)
                return;

            CT_GeoChildEntities geoChildEntities = new CT_GeoChildEntities();
            geoChildEntities.GeoHierarchyEntity = geoChildEntitiesQueryResult.GeoChildEntities;
            Push(pm, geoChildEntities);
        }
        #endregion //LoadGeoChildEntities

        #region LoadGeoChildTypes
        /// <summary>
        /// The pushed wrapper uses the query's GeoChildTypes as its EntityType collection.
        /// LoadEntityType appends one parsed value per call.
        /// </summary>
        public static void LoadGeoChildTypes(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoChildEntitiesQuery geoChildEntitiesQuery = Get<CT_GeoChildEntitiesQuery>(pm, true);
            if (geoChildEntitiesQuery == null)
                return;

            CT_GeoChildTypes geoChildTypes = new CT_GeoChildTypes();
            geoChildTypes.EntityType = geoChildEntitiesQuery.GeoChildTypes;
            Push(pm, geoChildTypes);
        }
        #endregion //LoadGeoChildTypes

        #region LoadEntityType
        public static void LoadEntityType(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoChildTypes geoChildTypes = Get<CT_GeoChildTypes>(pm, true);
            if (geoChildTypes == null)
                return;

            string entityType = GetString(pm);
            ST_EntityType entityTypeEnum;
            // The parse ignores case and falls back to Unsupported rather than failing. For
            // example, a text matching no member name, such as "xyz", or a null text, is added as
            // Unsupported. Enum.TryParse also accepts numeric text, so "7" becomes the value 7
            // cast to ST_EntityType.
            if (!Enum.TryParse(entityType, true, out entityTypeEnum))
                entityTypeEnum = ST_EntityType.Unsupported;
            geoChildTypes.EntityType.Add(entityTypeEnum);
        }
        #endregion //LoadEntityType

        #region LoadGeoHierarchyEntity
        public static void LoadGeoHierarchyEntity(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_GeoChildEntities geoChildEntities = Get<CT_GeoChildEntities>(pm, true);
            if (geoChildEntities == null)
                return;

            // Each hierarchy entity is read in full by CT_GeoHierarchyEntity.Read and appended in
            // read order.
            CT_GeoHierarchyEntity geoHierarchyEntity = CT_GeoHierarchyEntity.Read(pm);
            geoChildEntities.GeoHierarchyEntity.Add(geoHierarchyEntity);
        }
        #endregion //LoadGeoHierarchyEntity

        #region LoadIdx
        /// <summary>
        /// Adds one index to the enclosing CT_Subtotals per call. Repeated indexes are all kept.
        /// </summary>
        public static void LoadIdx(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Subtotals subtotals = Get<CT_Subtotals>(pm, true);
            if (subtotals == null)
                return;
            uint? idx = CT_Subtotals.ReadIdx(pm);
            // ReadIdx yields a nullable value. When it is null, nothing is added, so the list
            // holds only indexes that were read.
            if (idx != null)
                subtotals.Idx.Add(idx.Value);
        }
        #endregion //LoadIdx

        #region LoadCatScaling
        /// <summary>
        /// Replaces any earlier category scaling on the axis. The gap width comes back through the
        /// out parameter named ST_GapWidthRatio, and the scaling object is then built from it.
        /// </summary>
        public static void LoadCatScaling(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Axis axis = Get<CT_Axis>(pm, true);
            if (axis == null)
                return;

            ST_GapWidthRatio ST_GapWidthRatio;
            CT_CategoryAxisScaling.Read(pm, out ST_GapWidthRatio);
            CT_CategoryAxisScaling catScaling = new CT_CategoryAxisScaling()
            {
                GapWidth = ST_GapWidthRatio
            };
            axis.CatScaling = catScaling;
        }
        #endregion //LoadCatScaling

        #region LoadValScaling
        /// <summary>
        /// The value scaling is taken whole from CT_ValueAxisScaling.Read and overwrites any
        /// earlier one on the axis. It is not pushed.
        /// </summary>
        public static void LoadValScaling(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Axis axis = Get<CT_Axis>(pm, true);
            if (axis == null)
                return;

            CT_ValueAxisScaling valScaling = CT_ValueAxisScaling.Read(pm);
            axis.ValScaling = valScaling;
        }
        #endregion //LoadValScaling

        #region LoadUnits
        public static void LoadUnits(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Axis axis = Get<CT_Axis>(pm, true);
            if (axis == null)
                return;

            // Unit is nullable, so a units object is still created and attached when Read gives no
            // unit.
            ST_AxisUnit? unit;
            CT_AxisUnits.Read(pm, out unit);
            CT_AxisUnits units = new CT_AxisUnits()
            {
                Unit = unit
            };
            axis.Units = units;
            // The units object is pushed so that handlers nested under units can retrieve it with
            // Get.
            Push(pm, units);
        }
        #endregion //LoadUnits

        #region LoadMajorGridlines
        /// <summary>
        /// Major and minor gridlines share the CT_Gridlines type and differ only in the axis
        /// property they are stored in. The new object starts empty and is pushed so that handlers
        /// nested under it can fill it.
        /// </summary>
        public static void LoadMajorGridlines(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Axis axis = Get<CT_Axis>(pm, true);
            if (axis == null)
                return;

            CT_Gridlines majorGridlines = new CT_Gridlines();
            axis.MajorGridlines = majorGridlines;
            Push(pm, majorGridlines);
        }
        #endregion //LoadMajorGridlines

        #region LoadMinorGridlines
        /// <summary>
        /// Mirrors LoadMajorGridlines, but stores the object in MinorGridlines.
        /// </summary>
        public static void LoadMinorGridlines(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            CT_Axis axis = Get<CT_Axis>(pm, true);
            if (axis == null)
                return;

            CT_Gridlines minorGridlines = new CT_Gridlines();
            axis.MinorGridlines = minorGridlines;
            Push(pm, minorGridlines);
        }
        #endregion //LoadMinorGridlines

        #region LoadMajorTickMarks
        public static void LoadMajorTickMarks(XmlPartManagerBase partManager)
        {
            ObjectModelChartExPartManager pm = partManager as ObjectModelChartExPartManager;

            // The tick mark type is read before the axis lookup, so it is read even when no
            // enclosing axis exists. In that case the built object is discarded. The type stays
            // nullable, so tick marks with no type are still attached.
            ST_TickMarksType? type;
            CT_TickMarks.Read(pm, out type);
            CT_TickMarks tickMarks = new CT_TickMarks()
            {
                Type = type
            };

            CT_Axis axis = Get<CT_Axis>(pm, true);
            if (axis == null)
                return;

            axis.MajorTickMarks = tickMarks;
            // Pushed after being stored as MajorTickMarks, so handlers nested under the tick marks
            // can find this object.
            Push(pm, tickMarks);
        }
        #endregion //LoadMajorTickMarks
    }
}
