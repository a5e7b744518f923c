// Stand-in for Oracle.DataAccess.Client.OracleConnection (ODP.NET is not served here): it holds the
// Oracle connection string and turns it into a PostgreSQL one for Npgsql.
using System.Data.Common;
using Npgsql;

namespace Oracle.DataAccess.Client
{
    public sealed class OracleConnection
    {
        public string ConnectionString { get; set; }

        // "Data Source" is read as host[:port][/database]; "User ID" and "Password" are the login.
        // Every other key (USE_WEAK_PASSWORD ...) is ignored.
        internal string NpgsqlConnectionString()
        {
            DbConnectionStringBuilder oracle = new DbConnectionStringBuilder { ConnectionString = ConnectionString };
            string source = oracle.ContainsKey("Data Source") ? oracle["Data Source"].ToString() : "";
            NpgsqlConnectionStringBuilder pg = new NpgsqlConnectionStringBuilder();
            int slash = source.IndexOf('/');
            if (slash >= 0)
            {
                pg.Database = source.Substring(slash + 1);
                source = source.Substring(0, slash);
            }
            int colon = source.IndexOf(':');
            if (colon >= 0)
            {
                pg.Port = int.Parse(source.Substring(colon + 1));
                source = source.Substring(0, colon);
            }
            pg.Host = source;
            if (oracle.ContainsKey("User ID")) pg.Username = oracle["User ID"].ToString();
            if (oracle.ContainsKey("Password")) pg.Password = oracle["Password"].ToString();
            return pg.ConnectionString;
        }
    }
}
