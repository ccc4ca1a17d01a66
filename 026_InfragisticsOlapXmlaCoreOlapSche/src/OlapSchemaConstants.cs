namespace Infragistics.Olap.Xmla.Core.OlapSchema
{
  /// <summary>
  /// Provides string constants that identify the names of XML/A OLAP schema rowsets.
  /// </summary>
  internal static class OlapSchemaConstants
  {
    /// <summary>
    /// Identifies the MDSCHEMA_CUBES schema rowset for which you can return information in this version of Microsoft SQL Server Management Objects (SMO). This member has a value of MDSCHEMA_CUBES.
    /// </summary>
    public const string Cubes = "MDSCHEMA_CUBES";

    /// <summary>
    /// Identifies the MDSCHEMA_DIMENSIONS schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_DIMENSIONS.
    /// </summary>
    public const string Dimensions = "MDSCHEMA_DIMENSIONS";

    /// <summary>
    /// Identifies the MEASUREGROUPS schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_MEASUREGROUPS.
    /// </summary>
    public const string MeasureGroups = "MDSCHEMA_MEASUREGROUPS";

    /// <summary>
    /// Identifies the MDSCHEMA_MEASUREGROUP_DIMENSIONS schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_MEASUREGROUP_DIMENSIONS.
    /// </summary>
    public const string MeasureGroupDimensions = "MDSCHEMA_MEASUREGROUP_DIMENSIONS";

    /// <summary>
    /// Identifies the MDSCHEMA_MEASURES schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_MEASURES.
    /// </summary>
    public const string Measures = "MDSCHEMA_MEASURES";

    /// <summary>
    /// Identifies the MDSCHEMA_HIERARCHIES schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_HIERARCHIES.
    /// </summary>
    public const string Hierarchies = "MDSCHEMA_HIERARCHIES";

    /// <summary>
    /// Identifies the MDSCHEMA_LEVELS schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_LEVELS.
    /// </summary>
    public const string Levels = "MDSCHEMA_LEVELS";

    /// <summary>
    /// Identifies the MDSCHEMA_MEMBERS schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_MEMBERS.
    /// </summary>
    public const string Members = "MDSCHEMA_MEMBERS";

    /// <summary>
    /// Identifies the MDSCHEMA_KPIS schema rowset for which you can return information in this version of SMO. This member has a value of MDSCHEMA_KPIS.
    /// </summary>
    public const string Kpis = "MDSCHEMA_KPIS";

  }
}
