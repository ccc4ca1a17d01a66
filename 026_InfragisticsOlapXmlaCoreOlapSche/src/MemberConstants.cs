namespace Infragistics.Olap.Xmla.Core.OlapSchema
{
  using System.Linq;

  /// <summary>
  /// Column names read from rows of the MDSCHEMA_MEMBERS rowset. Each value must match the server's
  /// column name exactly, so a changed string stops that column from being found in the returned
  /// rows.
  /// </summary>
  internal static class MemberConstants
  {

    /// <summary>
    /// Identifies the name of the catalog to which this member belongs. Can be a null value.
    /// </summary>
    public const string CatalogName = "CATALOG_NAME";

    /// <summary>
    /// Identifies the name of the schema to which this member belongs. Can be a null value.
    /// </summary>
    public const string SchemaName = "SCHEMA_NAME";

    /// <summary>
    /// Identifies the name of the cube to which this member belongs.
    /// </summary>
    public const string CubeName = "CUBE_NAME";

    /// <summary>
    /// The unique name of the dimension to which the level belongs.
    /// </summary>
    public const string DimensionUniqueName = "DIMENSION_UNIQUE_NAME";

    /// <summary>
    /// The unique name of the hierarchy.
    /// </summary>
    public const string HierarchyUniqueName = "HIERARCHY_UNIQUE_NAME";

    /// <summary>
    /// The unique name of the level to which the member belongs.
    /// </summary>
    public const string LevelUniqueName = "LEVEL_UNIQUE_NAME";

    /// <summary>
    /// Zero-based level number.
    /// </summary>
    public const string LevelNumber = "LEVEL_NUMBER";

    /// <summary>
    /// The name of the member.
    /// </summary>
    public const string MemberName = "MEMBER_NAME";

    /// <summary>
    /// The member’s unique name.
    /// </summary>
    public const string MemberUniqueName = "MEMBER_UNIQUE_NAME";

    /// <summary>
    /// The type of the member. Can be one of the MemberTypes constants.
    /// </summary>
    public const string MemberType = "MEMBER_TYPE";

    /// <summary>
    /// The globally unique identifier (GUID) of the member.
    /// </summary>
    public const string MemberGuid = "MEMBER_GUID";

    /// <summary>
    /// A label or caption associated with the member, used primarily for display purposes.
    /// </summary>
    public const string MemberCaption = "MEMBER_CAPTION";

    /// <summary>
    /// The number of children that this member has.
    /// </summary>
    public const string ChildrenCardinality = "CHILDREN_CARDINALITY";

    /// <summary>
    /// The distance of the member's parent from the root of the hierarchy. The root is level 0.
    /// </summary>
    public const string ParentLevel = "PARENT_LEVEL";

    /// <summary>
    /// The unique name of the immediate parent of this member. If the member has no parent, null is returned.
    /// </summary>
    public const string ParentUniqueName = "PARENT_UNIQUE_NAME";

    /// <summary>
    /// The number of parents that this member has. Generally zero or 1.
    /// </summary>
    public const string ParentCount = "PARENT_COUNT";

    /// <summary>
    /// Name of the column holding the member's description text.
    /// </summary>
    public const string Description = "DESCRIPTION";

    /// <summary>
    /// Name of the column holding the expression behind a calculated member.
    /// </summary>
    public const string Expression = "EXPRESSION";

    /// <summary>
    /// Name of the column holding the member's key, which is kept apart from its unique name and
    /// caption.
    /// </summary>
    public const string MemberKey = "MEMBER_KEY";

    /// <summary>
    /// These two names stay together because they share the same yes-or-no form: whether the member
    /// is a placeholder, and whether it is a data member.
    /// </summary>
    public const string IsPlaceholderMember = "IS_PLACEHOLDERMEMBER";
    public const string IsDataMember = "IS_DATAMEMBER";

    /// <summary>
    /// Name of the column holding the scope in which the member is defined.
    /// </summary>
    public const string Scope = "SCOPE";
  }
}
