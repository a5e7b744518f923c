// Stand-in for Oracle.DataAccess.Client.OracleBulkCopy (ODP.NET is not served here): AP_Oracle creates
// it from a connection string, and nothing in the suite uses a member of it.
namespace Oracle.DataAccess.Client
{
    public sealed class OracleBulkCopy
    {
        public OracleBulkCopy(string connectionString)
        {
        }
    }
}
