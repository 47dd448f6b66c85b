// Uses the MigV2 interop as a caller on Windows would: migrates the TIMs named on the command line
// (or two of its own) from one database to another, then tokenizes a line. Run it with
// LD_LIBRARY_PATH pointing at libole32.so beside it (see README).
using System;
using MigV2;

internal static class Program
{
    private static void Main(string[] args)
    {
        // The host's part, which regsvr32 and the registry play on Windows.
        MigV2Server.Registration.RegisterAll();

        Migrate migration = new Migrate();
        string srcDsn = "LegacyDsn", srcDb = "legacy.mdb", trgDsn = "CurrentDsn", trgDb = "Current";
        bool srcIsJet = true;
        migration.set_SrcDsn(ref srcDsn);
        migration.set_SrcDBName(ref srcDb);
        migration.set_SrcIsJet(ref srcIsJet);
        migration.set_TrgDsn(ref trgDsn);
        migration.set_TrgDBName(ref trgDb);
        Console.WriteLine("Source {0}:{1}, target {2}:{3}, same type: {4}", migration.get_SrcDsn(), migration.get_SrcDBName(), migration.get_TrgDsn(), migration.get_TrgDBName(), migration.CheckSameDatabaseType());

        VBA.Collection tims = new VBA.Collection();
        foreach (string name in args.Length > 0 ? args : new[] { "Customers", "Orders" })
            tims.Add(name);
        Console.WriteLine("Migrated {0} TIM(s):", migration.Migrate(ref tims));
        VBA.Collection info = migration.ExtraSchemaInfo();
        for (int i = 1; i <= info.Count(); i++)
            Console.WriteLine("  " + info.Item(i));

        StrParse parser = new StrParse();
        string line = "SELECT (Id, Name) FROM Customers", trash = " ()";
        parser.GetTokenReset(ref line, ref trash);
        bool more = true;
        ETokenType token = ETokenType.ETokenAll;
        Console.Write("Tokens of \"{0}\":", line);
        while (more)
            Console.Write(" [" + parser.GetToken(ref more, ref token) + "]");
        Console.WriteLine();
    }
}
