/*
 * Checks the Migrate session's properties and operations through MigrateClass and the Migrate
 * coclass. The second test sets the source and target, lists databases, creates a repository,
 * migrates TIMs and renames. Later asserts depend on the names set at the start.
 */
namespace MigV2.Tests
{
    using System.Collections.Generic;
    using Xunit;

    public class MigrateTest
    {
        public MigrateTest()
        {
            MigV2Server.Registration.RegisterAll();
        }

        [Fact]
        public void JetFlagsDecideTheSameDatabaseType()
        {
            MigrateClass migrate = new MigrateClass();
            bool jet = true, server = false;
            migrate.set_SrcIsJet(ref jet);
            migrate.set_TrgIsJet(ref server);
            Assert.True(migrate.get_SrcIsJet());
            // CheckSameDatabaseType compares the two Jet flags: true and false give false, true
            // and true give true.
            Assert.False(migrate.CheckSameDatabaseType());
            migrate.set_TrgIsJet(ref jet);
            Assert.True(migrate.CheckSameDatabaseType());

            EMigVersionCheck source = EMigVersionCheck.eMigVersionCheckSource, target = EMigVersionCheck.eMigVersionCheckTarget;
            Assert.Equal(EMigVersion.eMigVersionNone, migrate.RepositoryDatabaseVersion(ref source));
            // No repository has been created, so neither side reports a version.
            Assert.Equal(EMigVersion.eMigVersionNone, migrate.RepositoryDatabaseVersion(ref target));
        }

        [Fact]
        public void SessionMigratesTheTimsBetweenTheDatabasesItWasGiven()
        {
            Migrate migrate = new Migrate();
            string srcDsn = "Legacy", srcDb = "legacy.mdb", trgDsn = "Current", trgDb = "current", user = "sa";
            migrate.set_SrcDsn(ref srcDsn);
            migrate.set_SrcDBName(ref srcDb);
            migrate.set_TrgDsn(ref trgDsn);
            migrate.set_TrgDBName(ref trgDb);
            migrate.set_TrgUser(ref user);
            Assert.Equal("legacy.mdb", migrate.get_SrcDBName());
            Assert.Equal("sa", migrate.get_TrgUser());
            // The DSNs and database names differ, so the databases are not identical.
            Assert.False(migrate.CheckIdenticalDBs());

            VBA.Collection databases = new VBA.Collection();
            string defaultDb = "";
            Assert.Equal(1, migrate.DatabasesSrc(ref databases, ref defaultDb));
            Assert.Equal("legacy.mdb", defaultDb);
            // DatabasesTrg adds to the same collection that DatabasesSrc filled. The count becomes
            // 2, with the target name as item 2.
            Assert.Equal(2, migrate.DatabasesTrg(ref databases, ref defaultDb));
            Assert.Equal("current", databases.Item(2));

            EMigVersionCheck target = EMigVersionCheck.eMigVersionCheckTarget;
            string repository = "Repository";
            Assert.Equal(1, migrate.ReposCreate(ref repository));
            // After ReposCreate, the target is expected to report version V2.
            Assert.Equal(EMigVersion.eMigVersionV2, migrate.RepositoryDatabaseVersion(ref target));

            VBA.Collection tims = new VBA.Collection();
            tims.Add("Customers");
            tims.Add("Orders");
            Assert.Equal(2, migrate.Migrate(ref tims));
            VBA.Collection names = new VBA.Collection();
            Assert.Equal(2, migrate.GetSourceTIMNames(ref names));
            Assert.Equal("Orders", names.Item(2));
            // Each extra schema entry is the target database name, a dot and the TIM, in the order
            // migrated.
            Assert.Equal("current.Customers", migrate.ExtraSchemaInfo().Item(1));

            string newSrc = "", newTrg = "";
            migrate.CreateNewDatabaseNames(ref newSrc, ref newTrg);
            Assert.Equal("legacy.mdb_V1", newSrc);
            // The new names add "_V1" to the source name and "_V2" to the target name.
            Assert.Equal("current_V2", newTrg);
            string unchanged = "legacy.mdb", blank = "";
            Assert.Equal(0, migrate.Rename(ref unchanged, ref blank));
            // A blank new name gives 0. A non-empty one gives 1 and becomes the target database
            // name.
            Assert.Equal(1, migrate.Rename(ref unchanged, ref newTrg));
            Assert.Equal("current_V2", migrate.get_TrgDBName());
        }
    }
}
