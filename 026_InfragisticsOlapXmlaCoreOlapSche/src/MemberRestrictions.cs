using System.Linq;

namespace Infragistics.Olap.Xmla.Core.OlapSchema
{
  /// <summary>
  /// Restriction names sent with a member schema request to filter the rows the server returns.
  /// Several match column names in MemberConstants, but they are kept separate because restrictions
  /// and columns are different lists. TREE_OP and CUBE_SOURCE appear only here.
  /// </summary>
  static class MemberRestrictions
  {
    /// <summary>
    /// The name of the catalog to which this member belongs.
    /// </summary>
    public const string CatalogName = "CATALOG_NAME";

    /// <summary>
    /// The name of the schema to which this member belongs.
    /// </summary>
    public const string SchemaName = "SCHEMA_NAME";

    /// <summary>
    /// The name of the cube to which this member belongs.
    /// </summary>
    public const string CubeName = "CUBE_NAME";

    /// <summary>
    /// The name of the dimension to which the level belongs.
    /// </summary>
    public const string DimensionUniqueName = "DIMENSION_UNIQUE_NAME";

    /// <summary>
    /// The unique name of the hierarchy.
    /// </summary>
    public const string HierarchyUniqueName = "HIERARCHY_UNIQUE_NAME";

    /// <summary>
    /// The unique name of the level.
    /// </summary>
    public const string LevelUniqueName = "LEVEL_UNIQUE_NAME";

    /// <summary>
    /// The zero-based level number of the member.
    /// </summary>
    public const string LevelNumber = "LEVEL_NUMBER";

    /// <summary>
    /// The name of the member.
    /// </summary>
    public const string MemberName = "MEMBER_NAME";

    /// <summary>
    /// The unique name of the member.
    /// </summary>
    public const string MemberUniqueName = "MEMBER_UNIQUE_NAME";

    /// <summary>
    /// Clauses or methods can be used to limit the resulting rowset to members of a specific type. For more information, see GetMembers (ADO MD).
    /// </summary>
    public const string MemberType = "MEMBER_TYPE";

    /// <summary>
    /// Used to determine the set of members shown in the rowset.  Defines the tree-operator that can be applied to the member in shown rowset schema.
    /// </summary>
    public const string TreeOp = "TREE_OP";

    /// <summary>
    /// The name of a local cube, if local cube was used in the query. If Cube_Source is not specified or is a value of 1, the server will retrieve
    /// the cube definition from the multidimensional database objects. None of the other values may be specified in a local cube.
    /// </summary>
    public const string CubeSource = "CUBE_SOURCE";

  } // class
} // namespace
