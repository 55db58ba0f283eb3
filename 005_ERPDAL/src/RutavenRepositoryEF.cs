/*
 * Manages sales routes, their per-client visit details and schedule entries, and the tracking rows
 * that record each vendor visit, reading through the context DC and writing through the
 * repositories on UOW. UpdateTrackingRouteForVendor files one visit: it stamps the time, checks
 * the day's schedule to decide whether the visit was planned, and skips a document already
 * recorded. UpdateAllFollowRoute replays a vendor's orders and cash receipts day by day through
 * that method, saving after each one. The picker lists use id 0 to mean "all", and
 * GetRutavenDetResults treats a route id of 0 the same way.
 */
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using System;
using System.Data;
using ERP.Constants;
using ERP.Entities.Results;
using System.Threading.Tasks;
using ERP.Entities.Results.Sales.Route;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    /// <summary>
    /// Inherits generic entity operations such as Add from RepositoryEF over rutaven and reaches
    /// other tables through DC and sibling repositories through UOW.
    /// </summary>
    public class RutavenRepositoryEF : RepositoryEF<rutaven>, IRutavenRepository
    {

        public RutavenRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

        #region Entity Specific Methods

        /// <summary>
        /// Builds an empty route and one validity period from the two dates, registering both and
        /// returning the route so the caller can fill it in.
        /// </summary>
        public rutaven CreateRutaVen(DateTime fechaInicio, DateTime fechaFin)
        {
            rutaven rutvenNuevo = new rutaven();
            //se crea registro de rutaven
            Add(rutvenNuevo);

            //Adicion de vigencia con las fechas recibidas
            rutavenvigencia rutvigencia = new rutavenvigencia { rutaven = rutvenNuevo, fechainicio = fechaInicio, fechafin = fechaFin };
            // The period points at the route object rather than at its id, so the link does not
            // need the new route's key to exist yet.
            UOW.RutaVenVigenciaRepo.Add(rutvigencia);


            return rutvenNuevo;
        }

        /// <summary>
        /// Returns true when the vendor has no tracking rows on the given day, counted in SQL by
        /// casting each stored timestamp to a date.
        /// </summary>
        public bool IsVendorWithoutTrackingRoute(string vendedorID, DateTime? fecha = null)
        {

            // With no date, today's local date is used.
            if (!fecha.HasValue)
                fecha = DateTime.Now.Date;

            // Only the stored value is cast to a date, so callers should pass a date without a
            // time part or the equality will not match.
            var cantidadRutas =  DC.ExecuteDbCommandScalar<int>("SELECT COUNT(*) FROM dbo.seguimientoruta s WHERE s.vendedorID = @p0 And CAST(s.fechahora as DATE) = @p1",
                                                                vendedorID,fecha);


            return cantidadRutas == 0;
        }

        /// <summary>
        /// Returns 1 after adding the row, or 0 when the same document was already recorded for
        /// this vendor and client that day. Nothing here calls SaveChanges.
        /// </summary>
        public int UpdateTrackingRouteForVendor(seguimientoruta seguimientoruta)
        {
            // An unset timestamp is taken from DC.GetDateTime, so the day window and schedule
            // lookup below run on a real date.
            if(seguimientoruta.fechahora == DateTime.MinValue)
            {
                seguimientoruta.fechahora = DC.GetDateTime();
            }            

            var rutaActual = DC.seguimientoruta
                                 .FromSqlRaw(@"SELECT s.* FROM dbo.seguimientoruta s
                                                                   WHERE s.vendedorID = {0} AND s.terceroID={1} 
                                                                   AND CAST(s.fechahora as DATE)={2}
                                                                   AND s.extraruta=0", seguimientoruta.vendedorID, seguimientoruta.terceroID, seguimientoruta.fechahora.Date).ToList();

            seguimientoruta ruta = null;
            bool isExtraRoute = false;

            // These two values bound the visit's calendar day: a visit at 14:20 gives 00:00:00 and
            // 23:59:59 of that same day.
            DateTime fechaHoraDesde = new DateTime(seguimientoruta.fechahora.Year, seguimientoruta.fechahora.Month, seguimientoruta.fechahora.Day, 0, 0, 0);
            DateTime fechaHoraHasta = new DateTime(seguimientoruta.fechahora.Year, seguimientoruta.fechahora.Month, seguimientoruta.fechahora.Day, 23, 59, 59);
           
            // A schedule entry matches only if it starts and ends inside that day and belongs to
            // this client on a route of this vendor. An entry with a null fechafin never matches
            // here.
            var rutaEnCalendario = DC.rutavenprogramacion.Where(
                    pr => pr.fechainicio >= fechaHoraDesde &&
                    pr.fechafin <= fechaHoraHasta &&
                    pr.rutavendet.clienteID == seguimientoruta.terceroID &&
                    pr.rutavendet.rutaven.vendedorID == seguimientoruta.vendedorID
                ).Select(pr =>
                    new
                    {
                        id = pr.id,
                        rutavendetID = pr.rutavendetID
                    }).FirstOrDefault();



            // A visit with no matching entry is marked as off-route; otherwise it is linked to the
            // first matching entry.
            if (rutaEnCalendario == null)
                isExtraRoute = true;
            else
                seguimientoruta.rutavenprogramacionID = rutaEnCalendario.id;

            // The duplicate check runs only when both tipo and numero are set. SingleOrDefault
            // throws if more than one stored row matches, so at most one row per document, vendor,
            // client and day is expected.
            if (seguimientoruta.tipo != null & seguimientoruta.numero != null)
            {
                var item = DC.seguimientoruta.Where(s => s.tipo == seguimientoruta.tipo &&
                                            s.numero == seguimientoruta.numero &&
                                            s.vendedorID == seguimientoruta.vendedorID &&
                                            s.terceroID == seguimientoruta.terceroID &&
                                            (s.fechahora >= fechaHoraDesde && s.fechahora <= fechaHoraHasta)).SingleOrDefault();

                if (item != null)
                    return 0;
            }

            // The incoming object itself is what gets added, so the caller's instance becomes the
            // tracked entity.
            ruta = seguimientoruta;

            //Para actualizar los valores en la tabla real no en la copia
            UOW.SeguimientoRutaRepo.Add(ruta);
            var tercero = UOW.TerceroRepo.GetById(ruta.terceroID);
            // The client's stored coordinates are copied onto the row; the document's own
            // coordinates stay in geocoordenadarv.
            ruta.geocoordenada = tercero.geocoordenadas;
            // Set after Add, which still reaches the database because the entity is tracked.
            ruta.extraruta = isExtraRoute;
            if (seguimientoruta.fechahora == DateTime.MinValue)
            {
                ruta.fechahora = DC.GetDateTime();
            }

            return 1;
        }

        /// <summary>
        /// Clientes de la ruta programados para el día dado, en el orden de visita.
        /// </summary>
        public List<Rutaven_result> GetRouteDay(DateTime fechadiaseleccionado, int rutavenseleccionadaID)
        {
            // Only the date part of the chosen day is used in the comparisons below and in each
            // result row.
            var dia = fechadiaseleccionado.Date;
            // An entry is active when it starts on or before the day and has no end or ends on or
            // after it. Each matching entry yields a row, so a detail with two active entries
            // appears twice.
            return (from p in DC.rutavenprogramacion
                    join d in DC.rutavendet on p.rutavendetID equals d.id
                    where d.rutavenID == rutavenseleccionadaID && p.fechainicio <= dia && (p.fechafin == null || p.fechafin >= dia)
                    orderby d.orden
                    select new Rutaven_result
                    {
                        rutavenID = d.rutavenID,
                        rutavendetID = d.id,
                        clienteID = d.clienteID,
                        nomcliente = d.tercero.nombrecompleto,
                        orden = d.orden,
                        fecha = dia
                    }).ToList();
        }

        /// <summary>
        /// Fixed weekday choices for pickers: 0 means every day, and 1 through 7 run Monday to
        /// Sunday, the same numbering GetRutavenDetResults uses for diasemana.
        /// </summary>
        public List<DiaSemanaResult> GetDiasSemanaResults()
        {            

            return new List<DiaSemanaResult>() { 
                new DiaSemanaResult() { id = 0, nombre = "(Todos)"},
            new DiaSemanaResult() { id = 1, nombre = "Lunes"},
            new DiaSemanaResult() { id = 2, nombre = "Martes"},
            new DiaSemanaResult() { id = 3, nombre = "Miercoles"},
            new DiaSemanaResult() { id = 4, nombre = "Jueves"},
            new DiaSemanaResult() { id = 5, nombre = "Viernes"},
            new DiaSemanaResult() { id = 6, nombre = "Sábado"},
            new DiaSemanaResult() { id = 7, nombre = "Domingo"}
        };

        }

        public List<RutaVenResult> GetRutasVentaResults()
        {
            // Each route carries its vendor's full name through the tercero navigation property.
            var rutasResult = DC.rutaven.OrderBy(rutven => rutven.nombre)
                .Select(rutven => new RutaVenResult() { id = rutven.id, nombre = rutven.nombre, vendedorID = rutven.vendedorID, nomvende= rutven.tercero.nombrecompleto }).ToList();

            // The added entry uses id 0 and vendor "-1" as "all" values; GetRutavenDetResults
            // reads route id 0 as no filter.
            rutasResult.Add(new RutaVenResult() { id=0, nombre= "(Todas las rutas)", nomvende = "(Todos los vendedores)", vendedorID= "-1" });

            // Ordering by id puts the id 0 entry ahead of any route with a higher id. Linq OrderBy
            // is stable, so the name order survives only among equal ids.
            return rutasResult.OrderBy(t => t.id).ToList();
        }

        /// <summary>
        /// Loads the visit details of one route, or of every route when rutavenID is 0, ordered by
        /// route and then by visit order, and adds readable weekday, schedule type and schedule
        /// description texts.
        /// </summary>
        public async Task<List<RutaVenDetResult>> GetRutavenDetResults(int rutavenID)
        {
            var rutavenDetResults = DC.rutavendet
                              .Join(DC.rutaven, rutvend => rutvend.rutavenID, rv => rv.id, (rutvend, rv) => new { rutvend, rv });
                              
                                 
                              // The filter is composed before the query runs, so it is applied in
                              // SQL.
                              if (rutavenID != 0)
                              {
                                    rutavenDetResults = rutavenDetResults.Where( q => q.rutvend.rutavenID == rutavenID);
                              }

                      var r = await rutavenDetResults.OrderBy(q => q.rutvend.rutavenID).ThenBy(q => q.rutvend.orden)
                              .Select(q => new RutaVenDetResult()
                               {
                                   id = q.rutvend.id,
                                   orden = q.rutvend.orden,
                                   clienteID = q.rutvend.clienteID,
                                   diasemana = q.rutvend.diasemana,
                                   diames = q.rutvend.diames,
                                   tipoprogramacion = q.rutvend.tipoprogramacion,
                                   fechainicio = q.rutvend.fechainicio,
                                   fechafin = q.rutvend.fechafin,
                                   frecuencia = q.rutvend.frecuencia,
                                   nomcliente = q.rutvend.tercero.nombrecompleto,
                                   rutavenID = q.rutvend.rutavenID,
                                   vendedorID = q.rv.vendedorID,
                                   semana = q.rutvend.semana,
                                   NombreRutaven = q.rv.nombre,
                                   cada = q.rutvend.cada,
                                   lun = q.rutvend.lun,
                                   mar = q.rutvend.mar,
                                   mie = q.rutvend.mie,
                                   jue = q.rutvend.jue,
                                   vie = q.rutvend.vie,
                                   sab = q.rutvend.sab,
                                   dom = q.rutvend.dom
                               }).ToListAsync();

            // The text fields are filled in memory after the query, since they rely on switches
            // and constant tables.
            foreach (var item in r)
            {
                string sDiaSemana = string.Empty;
                // Values outside 1 to 7 leave the weekday name empty.
                switch (item.diasemana)
                {
                    case 1:
                        sDiaSemana = "Lunes";
                        break;
                    case 2:
                        sDiaSemana = "Martes";
                        break;
                    case 3:
                        sDiaSemana = "Miércoles";
                        break;
                    case 4:
                        sDiaSemana = "Jueves";
                        break;
                    case 5:
                        sDiaSemana = "Viernes";
                        break;
                    case 6:
                        sDiaSemana = "Sábado";
                        break;
                    case 7:
                        sDiaSemana = "Domingo";
                        break;
                    default:
                        sDiaSemana = string.Empty;
                        break;
                }
                item.nomdiasemana = sDiaSemana;
                item.nomtipoprogramacion = TipoProgramacionVisita.Coleccion[item.tipoprogramacion].Nombre;


                // Only periodic schedules get a description; any other type keeps an empty string.
                string Descripcion = "";
                //Descripcion y programación de la visita
                if (item.tipoprogramacion == TipoProgramacionVisita.Periodica.Codigo)
                {
                    if (item.frecuencia == FrecuenciaVisita.Diario.Codigo)
                    {
                        // A daily step of 1 reads as every day; any other step prints the number
                        // of days.
                        if (item.cada == 1)
                        {
                            Descripcion = $"Todos los días, desde el {item.fechainicio} hasta el {item.fechafin}";
                        }
                        else
                        {
                            Descripcion = $"Cada {item.cada} días, desde el {item.fechainicio} hasta el {item.fechafin}";
                        }
                    }
                    else if (item.frecuencia == FrecuenciaVisita.Semanal.Codigo)
                    {
                        // Example: cada 2 with lun and jue gives "Cada 2 semanas el " plus "
                        // lunes,jueves,", then ", desde el" with both dates, each day keeping its
                        // trailing comma.
                        Descripcion = item.cada == 1 ? "Cada " : $"Cada {item.cada} semanas el ";

                        string sDias = string.Empty;
                        if (item.lun) sDias += "lunes,";
                        if (item.mar) sDias += "martes,";
                        if (item.mie) sDias += "miercoles,";
                        if (item.jue) sDias += "jueves,";
                        if (item.vie) sDias += "viernes,";
                        if (item.sab) sDias += "sabado,";
                        if (item.dom) sDias += "domingo,";

                        if (!string.IsNullOrEmpty(sDias))
                        {
                            Descripcion += " " + sDias;
                        }
                        Descripcion = $"{Descripcion}, desde el {item.fechainicio} hasta el {item.fechafin}";
                    }
                    else if (item.frecuencia == FrecuenciaVisita.Mensual.Codigo)
                    {
                        Descripcion = "El";
                        // diasemana is cast to the FrecuenciaDiaSemana enum, so its ToString
                        // yields the enum member's name, or the bare number if no member has that
                        // value.
                        var sNomDiaSemana = (FrecuenciaDiaSemana)item.diasemana;
                        // A semana value not covered by these cases leaves the text as "El".
                        switch ((SemanaDelMes)item.semana)
                        {
                            case SemanaDelMes.Primera:
                                Descripcion = "El primer " + sNomDiaSemana.ToString();
                                break;
                            case SemanaDelMes.Segunda:
                                Descripcion = "El segundo " + sNomDiaSemana.ToString();
                                break;
                            case SemanaDelMes.Tercera:
                                Descripcion = "El tercero " + sNomDiaSemana.ToString();
                                break;
                            case SemanaDelMes.Cuarta:
                                Descripcion = "El cuarto " + sNomDiaSemana.ToString();
                                break;
                            case SemanaDelMes.Ultima:
                                Descripcion = "El ultimo " + sNomDiaSemana.ToString();
                                break;
                        }

                        // The month step works like the day step: 1 reads as every month,
                        // otherwise the number is printed.
                        if (item.cada == 1)
                        {
                            Descripcion = $"{Descripcion} de cada mes, desde el {item.fechainicio} hasta el {item.fechafin}";
                        }
                        else
                        {
                            Descripcion = $"{Descripcion} de cada {item.cada} meses, desde el {item.fechainicio} hasta el {item.fechafin} ";
                        }
                    }
                }

                item.DescripcionProgramacion = Descripcion;

            }

            return r;
        }


        /// <summary>
        /// Rebuilds tracking rows for a route's vendor from fechainicial through today by feeding
        /// each qualifying document to UpdateTrackingRouteForVendor; its duplicate check lets a
        /// rerun over the same days skip documents already recorded.
        /// </summary>
        public bool UpdateAllFollowRoute(int rutavenID,DateTime fechainicial)
        {
            string[] clasesdoc = new[] { ClasesComprobante.Pedido.Codigo, ClasesComprobante.ReciboDeCaja.Codigo };

            // Single throws when no route has this id.
            var rutaVendedor = DC.rutaven.Single(t => t.id == rutavenID);

            //obtiene los documentos del vendedor para registrarlos en el seguimiento de ruta
            var vendID = rutaVendedor.vendedorID;

            // Orders and cash receipts in which the vendor acts as seller or collector, from the
            // start date on, are loaded into memory once and grouped by day below.
            var docum = (from d in DC.documento
                         join td in DC.tipodoc on d.tipo equals td.codigo
                         where (d.vendedorID == vendID | d.cobradorID == vendID)
                               && d.fecha >= fechainicial && clasesdoc.Contains(td.clasedoc)
                         select new { d.id, d.tipo, d.numero, td.clasedoc, d.logfecreopkt, d.fecha, d.terceroID1, d.vendedorID, d.cobradorID, d.empresaID, d.geocoordenadas }).ToList();
            // This list holds the vendor's own id only when that tercero is flagged as a vendor;
            // otherwise it is empty, nothing is recorded and the method still returns true.
            var clientes = (from t in DC.tercero
                            where t.esvendedor == true & t.id == vendID
                            select t.id).ToList();

            foreach (var idtercero in clientes)
            {
                var fechadiaselecciona = fechainicial;
                // Days run up to and including today; documents are matched by exact equality on
                // fecha, so one whose fecha carries a time of day matches no day.
                while (fechadiaselecciona <= DateTime.Now.Date)
                {
                    var r = (from d in docum
                             where d.fecha == fechadiaselecciona
                             select d).ToList();

                    foreach (var rdoc in r)
                    {
                        // Sales and sales-order classes count as "Venta", cash receipts as
                        // "Recaudo" and anything else as "Otro".
                        var origen = ClasesComprobante.GrupoVentas.Contains(rdoc.clasedoc) || ClasesComprobante.GrupoPedidosVenta.Contains(rdoc.clasedoc) ? "Venta" : rdoc.clasedoc == ClasesComprobante.ReciboDeCaja.Codigo ? "Recaudo" : "Otro";

                        //si el cliente tiene documentos en ese día
                        var rdocseg = new seguimientoruta
                        {
                            fechahora = rdoc.logfecreopkt ?? fechadiaselecciona,
                            terceroID = rdoc.terceroID1,
                            vendedorID = rdoc.vendedorID ?? rdoc.cobradorID,
                            observacion = "",
                            tipo = rdoc.tipo,
                            numero = rdoc.numero,
                            empresaID = rdoc.empresaID,
                            geocoordenadarv = rdoc.geocoordenadas,
                            origen = origen,
                            extraruta = false
                        };
                        // The row uses the document's creation time when set, else the day itself,
                        // and its vendor, else its collector.
                        UpdateTrackingRouteForVendor(rdocseg);
                        // Saving after each document makes the stored row visible to the next
                        // duplicate check, so two matching documents in one run are not both
                        // added.
                        DC.SaveChanges();
                    }

                    fechadiaselecciona = fechadiaselecciona.AddDays(1);
                }
            }
            return true;
        }
        #endregion

    }
}
