using System.Data;

namespace QuaveTra.PermissionCtrol
{
    /// <summary>
    /// The dashboard permissions: a row of DASHBOARD_PERMISSION_CTROL lets one user (userId) run one
    /// dashboard (DashboardTitle, the file name without extension). The table is kept in an
    /// encrypted XML file, not in a database, so there are no table adapters.
    /// </summary>
    public class DsPermissions : DataSet
    {
        public class DASHBOARD_PERMISSION_CTROLDataTable : DataTable
        {
            public DASHBOARD_PERMISSION_CTROLDataTable() : base("DASHBOARD_PERMISSION_CTROL")
            {
                Columns.Add("userId", typeof(string));
                Columns.Add("DashboardTitle", typeof(string));
            }

            protected override DataTable CreateInstance() => new DASHBOARD_PERMISSION_CTROLDataTable();
        }
    }
}

namespace QuaveTra.PermissionCtrol.DsPermissionsTableAdapters
{
}
