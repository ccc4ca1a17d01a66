/*
 * Holds SQL Server connection settings and converts them to and from the dashboard model's
 * property bag. The model constructor reads the database, schema and the two optional certificate
 * flags. ToModelDataSource writes them back on top of the base model. Keeping the flags nullable
 * lets a setting that was never present stay absent after a round trip.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine.Util;

namespace Reveal.Sdk.Data.Microsoft.SqlServer
{
    public class RVSqlServerDataSource : RVSqlPDSDataSource
    {
        protected override string ProviderKey => "SQLSERVER";

        public string Database { get; set; }

        public string Schema { get; set; }

        public bool? TrustServerCertificate { get; set; }

        public bool? Encrypt { get; set; }

        public RVSqlServerDataSource() : base() { }

        /// <summary>
        /// Returns the RVSqlServerDataSource representation for the given model.
        /// </summary>
        public RVSqlServerDataSource(BaseDataSource modelDataSource) : base(modelDataSource)
        {
            // Cast directly, so a missing schema stays null rather than becoming an empty string.
            Schema = (string)modelDataSource.Properties.GetObjectValue(EngineConstants.SchemaPropertyName);
            // The flag is read only when the key exists; otherwise it stays null, so the model's
            // own default is left untouched.
            if (modelDataSource.Properties.ContainsKey(EngineConstants.MsSqlTrustServerCertificate))
            {
                TrustServerCertificate = modelDataSource.Properties.GetBoolValue(EngineConstants.MsSqlTrustServerCertificate);
            }
            if (modelDataSource.Properties.ContainsKey(EngineConstants.MsSqlEncrypt))
            {
                Encrypt = modelDataSource.Properties.GetBoolValue(EngineConstants.MsSqlEncrypt);
            }
            Database = (string)modelDataSource.Properties.GetObjectValue(EngineConstants.DatabasePropertyName);
        }

        protected override BaseDataSource ToModelDataSource()
        {
            // The base fills in the shared properties first, and the SQL Server ones are layered
            // on top.
            var ret = base.ToModelDataSource();
            ret.Properties.SetObjectValue(EngineConstants.DatabasePropertyName, Database);
            // Database is always written, even when null, but Schema only when set.
            if (Schema != null) ret.Properties.SetObjectValue(EngineConstants.SchemaPropertyName, Schema);
            // Each flag is written only when IsNullBool says it is set. For example, a model
            // without an Encrypt key gives Encrypt == null, and that key is omitted again here.
            if (NativeDataLayerUtility.IsNullBool(TrustServerCertificate) == false)
            {
                ret.Properties.SetBoolValue(EngineConstants.MsSqlTrustServerCertificate, NativeDataLayerUtility.UnwrapBool(TrustServerCertificate));
            }
            if (NativeDataLayerUtility.IsNullBool(Encrypt) == false)
            {
                ret.Properties.SetBoolValue(EngineConstants.MsSqlEncrypt, NativeDataLayerUtility.UnwrapBool(Encrypt));
            }
            return ret;
        }
    }
}
