// Part of the stand-in MigV2 COM server: the migration session. The real one migrates TIMs
// between databases over ODBC, Jet and RDO; this one keeps the settings it is given and the TIM
// names and repositories it is handed, raising the events a caller would see. No database.
namespace MigV2Server
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using MigV2;

    public sealed class MigrateServer : EventSource<__Migrate>, _Migrate
    {
        /// <summary>The evMigError id for a call given nothing to work on.</summary>
        public const int ErrNothingGiven = 1;

        /// <summary>True when the named database lies in a Jet (.mdb) file.</summary>
        internal static bool IsJetFile(string name)
        {
            return name.EndsWith(".mdb", StringComparison.OrdinalIgnoreCase);
        }

        private readonly List<string> migrated = new List<string>();

        private readonly List<string> repositories = new List<string>();

        private string srcOwner = "", srcDsn = "", srcUser = "", srcPassword = "", srcDBName = "";

        private string trgOwner = "", trgDsn = "", trgUser = "", trgPassword = "", trgDBName = "";

        private bool srcIsJet, trgIsJet;

        public int Migrate(ref VBA.Collection collTIMNames)
        {
            string[] names = Collection.ItemsOf(collTIMNames).Select(Convert.ToString).ToArray();
            if (names.Length == 0)
                this.Raise(sink => sink.evMigError(ErrNothingGiven));
            for (int i = 0; i < names.Length; i++)
            {
                this.Raise(sink => sink.evMigOverallProgress((int)EChkProgress.eChkProgTimCopy));
                this.Raise(sink => sink.evMigProgress(names[i], names.Length, i + 1));
                this.migrated.Add(names[i]);
            }
            return names.Length;
        }

        public bool CheckSameDatabaseType()
        {
            return this.srcIsJet == this.trgIsJet;
        }

        /// <summary>Adds the TIM names migrated so far.</summary>
        public int GetSourceTIMNames(ref VBA.Collection theColl)
        {
            return Collection.Fill(ref theColl, this.migrated);
        }

        /// <summary>Where each migrated TIM now stands: "target database.TIM".</summary>
        public VBA.Collection ExtraSchemaInfo()
        {
            VBA.Collection info = null;
            Collection.Fill(ref info, this.migrated.Select(name => this.trgDBName + "." + name));
            return info;
        }

        public void set_SrcOwner(ref string p0) { this.srcOwner = p0; }
        public void set_SrcDsn(ref string p0) { this.srcDsn = p0; }
        public void set_SrcUser(ref string p0) { this.srcUser = p0; }
        public void set_SrcPassword(ref string p0) { this.srcPassword = p0; }
        public void set_SrcDBName(ref string p0) { this.srcDBName = p0; }
        public void set_SrcIsJet(ref bool p0) { this.srcIsJet = p0; }
        public void set_TrgOwner(ref string p0) { this.trgOwner = p0; }
        public void set_TrgDsn(ref string p0) { this.trgDsn = p0; }
        public void set_TrgUser(ref string p0) { this.trgUser = p0; }
        public void set_TrgPassword(ref string p0) { this.trgPassword = p0; }
        public void set_TrgDBName(ref string p0) { this.trgDBName = p0; }
        public void set_TrgIsJet(ref bool p0) { this.trgIsJet = p0; }
        public string get_SrcOwner() { return this.srcOwner; }
        public string get_SrcDsn() { return this.srcDsn; }
        public string get_SrcUser() { return this.srcUser; }
        public string get_SrcPassword() { return this.srcPassword; }
        public string get_SrcDBName() { return this.srcDBName; }
        public bool get_SrcIsJet() { return this.srcIsJet; }
        public bool get_TrgIsJet() { return this.trgIsJet; }
        public string get_TrgOwner() { return this.trgOwner; }
        public string get_TrgDsn() { return this.trgDsn; }
        public string get_TrgUser() { return this.trgUser; }
        public string get_TrgPassword() { return this.trgPassword; }
        public string get_TrgDBName() { return this.trgDBName; }

        public int DatabasesTrg(ref VBA.Collection theColl, ref string DefaultDB)
        {
            DefaultDB = this.trgDBName;
            return Collection.Fill(ref theColl, new object[] { this.trgDBName });
        }

        public int DatabasesSrc(ref VBA.Collection theColl, ref string DefaultDB)
        {
            DefaultDB = this.srcDBName;
            return Collection.Fill(ref theColl, new object[] { this.srcDBName });
        }

        public bool CheckIdenticalDBs()
        {
            return string.Equals(this.srcDsn, this.trgDsn, StringComparison.OrdinalIgnoreCase)
                && string.Equals(this.srcDBName, this.trgDBName, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>Creates the named repository on the target; returns how many there are.</summary>
        public int ReposCreate(ref string theStr)
        {
            if (string.IsNullOrEmpty(theStr))
            {
                this.Raise(sink => sink.evMigError(ErrNothingGiven));
                return this.repositories.Count;
            }
            string name = theStr;
            this.Raise(sink => sink.evMigOverallProgress((int)EChkProgress.eChkProgV2RepCreate));
            this.Raise(sink => sink.evMigProgress(name, 1, 1));
            this.repositories.Add(name);
            return this.repositories.Count;
        }

        /// <summary>A named source holds V1 data; a target holds V2 once it has a repository.</summary>
        public EMigVersion RepositoryDatabaseVersion(ref EMigVersionCheck ToCheck)
        {
            if (ToCheck == EMigVersionCheck.eMigVersionCheckSource)
                return this.srcDBName == "" ? EMigVersion.eMigVersionNone : EMigVersion.EMigVersionV1;
            return this.repositories.Count == 0 ? EMigVersion.eMigVersionNone : EMigVersion.eMigVersionV2;
        }

        /// <summary>Renames the databases to the names given, skipping blanks; returns how many changed.</summary>
        public int Rename(ref string SrcNewName, ref string TrgNewName)
        {
            int renamed = 0;
            if (!string.IsNullOrEmpty(SrcNewName) && SrcNewName != this.srcDBName)
            {
                this.srcDBName = SrcNewName;
                renamed++;
            }
            if (!string.IsNullOrEmpty(TrgNewName) && TrgNewName != this.trgDBName)
            {
                this.trgDBName = TrgNewName;
                renamed++;
            }
            return renamed;
        }

        /// <summary>Proposes names that mark each database with its version.</summary>
        public void CreateNewDatabaseNames(ref string NewSrc, ref string NewTrg)
        {
            NewSrc = this.srcDBName + "_V1";
            NewTrg = this.trgDBName + "_V2";
        }
    }
}
