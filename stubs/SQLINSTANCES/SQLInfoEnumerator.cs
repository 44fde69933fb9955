// Stand-in for the SQLINSTANCES library's SQLInfoEnumerator, which lists the SQL Server instances on
// the network (frmSQLInstancesOnNetwork). No SQL Server runs here: the list has its one column and
// no instance.
using System.Data;

namespace SQLINSTANCES
{
    public class SQLInfoEnumerator
    {
        public DataTable EnumerateSQLServers()
        {
            var result = new DataTable();
            result.Columns.Add("Instance", typeof(string));
            return result;
        }
    }
}
