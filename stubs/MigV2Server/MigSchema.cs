// Part of the stand-in MigV2 COM server: the schema objects. Each keeps what is set on it; the
// table's name is read back by MigBase.CreateDDL, and a TIM's by MigBase.TimSchemaRead.
namespace MigV2Server
{
    using System;
    using MigV2;

    public sealed class MigSchema : _MigSchema
    {
        private VBA.Collection tims;

        public void set_TIMs(ref VBA.Collection p0) { this.tims = p0; }

        public VBA.Collection get_TIMs() { return this.tims; }
    }

    public sealed class MigSchemaCol : _MigSchemaCol
    {
        internal object Name, Nullable, Length, DataType;

        public void let_Name(object p0) { this.Name = p0; }

        public void let_Nullable(object p0) { this.Nullable = p0; }

        public void let_Length(object p0) { this.Length = p0; }

        public void let_DataType(object p0) { this.DataType = p0; }
    }

    public sealed class MigSchemaTbl : MigV2.MigSchemaTbl
    {
        internal string Name = "";

        private MigSchemaKey key;

        public void let_Name(object p0) { this.Name = Convert.ToString(p0); }

        public void set_Key(ref MigSchemaKey p0) { this.key = p0; }

        public MigSchemaKey get_Key() { return this.key; }
    }

    /// <summary>A TIM's schema, as MigOpsV2.RTimSchemaGenerate makes it.</summary>
    public sealed class MigSchemaTim : MigV2.MigSchemaTim
    {
        internal readonly string Name;

        internal MigSchemaTim(string name)
        {
            this.Name = name;
        }
    }
}
