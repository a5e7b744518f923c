// Stand-in for Oracle.DataAccess.Client.OracleDbType (ODP.NET is not served here): AP_Oracle hands out
// the type itself, and nothing in the suite reads a value of it.
namespace Oracle.DataAccess.Client
{
    public enum OracleDbType
    {
    }
}
