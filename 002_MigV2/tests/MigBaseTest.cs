/*
 * Exercises MigBase through its coclass interface against the server's MigBase, which answers from
 * the state it keeps: database name, owner, TIMs read, tables, statements, an open count and a
 * registered flag. The second test builds that state step by step. Each later assert depends on
 * the rename, the owner and the DDL that came before it.
 */
namespace MigV2.Tests
{
    using Xunit;

    public class MigBaseTest
    {
        public MigBaseTest()
        {
            MigV2Server.Registration.RegisterAll();
        }

        [Fact]
        public void DataSourceAndIdOperationsAnswerFromTheirArguments()
        {
            MigBase migBase = new MigBase();
            int varchar = 12, unknown = 99;
            Assert.Equal("VARCHAR", migBase.DataTypeRdoToSql(ref varchar));
            // 99 has no case in the switch, so it falls to the default "TYPE" plus the code.
            Assert.Equal("TYPE99", migBase.DataTypeRdoToSql(ref unknown));

            object id = new byte[] { 0x0A, 0xFF }, number = 255;
            int size = 0;
            // BitConverter.ToString gives "0A-FF". Hex drops the dashes, and the "0x" prefix is
            // added.
            Assert.Equal("0x0AFF", migBase.ReposObjIdAsHexString(ref id));
            // A number goes through Convert.ToInt64 and the "X" format: 255 gives "FF". The size
            // is half the hex length, so 1.
            Assert.Equal("FF", migBase.ReposObjIdAsPureHexString(ref number, ref size));
            Assert.Equal(1, size);

            Assert.Equal(0, migBase.DSN_Unregister());
            migBase.DSN_Register();
            // DSN_Unregister returns 1 only while the flag is set, and it clears the flag.
            Assert.Equal(1, migBase.DSN_Unregister());
            Assert.Equal(1, migBase.MigOpen());
            Assert.Equal(2, migBase.MigOpen());
            migBase.MigClose();
            // MigOpen counts up and MigClose counts down, never below 0: 2 goes to 1, then to 2
            // again.
            Assert.Equal(2, migBase.MigOpen());
        }

        [Fact]
        public void SchemaAndSqlOperationsKeepWhatTheyWereGiven()
        {
            MigBase migBase = new MigBase();
            string database = "schedule.mdb", owner = "dbo";
            // The rename returns 1 only for a non-empty name that differs from the current one.
            // The name it sets drives IsReallyJet, GetODBCString and the SQL delimiter.
            Assert.Equal(1, migBase.DSN_DataBaseRename(ref database));
            Assert.True(migBase.IsReallyJet());
            // SetOwner returns the owner before the call, which starts empty.
            Assert.Equal("", migBase.SetOwner(ref owner));
            Assert.Equal("DSN=schedule.mdb;UID=dbo", migBase.GetODBCString());

            MigSchemaTbl table = new MigSchemaTbl();
            table.let_Name("Orders");
            // CreateDDL records the table and qualifies it with the owner. The Jet database gives
            // the ";" delimiter rather than a new line and GO.
            Assert.Equal("CREATE TABLE dbo.Orders;", migBase.CreateDDL(ref table));
            string orders = "orders";
            // The table lookup ignores case.
            Assert.True(migBase.IsReposTable(ref orders));
            Assert.Equal(1, migBase.CountSchemaTables());

            string insert = "INSERT INTO Orders VALUES (1)", empty = " ", message = "";
            bool unmasked = false;
            int code = -1;
            migBase.RunSQL(ref insert, ref unmasked, ref code, ref message);
            Assert.Equal(0, code);
            // A whitespace-only statement sets code 1 and is not kept. Because it is unmasked,
            // evMigErrorBase is raised.
            migBase.RunSQL(ref empty, ref unmasked, ref code, ref message);
            Assert.Equal(1, code);
            // RowCount counts kept statements that start with "INSERT INTO orders ", ignoring
            // case. The failed one was never kept.
            Assert.Equal(1, migBase.RowCount(ref orders));

            string quoted = "O'Brien", from = "O'", to = "Mc";
            Assert.Equal("O''Brien", migBase.SterilizeSql(ref quoted));
            // quoted is still "O'Brien", because SterilizeSql does not assign its ref argument.
            Assert.Equal("McBrien", migBase.ReplaceAll(quoted, ref from, ref to));

            MigOpsV2 ops = new MigOpsV2();
            string repository = "Repository";
            bool release = true;
            ops.ReposCreate(ref repository, ref release);
            MigSchemaTim tim = ops.RTimSchemaGenerate();
            migBase.TimSchemaRead(ref tim);
            // RTIM is the last TIM read. With release true there is no " (unreleased)" suffix,
            // unlike in MigOpsTest.
            Assert.Equal("Repository", migBase.RTIM());
            Assert.Equal("Repository=1", migBase.TimsNameAndId().Item(1));
            bool withoutRtim = false;
            // Leaving out the repository TIM gives one TIM read minus one, so 0.
            Assert.Equal(0, migBase.GetTimsTableCount(ref withoutRtim));

            VBA.Collection databases = new VBA.Collection();
            object key = "schedule.mdb";
            string defaultDb = "";
            Assert.Equal(1, migBase.Databases(ref databases, ref defaultDb));
            // CollExists compares items with Equals, so the name that Databases added matches.
            Assert.True(migBase.CollExists(ref databases, ref key));
        }
    }
}
