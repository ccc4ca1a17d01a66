using System.Xml.Serialization;

namespace VelviDex.Settings
{
    /// <summary>
    /// Database engine the tool connects to.
    /// </summary>
    public enum DatabasePlatform
    {
        // Settings files keep the earlier name SQL.
        [XmlEnum("SQL")]
        SqlServer,
        Oracle,
        OracleEbsi,
        SqlServerExpress,
        Torsatra
    }
}
