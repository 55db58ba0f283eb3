using System.Reflection;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.AccountsReceivable;
using ERP.Entities.Results.Accounting;
using ERP.Entities.Results.Inventory;
using ERP.Entities.Results.Payroll;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL.Core
{
    /// <summary>
    /// Configuración del modelo: cada clase de ERP.Entities es una tabla de dbo con su nombre; la llave es "id", si no "codigo",
    /// y si la clase no tiene ninguna de las dos, una columna "id" identidad que no expone la clase.
    /// Los resultados de consultas SQL, vistas y funciones son tipos sin llave y sin tabla.
    /// </summary>
    public partial class ERPContext
    {
        /// <summary>Resultados que se leen con Set&lt;T&gt;().FromSqlRaw o de funciones de la base de datos.</summary>
        private static readonly Type[] ResultadosSinLlave =
        {
            typeof(ERP.Entities.Results.Inventory.ArticuloBusquedaResult), typeof(ArticuloFKField), typeof(ERP.Entities.Results.Inventory.ArticuloResult),
            typeof(ERP.Entities.Results.Locale.BarrioResult), typeof(ERP.Entities.Results.Locale.CiudadResult), typeof(ERP.Entities.Results.Article.CodBarResult),
            typeof(ERP.Entities.Results.Locale.CorregimientoResult), typeof(DocumentFKAndFields), typeof(DocumentFKField),
            typeof(DocumentoNominaResult), typeof(ERP.Entities.Results.Locale.DptoResult), typeof(ERP.Entities.Results.Integration.Vision.ExamDoc_Result), typeof(FindArticuloByCodbar_Result),
            typeof(FindArticulo_Result), typeof(InfoTableRelationsResult), typeof(ERP.Entities.Results.Document.ItRecaudoVerifica_Result), typeof(NomiResuLiquidaNomina_Result),
            typeof(ERP.Entities.Results.Article.ProvArtResult), typeof(ERP.Entities.Results.Sales.Route.RutaVenProgramacionDiaResult), typeof(SaldosArt_V),
            typeof(SaldosCXCPTer_Result), typeof(ERP.Entities.Results.Locale.ZonaResult),
            typeof(NomiSalarioBase_Result), typeof(SaldosArtBod_Result), typeof(SaldosArtKitProd_Result), typeof(CtasTipo_Result), typeof(SaldoCuenta_Result),
            typeof(SaldosParaDepreciar_Result), typeof(Contrato_Result), typeof(CRMIncidencias_Result), typeof(PromedioSalarios_Result)
        };

        /// <summary>Funciones de tabla de dbo que el contexto expone como métodos.</summary>
        private static readonly (string Metodo, string Funcion)[] Funciones =
        {
            (nameof(GetZonasVendedor), "fnZonasVendedor"), (nameof(GetNomiSalarioBase), "fnNomiSalarioBase"), (nameof(GetSaldosArtBod), "fnSaldosArtBod"),
            (nameof(GetSaldosArtKitProd), "fnSaldosArtKitProd"), (nameof(GetCtasTipo), "fnCtasTipo"), (nameof(GetCtasSeleccion), "fnCtasSeleccion"),
            (nameof(GetSaldoCuenta), "fnSaldoCuenta"), (nameof(GetSaldosParaDepreciar), "fnSaldosParaDepreciar"), (nameof(ContratosVigentes), "fnContrato"),
            (nameof(GetCRMIncidencias), "fnCRMIncidencias"), (nameof(adm__promediosalarios), "adm__promediosalarios")
        };

        protected override void OnModelCreating(ModelBuilder modelBuilder)
        {
            var entidades = typeof(documento).Assembly.GetTypes()
                .Where(t => t.Namespace == "ERP.Entities" && t.IsClass && !t.IsAbstract && !t.IsGenericType && char.IsLower(t.Name[0]) && !t.IsNested)
                .ToList();

            foreach (var tipo in entidades)
            {
                var entidad = modelBuilder.Entity(tipo);
                entidad.ToTable(tipo.Name, "dbo");
                var columnas = new Dictionary<string, PropertyInfo>(StringComparer.OrdinalIgnoreCase);
                foreach (var p in tipo.GetProperties(BindingFlags.Public | BindingFlags.Instance))
                {
                    if (!EsColumna(p.PropertyType) && !EsNavegacion(p.PropertyType, entidades))
                        entidad.Ignore(p.Name);
                    else if (EsColumna(p.PropertyType) && !columnas.TryAdd(p.Name, p))
                    {
                        // SQL Server no distingue mayúsculas en los nombres de columna: un segundo nombre del mismo tipo lee la misma columna
                        var columna = entidad.Property(p.Name).HasColumnName(p.Name + "_2");
                        if (columnas[p.Name].PropertyType == p.PropertyType) columna.HasComputedColumnSql("[" + columnas[p.Name].Name + "]");
                    }
                }

                var llave = tipo.GetProperty("id") ?? tipo.GetProperty("ID") ?? tipo.GetProperty("Id") ?? tipo.GetProperty("codigo");
                if (llave != null && EsColumna(llave.PropertyType) && Nullable.GetUnderlyingType(llave.PropertyType) == null)
                {
                    entidad.HasKey(llave.Name);
                }
                else
                {
                    if (llave != null)
                        entidad.Ignore(llave.Name);
                    entidad.Property<int>("id").ValueGeneratedOnAdd();
                    entidad.HasKey("id");
                }
            }

            foreach (var tipo in entidades)
                ConfigurarRelaciones(modelBuilder, tipo, entidades);
            // el tipo de documento se nombra por su código (documento.tipo), como en el SQL de los repositorios
            modelBuilder.Entity<documento>().HasOne(d => d.tipodoc).WithMany().HasForeignKey(d => d.tipo).HasPrincipalKey(t => t.codigo).IsRequired(false);
            modelBuilder.Entity<itcontab>().Property(i => i.@base).HasDefaultValue(0m); // el SQL de ProcessCompactAccounting inserta sin base
            // una incidencia nueva está abierta y no resuelta (GetBusquedaRes nombra su estado y su resolución)
            modelBuilder.Entity<incidencia>().Property(i => i.estado).HasDefaultValue(ERP.Constants.CRM.EstadosIncidencia.Abierta.Codigo);
            modelBuilder.Entity<incidencia>().Property(i => i.resolucion).HasDefaultValue(ERP.Constants.CRM.ResolucionIncidencia.NoResuelta.Codigo);
            modelBuilder.Entity<articulo>().HasMany(a => a.artkits_kitID).WithOne().HasForeignKey(k => k.kitID); // componentes del kit
            modelBuilder.Entity<nomitercofirma>().HasOne(n => n.nomicontrato).WithMany().HasForeignKey(n => n.docnomicontratoID); // el contrato que firma (docnomicontratoID, como lo leen los repositorios)
            // la firma trae su tercero y su contrato, y el contrato su documento y su tipo: GetDocsPeriocidadDiferenteAPeriocidadContrato los lee sin Include
            modelBuilder.Entity<nomitercofirma>().Navigation(n => n.tercero).AutoInclude();
            modelBuilder.Entity<nomitercofirma>().Navigation(n => n.nomicontrato).AutoInclude();
            modelBuilder.Entity<nomicontrato>().Navigation(c => c.docnomi).AutoInclude();
            modelBuilder.Entity<nomicontrato>().Navigation(c => c.tipoContrato).AutoInclude();
            modelBuilder.Entity<fondoempleado>().HasOne(f => f.tercerofondo).WithMany().HasForeignKey(f => f.fondoID).IsRequired(false);
            modelBuilder.Entity<gspedidoservicio>().HasMany(p => p.gsitpedidoservicios).WithOne(i => i.gspedidoservicio).HasForeignKey(i => i.pedidoservicioID);
            modelBuilder.Entity<gsitpedidoservicio>().HasMany(i => i.gsitreparapedidoservicios).WithOne(r => r.gsitpedidoservicio).HasForeignKey(r => r.itpedidoservicioID);
            // llaves foráneas que no siguen el nombre de la navegación (GrupoRepositoryEF, atributos y combinaciones de variantes, ReglaRepositoryEF)
            modelBuilder.Entity<grupo>().HasMany(g => g.grupos).WithOne(g => g.grupo_grupopadre).HasForeignKey(g => g.grupopadre).IsRequired(false);
            modelBuilder.Entity<artvalor>().HasOne(v => v.artvalortexto).WithOne().HasForeignKey<artvalortexto>(t => t.valorID);
            modelBuilder.Entity<artvaloratributoarticulomaestro>().HasOne(v => v.artatributo).WithMany().HasForeignKey(v => v.atributoID);
            modelBuilder.Entity<artvaloratributoarticulomaestro>().HasOne(v => v.artvalor).WithMany().HasForeignKey(v => v.valorID);
            modelBuilder.Entity<artvariantecombinacion>().HasOne(c => c.articulobase).WithMany().HasForeignKey(c => c.articulobasevarianteID);
            modelBuilder.Entity<regla>().HasOne(r => r.grupovendedor).WithMany().HasForeignKey(r => r.grupovendID).IsRequired(false);
            modelBuilder.Entity<regla>().HasOne(r => r.tipodoc).WithMany().HasForeignKey(r => r.tipodocID).HasPrincipalKey(t => t.codigo).IsRequired(false);
            // bodega padre, vendedor de la ruta, cliente de la visita y ciudad por su código, como los nombra el SQL (BodegaRepositoryEF, Rutaven*, EmpresaRepositoryEF)
            modelBuilder.Entity<bodega>().HasOne(b => b.bodega2).WithMany().HasForeignKey(b => b.bodegapadre).IsRequired(false);
            modelBuilder.Entity<rutaven>().HasOne(r => r.tercero).WithMany().HasForeignKey(r => r.vendedorID).IsRequired(false);
            modelBuilder.Entity<rutavendet>().HasOne(r => r.tercero).WithMany().HasForeignKey(r => r.clienteID).IsRequired(false);
            modelBuilder.Entity<tercero>().HasOne(t => t.ciudad).WithMany().HasForeignKey(t => t.ciudadID).HasPrincipalKey(c => c.codigo).IsRequired(false);
            modelBuilder.Entity<empresa>().HasOne(e => e.ciudad).WithMany().HasForeignKey(e => e.ciudadID).HasPrincipalKey(c => c.codigo).IsRequired(false);
            modelBuilder.Entity<documento>().HasMany(d => d.itinvents).WithOne(i => i.documento).HasForeignKey(i => i.documentID); // como lo leen GetWithDetails y el SQL de auditoría
            modelBuilder.Entity<documento>().HasOne(d => d.ciudad).WithMany().HasForeignKey(d => d.ciudadID).HasPrincipalKey(c => c.codigo).IsRequired(false);
            // el documento relacionado que nombra el SQL (docrela1ID) es el opcional; docrela1id toma la otra columna
            modelBuilder.Entity<documento>().Property(d => d.docrela1ID).HasColumnName("docrela1ID");
            modelBuilder.Entity<documento>().Property(d => d.docrela1id).HasColumnName("docrela1id_2");
            foreach (var tipo in new[] { typeof(itpedreladoccedi), typeof(itpedrelafactuprog) }) // se buscan por la línea de pedido (GetById(itpedID))
            {
                modelBuilder.Entity(tipo).HasKey("itpedID");
                modelBuilder.Entity(tipo).Ignore("id");
                modelBuilder.Entity(tipo).Property("itpedID").ValueGeneratedNever();
            }
            // llaves foráneas con otro nombre: el documento del movimiento contable, el empleado del contrato, el tercero del empleado (su misma llave)
            modelBuilder.Entity<itcontab>().HasOne(i => i.documento).WithMany(d => d.itcontabs).HasForeignKey(i => i.documentID);
            modelBuilder.Entity<contrato>().HasOne(c => c.tercero1).WithMany().HasForeignKey(c => c.terceroID).IsRequired(false);
            modelBuilder.Entity<empleado>().HasOne(e => e.tercero).WithOne().HasForeignKey<empleado>(e => e.id);

            // tablas con triggers de seguimiento de cambios (POS/Scripts/DbCentral/EnableCTTriggers.sql)
            modelBuilder.Entity<articulo>().ToTable(t => t.HasTrigger("trCtArticulo"));
            modelBuilder.Entity<tercero>().ToTable(t => t.HasTrigger("trCtTercero"));

            // tablas de nómina del esquema th (las nombra el SQL de HorasLabRepositoryEF)
            foreach (var tipo in new[] { typeof(horaslab), typeof(conceptonov), typeof(dianolaboral) })
                modelBuilder.Entity(tipo).ToTable(tipo.Name, "th");
            modelBuilder.Entity<archivo>().ToTable("archivo", "gd"); // gestión documental (ArchivoRepositoryEF.Anular)

            foreach (var tipo in ResultadosSinLlave)
            {
                var resultado = modelBuilder.Entity(tipo);
                resultado.HasNoKey().ToView(null);
                var columnas = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
                foreach (var p in tipo.GetProperties(BindingFlags.Public | BindingFlags.Instance))
                {
                    if (!EsColumna(p.PropertyType))
                        resultado.Ignore(p.Name);
                    else if (!columnas.Add(p.Name))
                        resultado.Property(p.Name).HasColumnName(p.Name + "_2");
                }
            }

            foreach (var (metodo, funcion) in Funciones)
                modelBuilder.HasDbFunction(typeof(ERPContext).GetMethod(metodo)).HasName(funcion).HasSchema("dbo");
        }

        /// <summary>
        /// Relaciones: la llave foránea de una navegación "x" es la propiedad "xID" (o "xid") del mismo tipo que la llave del principal;
        /// si no existe, una columna oculta "x_id". Una colección y la navegación inversa única forman una sola relación.
        /// </summary>
        private static void ConfigurarRelaciones(ModelBuilder modelBuilder, Type tipo, List<Type> entidades)
        {
            var entidad = modelBuilder.Entity(tipo);
            foreach (var p in tipo.GetProperties(BindingFlags.Public | BindingFlags.Instance))
            {
                if (entidades.Contains(p.PropertyType))
                {
                    var principal = p.PropertyType;
                    var inversas = principal.GetProperties().Where(c => c.PropertyType.IsGenericType && c.PropertyType.GetGenericArguments()[0] == tipo && EsNavegacion(c.PropertyType, entidades)).ToList();
                    if (inversas.Count == 1 && tipo.GetProperties().Count(r => r.PropertyType == principal) == 1)
                        continue; // la configura la colección del principal
                    var fk = LlaveForanea(modelBuilder, tipo, p.Name, principal, porTipo: false);
                    entidad.HasOne(principal, p.Name).WithMany().HasForeignKey(fk).IsRequired(false);
                }
                else if (EsNavegacion(p.PropertyType, entidades))
                {
                    var dependiente = p.PropertyType.GetGenericArguments()[0];
                    var inversas = dependiente.GetProperties().Where(r => r.PropertyType == tipo).ToList();
                    var inversa = inversas.Count == 1 && tipo.GetProperties().Count(c => c.PropertyType.IsGenericType && c.PropertyType.GetGenericArguments()[0] == dependiente) == 1 ? inversas[0].Name : null;
                    var fk = inversa != null ? LlaveForanea(modelBuilder, dependiente, inversa, tipo) : LlaveForanea(modelBuilder, dependiente, tipo.Name, tipo);
                    entidad.HasMany(dependiente, p.Name).WithOne(inversa).HasForeignKey(fk).IsRequired(false);
                }
            }
        }

        private static string LlaveForanea(ModelBuilder modelBuilder, Type dependiente, string navegacion, Type principal, bool porTipo = true)
        {
            var llave = modelBuilder.Entity(principal).Metadata.FindPrimaryKey().Properties[0].ClrType;
            var candidatos = porTipo
                ? new[] { navegacion + "ID", navegacion + "id", navegacion + "Id", principal.Name + "ID", principal.Name + "id" }
                : new[] { navegacion + "ID", navegacion + "id", navegacion + "Id" };
            foreach (var nombre in candidatos)
            {
                var prop = dependiente.GetProperty(nombre);
                if (prop != null && (Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType) == llave)
                    return prop.Name;
            }
            if (porTipo)
            {
                // p. ej. itart.documentID para documento: la única columna "<inicio del nombre>...id" del tipo de la llave
                var inicio = principal.Name.Substring(0, Math.Min(principal.Name.Length, 8));
                var parecidas = dependiente.GetProperties().Where(pr => pr.Name.StartsWith(inicio, StringComparison.OrdinalIgnoreCase)
                    && pr.Name.EndsWith("id", StringComparison.OrdinalIgnoreCase) && (Nullable.GetUnderlyingType(pr.PropertyType) ?? pr.PropertyType) == llave).ToList();
                if (parecidas.Count == 1)
                    return parecidas[0].Name;
            }
            var sombra = navegacion + "_id";
            var tipoSombra = llave.IsValueType ? typeof(Nullable<>).MakeGenericType(llave) : llave;
            modelBuilder.Entity(dependiente).Property(tipoSombra, sombra);
            return sombra;
        }

        private static bool EsColumna(Type tipo)
        {
            var t = Nullable.GetUnderlyingType(tipo) ?? tipo;
            return t.IsPrimitive || t.IsEnum || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime) || t == typeof(DateTimeOffset)
                || t == typeof(TimeSpan) || t == typeof(Guid) || t == typeof(byte[]);
        }

        private static bool EsNavegacion(Type tipo, List<Type> entidades)
        {
            if (entidades.Contains(tipo))
                return true;
            var coleccion = tipo.IsGenericType ? tipo.GetGenericArguments()[0] : null;
            return coleccion != null && entidades.Contains(coleccion) && typeof(System.Collections.IEnumerable).IsAssignableFrom(tipo);
        }
    }
}
