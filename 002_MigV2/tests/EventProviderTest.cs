/*
 * Drives the event providers that ComEventInterface names for Migrate, MigBase, MigOpsV1 and
 * MigOpsV2 by hand, and checks which handlers each raised event reaches. Each test creates a
 * server class, wraps it in a provider inside a using block, adds handlers to the provider, and
 * calls methods that raise errors or progress. The asserts record the expected ids and messages in
 * the order the calls raise them. Handlers removed with -=, or left behind when the provider is
 * disposed, are expected to get nothing more.
 */
namespace MigV2.Tests
{
    using System.Collections.Generic;
    using Xunit;

    /// <summary>
    /// Mono does not dispatch <c>obj.evX += h</c> on a ComImport class, so these reach the event
    /// providers directly, as the runtime would.
    /// </summary>
    public class EventProviderTest
    {
        /// <summary>
        /// xUnit makes a new instance for every test, so registration runs before each test creates
        /// a class.
        /// </summary>
        public EventProviderTest()
        {
            MigV2Server.Registration.RegisterAll();
        }

        [Fact]
        public void MigrateProviderHandsEventsToTheHandlersAddedUntilRemoved()
        {
            MigrateClass migrate = new MigrateClass();
            List<int> errors = new List<int>(), overall = new List<int>();
            // Kept in a variable so that -= can later be given this same delegate. A second lambda
            // with the same body would be a different delegate, and removing it would leave this
            // one in place.
            __Migrate_evMigErrorEventHandler onError = id => errors.Add(id);
            using (__Migrate_EventProvider provider = new __Migrate_EventProvider(migrate))
            {
                provider.evMigOverallProgress += id => overall.Add(id);
                provider.evMigError += onError;
                provider.evMigError += id => errors.Add(-id);
                VBA.Collection none = new VBA.Collection();
                // With no TIMs, Migrate is expected to return 0 and raise evMigError once with id
                // 1. Both handlers get it in the order they were added, giving 1 and then -1.
                Assert.Equal(0, migrate.Migrate(ref none));
                Assert.Equal(new[] { 1, -1 }, errors);

                provider.evMigError -= onError;
                migrate.Migrate(ref none);
                // Only the negating handler is left, so the second run adds just -1.
                Assert.Equal(new[] { 1, -1, -1 }, errors);
                // No TIMs means no overall progress. In ProvidersHandOnProgress, one TIM gives one
                // step.
                Assert.Empty(overall);
            }
            VBA.Collection empty = new VBA.Collection();
            // The provider was disposed at the end of the using block, so this error is expected
            // to reach no handler and the count stays 3.
            migrate.Migrate(ref empty);
            Assert.Equal(3, errors.Count);
        }

        [Fact]
        public void OtherProvidersHandTheirErrorsOn()
        {
            List<string> seen = new List<string>();
            MigBaseClass migBase = new MigBaseClass();
            MigOpsV1Class v1 = new MigOpsV1Class();
            MigOpsV2Class v2 = new MigOpsV2Class();
            using (__MigBase_EventProvider baseEvents = new __MigBase_EventProvider(migBase))
            using (__MigOpsV1_EventProvider v1Events = new __MigOpsV1_EventProvider(v1))
            using (__MigOpsV2_EventProvider v2Events = new __MigOpsV2_EventProvider(v2))
            {
                baseEvents.evMigErrorBase += id => seen.Add("base " + id);
                v1Events.evMigError += id => seen.Add("v1 " + id);
                v2Events.evMigError += id => seen.Add("v2 " + id);
                // A null TIM makes MigBase.TimSchemaRead raise evMigErrorBase with
                // MigrateServer.ErrNothingGiven, which the assert below expects to be 1.
                MigSchemaTim noTim = null;
                migBase.TimSchemaRead(ref noTim);
                VBA.Collection none = new VBA.Collection();
                v1.TimsSchemaRead(ref none);
                bool byHand = true;
                v2.Recompute(ref byHand);
            }
            // The entries follow the call order: base, then v1, then v2.
            Assert.Equal(new[] { "base 1", "v1 1", "v2 1" }, seen);
        }

        [Fact]
        public void ProvidersHandOnProgress()
        {
            MigrateClass migrate = new MigrateClass();
            MigOpsV2Class v2 = new MigOpsV2Class();
            List<string> seen = new List<string>();
            using (__Migrate_EventProvider migrateEvents = new __Migrate_EventProvider(migrate))
            using (__MigOpsV2_EventProvider v2Events = new __MigOpsV2_EventProvider(v2))
            {
                // The cast makes the entry show the EChkProgress member's name rather than the
                // number.
                migrateEvents.evMigOverallProgress += id => seen.Add("step " + (EChkProgress)id);
                // The arguments come as (msg, total, part) and are written part/total, so one TIM
                // named Orders gives "Orders 1/1".
                migrateEvents.evMigProgress += (msg, total, part) => seen.Add(msg + " " + part + "/" + total);
                v2Events.evMigProgress += (msg, total, part) => seen.Add("v2 " + msg);
                VBA.Collection tims = new VBA.Collection();
                tims.Add("Orders");
                migrate.Migrate(ref tims);
                string repository = "Repository";
                bool release = true;
                v2.ReposCreate(ref repository, ref release);
                v2.UTimsSchemaRead();
            }
            // The overall step is expected before the per-TIM progress. Both ReposCreate and
            // UTimsSchemaRead are expected to report the repository's name.
            Assert.Equal(new[] { "step eChkProgTimCopy", "Orders 1/1", "v2 Repository", "v2 Repository" }, seen);
        }
    }
}
