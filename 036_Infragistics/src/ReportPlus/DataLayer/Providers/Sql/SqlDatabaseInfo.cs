/*
 * Carries a single database name for the SQL provider, set either through the constructor or later
 * through the property.
 */
namespace Infragistics.ReportPlus.DataLayer.Providers.Sql
{
    public class SqlDatabaseInfo
    {
        #region Constructors

        /// <summary>
        /// Leaves Name null until a caller assigns it.
        /// </summary>
        public SqlDatabaseInfo()
        {
        }

        /// <summary>
        /// Stores the given name without checks, so null or empty values pass through unchanged.
        /// </summary>
        public SqlDatabaseInfo(string name)
        {
            Name = name;
        }
        #endregion

        #region Properties

        /// <summary>
        /// Represents the name of the database.
        /// </summary>
        public string Name { get; set; }
        #endregion
    }
}
