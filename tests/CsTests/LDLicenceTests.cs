/*
 * Checks ApexClass licence calls against a database that holds no licence row, and against an
 * address where no database answers. Each test gets its connection values through Database, which
 * splits the LDLICENCE_ORACLE_CS connection string into the three strings ApexClass takes. No test
 * can run until that variable is set.
 */
using System;
using System.Data.Common;
using LDLicence;
using Xunit;

namespace CsTests
{
    // Runs against the PostgreSQL that .ci/run starts with an empty fm_ld_datainfo, reached through
    // AP_Oracle and the Oracle.DataAccess stand-in.
    public class LDLicenceTests
    {
        // ApexClass takes the Data Source, User ID and Password as its three string parameters.
        private static string[] Database()
        {
            // A missing or empty variable stops the test at once with a message naming the
            // variable, instead of a connection failure later on.
            string cs = Environment.GetEnvironmentVariable("LDLICENCE_ORACLE_CS");
            if (string.IsNullOrEmpty(cs))
                throw new InvalidOperationException("LDLICENCE_ORACLE_CS is not set: start the database as .ci/run does");
            // DbConnectionStringBuilder parses the key=value pairs, and its indexer throws when a
            // key is absent, so the string must hold all three keys used below.
            DbConnectionStringBuilder b = new DbConnectionStringBuilder { ConnectionString = cs };
            return new[] { b["Data Source"].ToString(), b["User ID"].ToString(), b["Password"].ToString() };
        }

        [Fact]
        public void CheckLicenceRefusesWhenNoLicenceRow()
        {
            string[] db = Database();
            string errorMess = null;
            Assert.False(new ApexClass().CheckLicence(db[0], db[1], db[2], ref errorMess));
            Assert.Equal("No Licence", errorMess);
        }

        [Fact]
        public void GetLicDetailsAnswersNoLicenceWhenNoLicenceRow()
        {
            string[] db = Database();
            Assert.Equal("No Licence", new ApexClass().GetLicDetails(db[0], db[1], db[2]));
        }

        [Fact]
        public void RequestLicFailsOnMissingRowWhenNoLicenceRow()
        {
            string[] db = Database();
            string errorMess = null;
            // With no row, RequestLic ends in IndexOutOfRangeException rather than returning
            // false, and the test pins that outcome.
            Assert.Throws<IndexOutOfRangeException>(() => new ApexClass().RequestLic(db[0], db[1], db[2], ref errorMess));
        }

        [Fact]
        public void CheckLicenceReportsUnreachableDatabase()
        {
            string errorMess = null;
            // Nothing listens on port 1 of the loopback host, so the connect step fails and
            // CheckLicence returns false with its connect error prefix in errorMess.
            Assert.False(new ApexClass().CheckLicence("127.0.0.1:1/appdb", "app", "app", ref errorMess));
            Assert.StartsWith("Error in Connect To Apex Database ", errorMess);
        }
    }
}
