// Stand-in for Oracle.DataAccess.Client.OracleDataAdapter (ODP.NET is not served here): it runs the
// select on PostgreSQL through Npgsql, with Oracle's SYSDATE written the PostgreSQL way.
using System.Data;
using System.Globalization;
using System.Text.RegularExpressions;
using Npgsql;

namespace Oracle.DataAccess.Client
{
    public sealed class OracleDataAdapter
    {
        // SYSDATE, optionally followed by "+ n" or "- n" days.
        private static readonly Regex SysDate = new Regex(@"\bsysdate\b(\s*([-+])\s*(\d+(\.\d+)?))?", RegexOptions.IgnoreCase);

        private readonly string selectCommandText;
        private readonly OracleConnection selectConnection;

        public OracleDataAdapter(string selectCommandText, string selectConnectionString)
        {
            this.selectCommandText = selectCommandText;
            selectConnection = new OracleConnection { ConnectionString = selectConnectionString };
        }

        public int Fill(DataTable dataTable)
        {
            using (NpgsqlConnection connection = new NpgsqlConnection(selectConnection.NpgsqlConnectionString()))
            using (NpgsqlDataAdapter adapter = new NpgsqlDataAdapter(ToPostgreSql(selectCommandText), connection))
            {
                return adapter.Fill(dataTable);
            }
        }

        private static string ToPostgreSql(string sql)
        {
            return SysDate.Replace(sql, m => m.Groups[1].Success
                ? string.Format(CultureInfo.InvariantCulture, "(localtimestamp(0) {0} interval '1 day' * {1})", m.Groups[2].Value, m.Groups[3].Value)
                : "localtimestamp(0)");
        }
    }
}
