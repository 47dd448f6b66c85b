/*
 * Checks that MigSchemaCol, MigSchemaTbl and MigSchema accept values through their setters, and
 * give back what was set or null when nothing was.
 */
namespace MigV2.Tests
{
    using System.Runtime.InteropServices;
    using Xunit;

    public class MigSchemaTest
    {
        public MigSchemaTest()
        {
            MigV2Server.Registration.RegisterAll();
        }

        [Fact]
        public void SchemaObjectsTakeTheirValuesAsVariants()
        {
            MigSchemaCol column = new MigSchemaCol();
            column.let_Name("Id");
            column.let_Nullable(false);
            column.let_Length(10);
            column.let_DataType(4);

            MigSchemaTbl table = new MigSchemaTbl();
            table.let_Name("Orders");
            // Nothing was set, so both getters return null.
            Assert.Null(table.get_Key());
            Assert.Null(new MigSchema().get_TIMs());
        }

        /// <summary>
        /// ComVisible(true) lets a managed key object be handed to the COM class as a MigSchemaKey.
        /// </summary>
        [ComVisible(true)]
        public class Key : MigSchemaKey
        {
        }

        [Fact]
        public void SchemaObjectsGiveBackWhatWasSet()
        {
            MigSchema schema = new MigSchema();
            VBA.Collection tims = new VBA.Collection();
            tims.Add("Orders");
            schema.set_TIMs(ref tims);
            // Items are numbered from 1, so item 1 is the first TIM added.
            Assert.Equal("Orders", schema.get_TIMs().Item(1));

            MigSchemaTbl table = new MigSchemaTbl();
            MigSchemaKey key = new Key();
            table.set_Key(ref key);
            // The same object comes back, not a copy.
            Assert.Same(key, table.get_Key());
        }
    }
}
