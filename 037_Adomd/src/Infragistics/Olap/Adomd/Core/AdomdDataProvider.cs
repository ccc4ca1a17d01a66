/*
 * Answers OLAP metadata discovery requests and runs MDX statements against an Analysis Services
 * server through ADOMD.NET. Each call opens its own AdomdConnection from ConnectionString and
 * converts the ADOMD objects or schema rowsets into the core data model types. Most discovery
 * methods look up the cube named by the CUBE_NAME restriction and return an empty list when that
 * entry is missing or the cube is not found. Dimensions, hierarchies, levels and measures are
 * stored in instance fields on the first call and handed back on later calls.
 * DiscoverMeasureGroupsAsync resets the measure field, and DiscoverMeasuresAsync clears the shared
 * measure-group list, so those two methods affect each other. Every method does its work
 * synchronously and returns an already completed task, so an exception is thrown by the call
 * itself rather than carried in a faulted task.
 */
using Infragistics.Olap.Core;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Threading.Tasks;
using Infragistics.Olap.Core.Data;
using Microsoft.AnalysisServices.AdomdClient;

namespace Infragistics.Olap.Adomd.Core
{
    /// <summary>
    /// Once a cached list field is filled, later calls get that list back whatever restrictions
    /// they pass, so an instance keeps the metadata of the first cube it was asked about.
    /// </summary>
    internal class AdomdDataProvider : IOlapDiscoverDataProvider, IOlapExecuteCommandProvider
    {
        public AdomdDataProvider(string connectionString)
        {
            this.ConnectionString = connectionString;
        }

        /// <summary>
        /// Read each time a method opens a connection; changing it has no effect on lists already
        /// stored in the cache fields.
        /// </summary>
        public string ConnectionString { get; set; }

        /// <summary>
        /// Returns exactly one catalog, the database the opened connection is using, with caption,
        /// name and unique name all set to that database name; properties and restrictions are not
        /// consulted.
        /// </summary>
        public Task<IEnumerable<Catalog>> DiscoverCatalogsAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            IList<Catalog> catalogs = new List<Catalog>();
            string catalogName = connection.Database;
            catalogs.Add(new Catalog { Caption = catalogName, Name = catalogName, UniqueName = catalogName });

            // The result is already complete, so a TaskCompletionSource wraps it in a finished
            // task to satisfy the asynchronous interface without any real asynchronous work.
            var tcs = new TaskCompletionSource<IEnumerable<Catalog>>();
            tcs.SetResult(catalogs);
            return tcs.Task;
        }

        /// <summary>
        /// Lists every cube on the connection's database, with no cube-name restriction applied.
        /// </summary>
        public Task<IEnumerable<Cube>> DiscoverCubesAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            IList<Cube> cubes = new List<Cube>();
            foreach (CubeDef cd in connection.Cubes)
            {
                // Only entries of type Cube are kept; entries of other types, such as dimension
                // cubes, are skipped.
                if (cd.Type == CubeType.Cube)
                {
                    cubes.Add(new Cube()
                    {
                        Caption = cd.Caption, 
                        Description = cd.Description, 
                        Name = cd.Name
                    });
                }
            }

            var tcs = new TaskCompletionSource<IEnumerable<Cube>>();
            tcs.SetResult(cubes);
            return tcs.Task;
        }

        private bool _dimensionsLoaded;
        /// <summary>
        /// Filled on the first call and then returned as-is by every later call.
        /// </summary>
        private IList<Dimension> _dimensions;
        public Task<IEnumerable<Dimension>> DiscoverDimensionsAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            // Created first so that each return path, the cached one included, completes the same
            // task object.
            var tcs = new TaskCompletionSource<IEnumerable<Dimension>>();

            // perf optimization for repeated calls in discovery tabs
            if(_dimensions != null)
            {
                tcs.SetResult(_dimensions);
                return tcs.Task;
            }
            // The field is assigned before the connection opens and before the restriction is
            // checked, so an early return below leaves this empty list stored, and later calls
            // return it without querying again.
            _dimensions = new List<Dimension>();

            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            // Takes the first restriction whose key equals CUBE_NAME with a case-sensitive
            // comparison; any later duplicates are ignored.
            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                tcs.SetResult(_dimensions);
                return tcs.Task;
            }

            // The restriction value is used as the cube name in the connection's cube collection;
            // a null lookup result ends the call with the empty list.
            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(_dimensions);
                return tcs.Task;
            }

            foreach (Microsoft.AnalysisServices.AdomdClient.Dimension dim in cubeDef.Dimensions)
            {
                // The ADOMD dimension type is matched to the core enum by name, ignoring case, so
                // every ADOMD name must also exist in the core enum or Enum.Parse throws
                // ArgumentException.
                var dimensionType = (Infragistics.Olap.Core.Data.DimensionType)
                        Enum.Parse(typeof(Infragistics.Olap.Core.Data.DimensionType), dim.DimensionType.ToString(), true);
                Infragistics.Olap.Core.Data.Dimension newDimension = new Infragistics.Olap.Core.Data.Dimension()
                {
                    Name = dim.Name,
                    UniqueName = dim.UniqueName,
                    Caption = dim.Caption,
                    Description = dim.Description,
                    DimensionType = dimensionType
                };
                // Order follows the cube's Dimensions collection.
                _dimensions.Add(newDimension);
            }
            _dimensionsLoaded = true;

            tcs.SetResult(_dimensions);
            return tcs.Task;
        }

        private IList<Hierarchy> _hierarchies;
        /// <summary>
        /// Flattens every hierarchy of every dimension in the cube into one list, cached the same
        /// way as dimensions, including the empty list stored when the early returns are taken.
        /// </summary>
        public Task<IEnumerable<Hierarchy>> DiscoverHierarchiesAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            var tcs = new TaskCompletionSource<IEnumerable<Hierarchy>>();

            // perf optimization for repeated calls in discovery tabs
            if (_hierarchies != null)
            {
                tcs.SetResult(_hierarchies);
                return tcs.Task;
            }
            _hierarchies = new List<Hierarchy>();

            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                tcs.SetResult(_hierarchies);
                return tcs.Task;
            }

            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(_hierarchies);
                return tcs.Task;
            }

            foreach (Microsoft.AnalysisServices.AdomdClient.Dimension dim in cubeDef.Dimensions)
            {
                foreach (Microsoft.AnalysisServices.AdomdClient.Hierarchy hier in dim.Hierarchies)
                {
                    // The origin is parsed as the ADOMD HierarchyOrigin by name, ignoring case,
                    // and then cast to the core enum type.
                    var hierarchyOrigin = (Infragistics.Olap.Core.Data.HierarchyOrigin)
                        Enum.Parse(typeof(Microsoft.AnalysisServices.AdomdClient.HierarchyOrigin), hier.HierarchyOrigin.ToString(), true);
                    // AllMember uses an "as string" cast, so it is null when the ALL_MEMBER
                    // property value is missing or is not a string. DimensionUniqueName records
                    // the enclosing dimension so callers can group hierarchies again.
                    Infragistics.Olap.Core.Data.Hierarchy newHierarchy = new Infragistics.Olap.Core.Data.Hierarchy()
                    {
                        Name = hier.Name,
                        UniqueName = hier.UniqueName,
                        Caption = hier.Caption,
                        Description = hier.Description,
                        DefaultMember = hier.DefaultMember,
                        AllMember = hier.Properties["ALL_MEMBER"].Value as string,
                        DimensionUniqueName = dim.UniqueName,
                        HierarchyOrigin = hierarchyOrigin
                    };
                    _hierarchies.Add(newHierarchy);
                }
            }

            tcs.SetResult(_hierarchies);
            return tcs.Task;
        }

        private IList<Level> _levels;
        /// <summary>
        /// Flattens the levels of every hierarchy of every dimension in the cube into one cached
        /// list, ordered by dimension, then hierarchy, then level.
        /// </summary>
        public Task<IEnumerable<Level>> DiscoverLevelsAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            var tcs = new TaskCompletionSource<IEnumerable<Level>>();

            // perf optimization for repeated calls in discovery tabs
            if (_levels != null)
            {
                tcs.SetResult(_levels);
                return tcs.Task;
            }
            _levels = new List<Level>();

            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                tcs.SetResult(_levels);
                return tcs.Task;
            }

            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(_levels);
                return tcs.Task;
            }

            foreach (Microsoft.AnalysisServices.AdomdClient.Dimension dim in cubeDef.Dimensions)
            {
                foreach (Microsoft.AnalysisServices.AdomdClient.Hierarchy hier in dim.Hierarchies)
                {
                    foreach (Microsoft.AnalysisServices.AdomdClient.Level level in hier.Levels)
                    {
                        // Depth comes from the ADOMD level number, which is 0 for the top level.
                        // Each level carries both its dimension and its hierarchy unique names as
                        // keys back to the other discovery lists.
                        Infragistics.Olap.Core.Data.Level newLevel = new Infragistics.Olap.Core.Data.Level()
                        {
                            Caption = level.Caption,
                            Depth = level.LevelNumber,
                            Description = level.Description,
                            DimensionUniqueName = dim.UniqueName,
                            HierarchyUniqueName = hier.UniqueName,
                            MembersCount = (int)level.MemberCount,
                            Name = level.Name,
                            UniqueName = level.UniqueName,
                        };
                        _levels.Add(newLevel);
                    }
                }
            }

            tcs.SetResult(_levels);
            return tcs.Task;
        }

        private IList<Measure> _measures;
        /// <summary>
        /// Builds the cached measure list for the cube and tags each measure with the name of its
        /// measure group.
        /// </summary>
        public Task<IEnumerable<Measure>> DiscoverMeasuresAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            var tcs = new TaskCompletionSource<IEnumerable<Measure>>();

            // perf optimization for repeated calls in discovery tabs
            if (_measures != null)
            {
                tcs.SetResult(_measures);
                return tcs.Task;
            }
            // As with the other caches, this field stays set even when the call ends early below.
            _measures = new List<Measure>();

            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                tcs.SetResult(_measures);
                return tcs.Task;
            }

            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(_measures);
                return tcs.Task;
            }

            string catalogName = connection.Database;
            // This clears the same list object that DiscoverMeasureGroupsAsync returns, so a
            // result that method handed out earlier becomes empty once measures are loaded.
            _measureGroups.Clear();
            List<string> groups = new List<string>();
            foreach (Microsoft.AnalysisServices.AdomdClient.Measure meas in cubeDef.Measures)
            {
                // A null MEASUREGROUP_NAME leaves the measure's group name null, and the measure
                // is still added.
                object groupVal = meas.Properties["MEASUREGROUP_NAME"].Value;
                string group = null;
                if (groupVal != null)
                {
                    group = groupVal.ToString();
                    if (! groups.Contains(group))
                    {
                        groups.Add(group);
                    }
                }
                Measure newMeasure = new Measure()
                {
                    Caption = meas.Caption,
                    Description = meas.Description,
                    MeasureDisplayFolder = meas.DisplayFolder,
                    MeasureGroupName = group,
                    Name = meas.Name,
                    UniqueName = meas.UniqueName,
                };
                _measures.Add(newMeasure);
            }

            tcs.SetResult(_measures);
            return tcs.Task;
        }

        private List<MeasureGroup> _measureGroups = new List<MeasureGroup>();
        /// <summary>
        /// Derives measure groups from the MEASUREGROUP_NAME property of the cube's measures and
        /// does not read a measure-group schema rowset. Its results go into a shared field that is
        /// rebuilt on every call.
        /// </summary>
        public Task<IEnumerable<MeasureGroup>> DiscoverMeasureGroupsAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            var tcs = new TaskCompletionSource<IEnumerable<MeasureGroup>>();
            // Dropping the measure cache makes the next DiscoverMeasuresAsync call read measures
            // from the server again.
            _measures = null;

            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                // The shared list is not cleared on this path, so it still holds whatever an
                // earlier call left in it.
                tcs.SetResult(_measureGroups);
                return tcs.Task;
            }

            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(_measureGroups);
                return tcs.Task;
            }

            string catalogName = connection.Database;
            // Cleared only after the cube is found, so a successful call replaces the previous
            // groups rather than appending to them.
            _measureGroups.Clear();
            // Collects distinct group names in first-seen order; measures whose group is null add
            // nothing.
            List<string> groups = new List<string>();
            foreach (Microsoft.AnalysisServices.AdomdClient.Measure meas in cubeDef.Measures)
            {
                object groupVal = meas.Properties["MEASUREGROUP_NAME"].Value;
                string group = null;
                if (groupVal != null)
                {
                    group = groupVal.ToString();
                    if (!groups.Contains(group))
                    {
                        groups.Add(group);
                    }
                }
            }

            // Caption, Name and Description all get the group name. Measures in groups Sales,
            // Sales, Stock give two entries: Sales, then Stock.
            foreach (string group in groups)
            {
                _measureGroups.Add(new MeasureGroup()
                {
                    Caption = group,
                    CatalogName = catalogName,
                    CubeName = cubeDef.Name,
                    Name = group,
                    Description = group
                });
            }

            tcs.SetResult(_measureGroups);
            return tcs.Task;
        }

        /// <summary>
        /// Reads the MDSCHEMA_MEASUREGROUP_DIMENSIONS schema rowset for the cube and returns one
        /// pairing of measure-group name and dimension unique name per row.
        /// </summary>
        public Task<IEnumerable<MeasureGroupDimension>> DiscoverMeasureGroupDimensionsAsync(IEnumerable<KeyValueItem> properties,
            IEnumerable<KeyValueItem> restrictions)
        {
            IList<MeasureGroupDimension> measureGroupDimension = new List<MeasureGroupDimension>();
            var tcs = new TaskCompletionSource<IEnumerable<MeasureGroupDimension>>();

            // This connection is not in a using declaration; the finally block below closes it on
            // every exit path once Open has succeeded.
            AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();
            try
            {

            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                tcs.SetResult(measureGroupDimension);
                return tcs.Task;
            }

            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(measureGroupDimension);
                return tcs.Task;
            }

            string catalogName = connection.Database;

            // Narrows the schema rowset to the current database and the resolved cube name.
            AdomdRestrictionCollection arColUSesBulk = new AdomdRestrictionCollection();
            arColUSesBulk.Add("CATALOG_NAME", catalogName);
            arColUSesBulk.Add("CUBE_NAME", cubeDef.Name);
            // Only the first table of the returned data set is read.
            DataTable groupDimensionSchema = connection.GetSchemaDataSet("MDSCHEMA_MEASUREGROUP_DIMENSIONS", arColUSesBulk).Tables[0];


            foreach (DataRow row in groupDimensionSchema.Rows)
            {
                // The direct string casts mean a row with a DBNull in either column throws
                // InvalidCastException and ends the whole call.
                string measureGroupName = (string)row["MEASUREGROUP_NAME"];
                string dimensionUniqueName = (string)row["DIMENSION_UNIQUE_NAME"];
                measureGroupDimension.Add(new MeasureGroupDimension()
                {
                    CatalogName = catalogName, CubeName = cubeDef.Name, MeasureGroupName = measureGroupName,
                    DimensionUniqueName = dimensionUniqueName
                });
            }

            tcs.SetResult(measureGroupDimension);
            return tcs.Task;
            }
            finally
            {
                connection.Close();
            }
        }

        #region Helper Methods

        /// <summary>
        /// DBNull becomes null; any other value must be a string, or the cast throws
        /// InvalidCastException.
        /// </summary>
        private static string StringOrNull(object element)
        {
            return element is DBNull ? null : (string)element;
        }

        /// <summary>
        /// DBNull becomes 0; any other value must be a boxed uint, since unboxing to a different
        /// numeric type throws InvalidCastException.
        /// </summary>
        private static uint UintValue(object element)
        {
            return element is DBNull ? 0 : (uint)element;
        }

        #endregion

        #region IOlapDataSourceDiscoverDataProvider implementation

        /// <summary>
        /// Passes up to five known restriction keys through to the MDSCHEMA_MEMBERS schema rowset
        /// and converts each returned row into a Member; unlike the other discovery methods, the
        /// result is not cached.
        /// </summary>
        public Task<IEnumerable<Member>> DiscoverMembersAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            // Opened outside any using or try, so an exception before the try block below leaves
            // the connection open.
            AdomdConnection connection = new AdomdConnection(ConnectionString);
            connection.Open();
            AdomdRestrictionCollection restrictionCollection = new AdomdRestrictionCollection();
            // Each restriction is forwarded only if present, and only the first entry with a given
            // key counts. With no matching keys the rowset is requested without restrictions.
            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP != null)
            {
                restrictionCollection.Add("CUBE_NAME", cubeNameKVP.Value);
            }
            KeyValueItem hierarchyUNKVP = restrictions.Where(kvp => kvp.Key == "HIERARCHY_UNIQUE_NAME").FirstOrDefault();
            if (hierarchyUNKVP != null)
            {
                restrictionCollection.Add("HIERARCHY_UNIQUE_NAME", hierarchyUNKVP.Value);
            }
            KeyValueItem levelUNKVP = restrictions.Where(kvp => kvp.Key == "LEVEL_UNIQUE_NAME").FirstOrDefault();
            if (levelUNKVP != null)
            {
                restrictionCollection.Add("LEVEL_UNIQUE_NAME", levelUNKVP.Value);
            }
            KeyValueItem memberUNKVP = restrictions.Where(kvp => kvp.Key == "MEMBER_UNIQUE_NAME").FirstOrDefault();
            if (memberUNKVP != null)
            {
                restrictionCollection.Add("MEMBER_UNIQUE_NAME", memberUNKVP.Value);
            }
            KeyValueItem treeOp = restrictions.Where(kvp => kvp.Key == "TREE_OP").FirstOrDefault();
            if (treeOp != null)
            {
                restrictionCollection.Add("TREE_OP", treeOp.Value);
            }

            DataSet ds;
            try
            {
                // The data set is fully loaded before the connection closes, so the rows below are
                // read offline.
                ds = connection.GetSchemaDataSet("MDSCHEMA_MEMBERS", restrictionCollection);
            }
            finally
            {
                connection.Close();
            }

            List<Member> result = new List<Member>();
            foreach (DataRow row in ds.Tables[0].Rows)
            {
                // SCOPE is read through ToString and int.Parse, so any numeric column type works;
                // DBNull gives a null Scope.
                string scopeValue = row["SCOPE"] is DBNull ? null : row["SCOPE"].ToString();
                // Numeric columns go through UintValue, so DBNull gives 0. MEMBER_TYPE is parsed
                // from its text, so a DBNull there would fail int.Parse.
                Member newMember = new Member
                {
                    CatalogName = StringOrNull(row["CATALOG_NAME"]),
                    CubeName = StringOrNull(row["CUBE_NAME"]),
                    DimensionUniqueName = StringOrNull(row["DIMENSION_UNIQUE_NAME"]),
                    HierarchyUniqueName = StringOrNull(row["HIERARCHY_UNIQUE_NAME"]),
                    LevelUniqueName = StringOrNull(row["LEVEL_UNIQUE_NAME"]),
                    LevelDepth = (int)UintValue(row["LEVEL_NUMBER"]),
                    Name = StringOrNull(row["MEMBER_NAME"]),
                    UniqueName = StringOrNull(row["MEMBER_UNIQUE_NAME"]),
                    MemberType = (MemberType)(int.Parse(row["MEMBER_TYPE"].ToString())),
                    Caption = StringOrNull(row["MEMBER_CAPTION"]),
                    ChildrenCardinality = (int)UintValue(row["CHILDREN_CARDINALITY"]),
                    Description = StringOrNull(row["DESCRIPTION"]),
                    ParentUniqueName = StringOrNull(row["PARENT_UNIQUE_NAME"]),
                    Scope = scopeValue == null ? (int?)null : int.Parse(scopeValue),
                    ParentLevel = (int)UintValue(row["PARENT_LEVEL"])
                };
                result.Add(newMember);
            }

            var tcs = new TaskCompletionSource<IEnumerable<Member>>();
            tcs.SetResult(result);
            return tcs.Task;
        }

        #endregion

        #region IOlapDataSourceExecuteProvider

        /// <summary>
        /// Runs an MDX statement as a cell set and converts its cells and axes into a Result;
        /// properties and parameters are not passed to the command.
        /// </summary>
        public Task<Result> ExecuteStatementAsync(string statement, IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> parameters)
        {
            var tcs = new TaskCompletionSource<Result>();
            AdomdConnection connection = new AdomdConnection(ConnectionString);
            connection.Open();
            // The finally block below disposes the command and closes the connection whether
            // execution succeeds or throws.
            AdomdCommand command = new AdomdCommand(statement, connection);
            try
            {
            // ExecuteCellSet returns the whole multidimensional result, with cells and axes fully
            // available in memory.
            CellSet outerSet = command.ExecuteCellSet();

            // IsEmpty is true only when the cell set has neither cells nor axes; a result with
            // axes but no cells is not empty.
            Result result = new Result
            {
                Axes = new List<Axis>(),
                Cells = new List<Cell>(),
                IsEmpty = outerSet.Cells.Count == 0 && outerSet.Axes.Count == 0,
            };

            foreach (Microsoft.AnalysisServices.AdomdClient.Cell innerCell in outerSet.Cells)
            {
                // The CellOrdinal property value is unboxed straight to int, so it must come back
                // from the server as a boxed int. The raw and formatted values are copied under
                // the keys Value and FmtValue.
                Cell cell = new Cell() { CellOrdinal = (int)innerCell.CellProperties["CellOrdinal"].Value };
                cell.Properties.Add("Value", innerCell.CellProperties["VALUE"].Value);
                cell.Properties.Add("FmtValue", innerCell.CellProperties["FORMATTED_VALUE"].Value);
                result.Cells.Add(cell);
            }

            // Counts axes in cell-set order to produce the names Axis0, Axis1 and so on.
            int axNum = 0;
            foreach (Microsoft.AnalysisServices.AdomdClient.Axis axis in outerSet.Axes)
            {

                IList<Infragistics.Olap.Core.Data.Tuple> axTuples = new List<Infragistics.Olap.Core.Data.Tuple>();

                foreach (Microsoft.AnalysisServices.AdomdClient.Position position in axis.Positions)
                {

                    IList<AxisMember> axMembers = new List<AxisMember>();

                    foreach (Microsoft.AnalysisServices.AdomdClient.Member innerAxMember in position.Members)
                    {

                        string axMembHierarcyUniqueName = null;
                        // The hierarchy unique name stays null when the member's level has no
                        // parent hierarchy.
                        if (innerAxMember.ParentLevel.ParentHierarchy != null)
                        {
                            axMembHierarcyUniqueName = innerAxMember.ParentLevel.ParentHierarchy.UniqueName;
                        }
                        // DisplayInfo packs ParentSameAsPrevious into bit 17, DrilledDown into bit
                        // 16 and ChildCount into the low 16 bits. With ParentSameAsPrevious true,
                        // DrilledDown false and 5 children: 1, shifted to 2, plus 0, shifted to
                        // 131072, plus 5 gives 131077 (0x20005). A child count of 65536 or more
                        // would carry into the flag bits.
                        uint axMembDisplayInfo = (uint)(innerAxMember.ParentSameAsPrevious ? 1 : 0);
                        axMembDisplayInfo <<= 1;
                        axMembDisplayInfo += (uint)(innerAxMember.DrilledDown ? 1 : 0);
                        axMembDisplayInfo <<= 16;
                        axMembDisplayInfo += (uint)innerAxMember.ChildCount;

                        AxisMember axMember = new AxisMember()
                        {
                            Caption = innerAxMember.Caption,
                            LevelNumber = innerAxMember.LevelDepth,
                            LevelUniqueName = innerAxMember.LevelName,
                            UniqueName = innerAxMember.UniqueName,
                            HierarchyUniqueName = axMembHierarcyUniqueName,
                            DisplayInfo = axMembDisplayInfo
                        };
                        // The parent's unique name is stored in the property bag under
                        // PARENT_UNIQUE_NAME, which is why that name is skipped in the loop below.
                        if (innerAxMember.Parent != null)
                        {
                            axMember.Properties.Add("PARENT_UNIQUE_NAME", innerAxMember.Parent.UniqueName);
                        }
                        foreach (MemberProperty prop in innerAxMember.MemberProperties)
                        {
                            string propName = prop.Name;
                            // These names are skipped because their values are already held in the
                            // AxisMember fields or added above, so the property bag does not
                            // repeat them.
                            if ((propName != "MEMBER_UNIQUE_NAME") &&
                                (propName != "LEVEL_UNIQUE_NAME") &&
                                (propName != "MEMBER_CAPTION") &&
                                (propName != "LEVEL_NUMBER") &&
                                (propName != "PARENT_UNIQUE_NAME"))
                            {
                                object propValue = prop.Value;
                                // Properties whose value is null are left out; all others are
                                // stored as their ToString text.
                                if (propValue != null)
                                {
                                    string propValueStr = propValue.ToString();
                                    axMember.Properties.Add(prop.Name, propValueStr);
                                }
                            }
                        }
                        axMembers.Add(axMember);
                    }

                    // The tuple must exist before members can point back to it, so each member's
                    // Position is set after construction, giving a two-way link between the tuple
                    // and its members.
                    Infragistics.Olap.Core.Data.Tuple tuple = new Infragistics.Olap.Core.Data.Tuple(axMembers);
                    foreach (var axMember in axMembers)
                    {
                        axMember.Position = tuple;
                    }
                    axTuples.Add(tuple);
                }

                // Assumes every position on an axis has the same number of members, taking the
                // count from the first position; an axis with no positions reports 0.
                int axMembersCount = axis.Positions.Count > 0 ? axis.Positions[0].Members.Count : 0;
                Infragistics.Olap.Core.Data.Axis nAxis = new Infragistics.Olap.Core.Data.Axis(axTuples, axMembersCount)
                {
                    Name = string.Format("Axis{0}", axNum)
                };
                axNum++;
                result.Axes.Add(nAxis);
            }

            tcs.SetResult(result);
            return tcs.Task;
            }
            finally
            {
                // Disposal runs before Close, for both success and failure.
                command.Dispose();
                connection.Close();
            }
        }
        #endregion

        #region Kpi
        /// <summary>
        /// Lists the cube's KPIs with their expression properties converted to strings. The result
        /// is rebuilt on each call and is not cached.
        /// </summary>
        public Task<IEnumerable<Kpi>> DiscoverKpisAsync(IEnumerable<KeyValueItem> properties, IEnumerable<KeyValueItem> restrictions)
        {
            var tcs = new TaskCompletionSource<IEnumerable<Kpi>>();
            IList<Kpi> kpis = new List<Kpi>();

            using AdomdConnection connection = new AdomdConnection(this.ConnectionString);
            connection.Open();

            KeyValueItem cubeNameKVP = restrictions.Where(kvp => kvp.Key == "CUBE_NAME").FirstOrDefault();
            if (cubeNameKVP == null)
            {
                tcs.SetResult(kpis);
                return tcs.Task;
            }

            CubeDef cubeDef = connection.Cubes[cubeNameKVP.Value];
            if (cubeDef == null)
            {
                tcs.SetResult(kpis);
                return tcs.Task;
            }
            foreach (Microsoft.AnalysisServices.AdomdClient.Kpi kpiCA in cubeDef.Kpis)
            {
                // Each of these properties becomes its ToString text, or null when the value is
                // null. The same pattern repeats for weight, value, trend, goal and status.
                object groupVal = kpiCA.Properties["MEASUREGROUP_NAME"].Value;
                string group = null;
                if (groupVal != null)
                {
                    group = groupVal.ToString();
                }
                object kpiWeight = kpiCA.Properties["KPI_WEIGHT"].Value;
                string kpiWeightStr = null;
                if (kpiWeight != null)
                {
                    kpiWeightStr = kpiWeight.ToString();
                }
                object kpiValue = kpiCA.Properties["KPI_VALUE"].Value;
                string kpiValueStr = null;
                if (kpiValue != null)
                {
                    kpiValueStr = kpiValue.ToString();
                }
                object kpiTrend = kpiCA.Properties["KPI_TREND"].Value;
                string kpiTrendStr = null;
                if (kpiTrend != null)
                {
                    kpiTrendStr = kpiTrend.ToString();
                }
                object kpiGoal = kpiCA.Properties["KPI_GOAL"].Value;
                string kpiGoalStr = null;
                if (kpiGoal != null)
                {
                    kpiGoalStr = kpiGoal.ToString();
                }
                object kpiStatus = kpiCA.Properties["KPI_STATUS"].Value;
                string kpiStatusStr = null;
                if (kpiStatus != null)
                {
                    kpiStatusStr = kpiStatus.ToString();
                }
                // UniqueName is given the plain KPI name. ParentKpiName is null for a top-level
                // KPI and otherwise names its parent, so callers can rebuild the KPI tree.
                Kpi kpi = new Kpi()
                {
                    Name = kpiCA.Name,
                    UniqueName = kpiCA.Name,
                    Caption = kpiCA.Caption,
                    Description = kpiCA.Description,
                    KpiDisplayFolder = kpiCA.DisplayFolder,
                    MeasureGroupName = group,
                    KpiValue = kpiValueStr,
                    KpiGoal = kpiGoalStr,
                    KpiStatus = kpiStatusStr,
                    KpiTrend = kpiTrendStr,
                    KpiStatusGraphic = kpiCA.StatusGraphic,
                    KpiTrendGraphic = kpiCA.TrendGraphic,
                    KpiWeight = kpiWeightStr,
                    ParentKpiName = kpiCA.ParentKpi == null ? null : kpiCA.ParentKpi.Name
                };
                kpis.Add(kpi);
            }

            tcs.SetResult(kpis);
            return tcs.Task;
        }
        #endregion

    }
}
