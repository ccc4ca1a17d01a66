namespace VelviDex.Settings
{
    /// <summary>
    /// Database engine the tool connects to.
    /// </summary>
    public enum DatabasePlatform
    {
        SQL,
        Oracle
    }
}
