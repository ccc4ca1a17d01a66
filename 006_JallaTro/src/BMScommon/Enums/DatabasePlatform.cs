namespace BMScommon.Enums
{
    /// <summary>
    /// The ERP database platform that VisualInfoAllApps reads from.
    /// </summary>
    public enum DatabasePlatform
    {
        SQL2012,
        Oracle
    }
}
