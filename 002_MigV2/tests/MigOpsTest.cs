/*
 * Checks MigOpsV1 and MigOpsV2 first with nothing to work on, then with TIMs and repositories
 * added. A schema that MigOpsV2 generates is handed to MigBase to see its name.
 */
namespace MigV2.Tests
{
    using Xunit;

    public class MigOpsTest
    {
        public MigOpsTest()
        {
            MigV2Server.Registration.RegisterAll();
        }

        [Fact]
        public void OperationsWithNothingToWorkOnCountNothing()
        {
            MigOpsV1 v1 = new MigOpsV1();
            VBA.Collection names = new VBA.Collection();
            // No TIMs have been read, so no names are added and the count is 0.
            Assert.Equal(0, v1.GetSourceTIMNames(ref names));
            Assert.False(v1.IsJet());

            MigOpsV2 v2 = new MigOpsV2();
            bool byHand = false;
            Assert.Equal(0, v2.Recompute(ref byHand));
            // A schema is expected even when there is no repository.
            Assert.NotNull(v2.RTimSchemaGenerate());
        }

        [Fact]
        public void OperationsWorkOnTheTimsAndRepositoriesGiven()
        {
            MigOpsV1 v1 = new MigOpsV1();
            VBA.Collection tims = new VBA.Collection();
            tims.Add("legacy.mdb");
            v1.TimsSchemaRead(ref tims);
            VBA.Collection names = new VBA.Collection();
            Assert.Equal(1, v1.GetSourceTIMNames(ref names));
            // Reading a .mdb TIM is expected to make IsJet true until ResetData clears what was
            // read.
            Assert.True(v1.IsJet());
            v1.ResetData();
            Assert.False(v1.IsJet());

            MigOpsV2 v2 = new MigOpsV2();
            string first = "first", second = "second.mdb";
            bool release = false;
            Assert.Equal(1, v2.ReposCreate(ref first, ref release));
            // ReposCreate returns the running number of repositories.
            Assert.Equal(2, v2.ReposCreate(ref second, ref release));
            Assert.True(v2.IsJet());
            Assert.Equal(2, v2.Recompute(ref release));

            MigSchemaTim tim = v2.RTimSchemaGenerate();
            MigBase migBase = new MigBase();
            migBase.TimSchemaRead(ref tim);
            // The schema names the last repository. With release false it carries the "
            // (unreleased)" suffix.
            Assert.Equal("second.mdb (unreleased)", migBase.RTIM());
        }
    }
}
