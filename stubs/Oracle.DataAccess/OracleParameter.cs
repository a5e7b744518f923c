// Stand-in for Oracle.DataAccess.Client.OracleParameter (ODP.NET is not served here): AP_Oracle creates it,
// and nothing in the suite uses a member of it.
namespace Oracle.DataAccess.Client
{
    public sealed class OracleParameter
    {
    }
}
