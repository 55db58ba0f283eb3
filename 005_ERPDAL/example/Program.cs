// Example of the data layer: dotnet run --project 005_ERPDAL/example -- "Server=127.0.0.1,14330;Database=erp;User Id=sa;Password=x;Encrypt=False"
using ERP.DAL;
using ERP.DAL.POS;
using ERP.DAL.Repositories;
using ERP.Entities;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;

// Without a connection string argument, it prints the usage line and exits with code 1 before
// touching the database.
if (args.Length == 0)
{
    Console.Error.WriteLine("usage: ERPDAL.Example <connection string>");
    return 1;
}

// EnsureCreated returns true only when it had to create the database, so the SQL script runs once,
// on a fresh schema.
using (var dc = DCUtil.CreateOC2(args[0]))
    if (dc.Database.EnsureCreated())
    {
        Console.WriteLine("schema created");
        // functions and procedures that the raw SQL calls (sql/ERPDAL.sql, batches separated by GO)
        using var cn = new SqlConnection(args[0]);
        cn.Open();
        // The script file is read from the output directory (AppContext.BaseDirectory), so it must
        // be copied next to the executable.
        new EnableCTTriggersDB(0, cn).ExecuteMultiStatementScript(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "ERPDAL.sql")), cn);
    }
    else
        Console.WriteLine("schema already there");

using (var uow = new UnitOfWorkEF(DCUtil.CreateOC2(args[0])))
{
    // The seed is keyed on warehouse "EJ01": if it exists, nothing is added, so rerunning does not
    // insert duplicates.
    if (uow.BodegaRepo.GetById("EJ01") == null)
    {
        uow.BodegaRepo.Add(new bodega { codigo = "EJ01", nombre = "Bodega principal" });
        uow.ArticuloRepo.Add(new articulo { codigo = "EJ-ART1", nombre = "Artículo de ejemplo" });
        uow.CodbarRepo.Add(new codbar { codbarra = "7700000000017", articuloID = "EJ-ART1" });
        // The three Adds are only staged; Save persists them together.
        uow.Save();
    }
}

// A second unit of work with a new context reads back what the first one saved.
using (var uow = new UnitOfWorkEF(DCUtil.CreateOC2(args[0])))
{
    Console.WriteLine($"bodegas: {uow.BodegaRepo.Count()}");
    foreach (var r in await uow.ArticuloRepo.GetIdArtByCodbarAsync("7700000000017"))
        Console.WriteLine($"código de barras 7700000000017 -> artículo {r.articuloID}");
}
return 0;
