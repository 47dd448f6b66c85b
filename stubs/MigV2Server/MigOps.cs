// Part of the stand-in MigV2 COM server: the V1 and V2 operations. The real classes read and write
// TIM schemas and repositories in V1 and V2 databases; these keep the TIM names and repositories
// they are given and raise progress per item, or an error when given nothing.
namespace MigV2Server
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using MigV2;

    public class MigOpsV1 : EventSource<__MigOpsV1>, _MigOpsV1
    {
        private readonly List<string> tims = new List<string>();

        // The compiler hides an imported interface's _VtblGap slots; a virtual method of the same
        // name fills each, which the runtime needs to lay out the class (so it is not sealed).
        public virtual void _VtblGap8_1() { }

        /// <summary>True when a TIM read lies in a Jet (.mdb) file.</summary>
        public bool IsJet() { return this.tims.Any(MigrateServer.IsJetFile); }

        public void ResetData() { this.tims.Clear(); }

        public void TimsSchemaRead(ref VBA.Collection collTIMNames)
        {
            string[] names = Collection.ItemsOf(collTIMNames).Select(Convert.ToString).ToArray();
            if (names.Length == 0)
                this.Raise(sink => sink.evMigError(MigrateServer.ErrNothingGiven));
            for (int i = 0; i < names.Length; i++)
            {
                this.Raise(sink => sink.evMigProgress(names[i], names.Length, i + 1));
                this.tims.Add(names[i]);
            }
        }

        public int GetSourceTIMNames(ref VBA.Collection theColl) { return Collection.Fill(ref theColl, this.tims); }
    }

    public class MigOpsV2 : EventSource<__MigOpsV2>, _MigOpsV2
    {
        private readonly List<string> repositories = new List<string>();

        private readonly List<string> timsRead = new List<string>();

        private bool released;

        // The compiler hides an imported interface's _VtblGap slots; a virtual method of the same
        // name fills each, which the runtime needs to lay out the class (so it is not sealed).
        public virtual void _VtblGap18_1() { }

        public void ResetData()
        {
            this.repositories.Clear();
            this.timsRead.Clear();
        }

        /// <summary>True when a repository lies in a Jet (.mdb) file.</summary>
        public bool IsJet() { return this.repositories.Any(MigrateServer.IsJetFile); }

        /// <summary>Creates the named repository, released or not; returns how many there are.</summary>
        public int ReposCreate(ref string HardString, ref bool bRelease)
        {
            if (string.IsNullOrEmpty(HardString))
            {
                this.Raise(sink => sink.evMigError(MigrateServer.ErrNothingGiven));
                return this.repositories.Count;
            }
            string name = HardString;
            this.released = bRelease;
            this.repositories.Add(name);
            this.Raise(sink => sink.evMigProgress(name, this.repositories.Count, this.repositories.Count));
            return this.repositories.Count;
        }

        /// <summary>Reads the schema of the user TIMs in each repository.</summary>
        public void UTimsSchemaRead() { this.timsRead.AddRange(this.EachRepository()); }

        /// <summary>Reads the repository TIM's schema in each repository.</summary>
        public void RTimSchemaRead() { this.timsRead.AddRange(this.EachRepository()); }

        /// <summary>Deletes the repository TIM's tables: what was read is gone.</summary>
        public void RTimTablesDelete() { this.timsRead.Clear(); }

        public void UTimsSchemaColumnsFixup() { this.EachRepository(); }

        /// <summary>The repository TIM of the latest repository, released or not.</summary>
        public MigV2.MigSchemaTim RTimSchemaGenerate()
        {
            return new MigSchemaTim((this.repositories.LastOrDefault() ?? "") + (this.released ? "" : " (unreleased)"));
        }

        /// <summary>Recomputes each repository; returns how many were.</summary>
        public int Recompute(ref bool bUseHand) { return this.EachRepository().Length; }

        /// <summary>Raises progress for each repository, or an error when there is none.</summary>
        private string[] EachRepository()
        {
            string[] names = this.repositories.ToArray();
            if (names.Length == 0)
                this.Raise(sink => sink.evMigError(MigrateServer.ErrNothingGiven));
            for (int i = 0; i < names.Length; i++)
                this.Raise(sink => sink.evMigProgress(names[i], names.Length, i + 1));
            return names;
        }
    }
}
