// Part of the stand-in MigV2 COM server: the base database operations. The real class works on an
// ODBC data source through RDO; this one keeps a database name, an owner, the TIMs read, the
// tables it made DDL for and the SQL it was handed, and answers from those. No SQL engine.
namespace MigV2Server
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using MigV2;

    public class MigBase : EventSource<__MigBase>, _MigBase
    {
        private readonly List<string> tims = new List<string>();

        private readonly List<string> tables = new List<string>();

        private readonly List<string> statements = new List<string>();

        private string owner = "", database = "";

        private bool registered;

        private int opened;

        // The compiler hides an imported interface's _VtblGap slots; a virtual method of the same
        // name fills each, which the runtime needs to lay out the class (so it is not sealed).
        public virtual void _VtblGap8_10() { }

        public virtual void _VtblGap21_1() { }

        public void ResetData()
        {
            this.tims.Clear();
            this.tables.Clear();
            this.statements.Clear();
        }

        /// <summary>Each TIM read, as "name=id" with ids in the order read.</summary>
        public VBA.Collection TimsNameAndId()
        {
            VBA.Collection result = null;
            Collection.Fill(ref result, this.tims.Select((name, i) => name + "=" + (i + 1)));
            return result;
        }

        public void TimSchemaRead(ref MigV2.MigSchemaTim theTim)
        {
            MigSchemaTim tim = theTim as MigSchemaTim;
            if (tim == null)
            {
                this.Raise(sink => sink.evMigErrorBase(MigrateServer.ErrNothingGiven));
                return;
            }
            this.tims.Add(tim.Name);
            this.Raise(sink => sink.evMigProgressBase(tim.Name, this.tims.Count, this.tims.Count));
        }

        public object CountSchemaTables() { return this.tables.Count; }

        public string CreateDDL(ref MigV2.MigSchemaTbl migTable)
        {
            string name = ((MigSchemaTbl)(object)migTable).Name;
            this.tables.Add(name);
            return "CREATE TABLE " + this.Qualified(name) + this.GetSqlDelimiter();
        }

        /// <summary>The SQL name of an ODBC/RDO data type code.</summary>
        public string DataTypeRdoToSql(ref int SqlDataType)
        {
            switch (SqlDataType)
            {
                case 1: return "CHAR";
                case 2: return "NUMERIC";
                case 4: return "INTEGER";
                case 5: return "SMALLINT";
                case 8: return "DOUBLE";
                case 11: return "DATETIME";
                case 12: return "VARCHAR";
                case -1: return "TEXT";
                case -7: return "BIT";
                default: return "TYPE" + SqlDataType;
            }
        }

        /// <summary>Sets the owner that names are qualified with; returns the one before.</summary>
        public object SetOwner(ref string Name)
        {
            string before = this.owner;
            this.owner = Name ?? "";
            return before;
        }

        /// <summary>Keeps the statement; an empty one fails, raising evMigErrorBase unless masked.</summary>
        public void RunSQL(ref string Sql, ref bool bUseErrorMask, ref int ErrCode, ref string ErrMsg)
        {
            bool failed = string.IsNullOrWhiteSpace(Sql);
            ErrCode = failed ? MigrateServer.ErrNothingGiven : 0;
            ErrMsg = failed ? "Empty statement" : "";
            if (!failed)
                this.statements.Add(Sql.Trim());
            else if (!bUseErrorMask)
                this.Raise(sink => sink.evMigErrorBase(MigrateServer.ErrNothingGiven));
        }

        public bool DSN_Compact() { return this.IsReallyJet(); }

        public void DSN_Register() { this.registered = true; }

        /// <summary>Returns how many data sources were unregistered.</summary>
        public int DSN_Unregister()
        {
            int count = this.registered ? 1 : 0;
            this.registered = false;
            return count;
        }

        public int DSN_DataBaseRename(ref string newName)
        {
            if (string.IsNullOrEmpty(newName) || newName == this.database)
                return 0;
            this.database = newName;
            return 1;
        }

        /// <summary>Returns how many times the database is open.</summary>
        public int MigOpen() { return ++this.opened; }

        public object MigSetDatabase() { return this.database; }

        public void MigClose() { this.opened = Math.Max(this.opened - 1, 0); }

        public bool IsReallyJet() { return MigrateServer.IsJetFile(this.database); }

        public int Databases(ref VBA.Collection theColl, ref string DefaultDB)
        {
            DefaultDB = this.database;
            return Collection.Fill(ref theColl, new object[] { this.database });
        }

        public string GetODBCString() { return "DSN=" + this.database + ";UID=" + this.owner; }

        public object ReposObjIdAsHexString(ref object BinaryIn) { return "0x" + Hex(BinaryIn); }

        public object ReposObjIdAsPureHexString(ref object BinaryIn, ref int size)
        {
            string hex = Hex(BinaryIn);
            size = hex.Length / 2;
            return hex;
        }

        public object ReposObjIdAsString(ref object BinaryIn) { return Convert.ToString(BinaryIn); }

        /// <summary>The rows that the statements run so far inserted into the table.</summary>
        public int RowCount(ref string TableName)
        {
            string insert = "INSERT INTO " + TableName + " ";
            return this.statements.Count(sql => sql.StartsWith(insert, StringComparison.OrdinalIgnoreCase));
        }

        public bool IsReposTable(ref string Name) { return this.tables.Contains(Name, StringComparer.OrdinalIgnoreCase); }

        /// <summary>Doubles the quotes, so the text can stand in a SQL string literal.</summary>
        public string SterilizeSql(ref string theStr) { return (theStr ?? "").Replace("'", "''"); }

        public string ReplaceAll(string theStr, ref string Src, ref string Trg) { return (theStr ?? "").Replace(Src, Trg); }

        /// <summary>The repository TIM: the last one read.</summary>
        public string RTIM() { return this.tims.LastOrDefault() ?? ""; }

        public bool CollExists(ref VBA.Collection theColl, ref object theKey)
        {
            object key = theKey;
            return Collection.ItemsOf(theColl).Any(item => Equals(item, key));
        }

        public bool ItemExistsInTables(ref RDO.rdoTables theTables, ref string theKey) { return this.IsReposTable(ref theKey); }

        /// <summary>The TIMs read, less the repository TIM unless asked for.</summary>
        public object GetTimsTableCount(ref bool bIncludeRTIM)
        {
            return bIncludeRTIM || this.tims.Count == 0 ? this.tims.Count : this.tims.Count - 1;
        }

        public string GetSqlDelimiter() { return this.IsReallyJet() ? ";" : Environment.NewLine + "GO"; }

        private string Qualified(string name) { return this.owner == "" ? name : this.owner + "." + name; }

        /// <summary>A binary id (a byte array) or a number, in hexadecimal.</summary>
        private static string Hex(object binary)
        {
            byte[] bytes = binary as byte[];
            return bytes != null ? BitConverter.ToString(bytes).Replace("-", "") : Convert.ToInt64(binary).ToString("X");
        }
    }
}
