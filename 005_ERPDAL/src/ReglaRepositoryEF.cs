/*
 * Decides whether commission rules (regla) and their article lines (reglaart) apply to a sale or
 * collection row, and lists rules with a readable detail-level name. A rule field that is null or
 * empty imposes no filter. A filled field must match the row's client, seller, seller group,
 * client group or document type. Sale checks take VentasComi_Result rows and collection checks
 * take RecaudoComi_Result, while ReglaEsValidaComisionDocGeneral accepts either. Only
 * ReglaEsValidaComisionDocGeneral loads and reloads the seller-group, client-group and
 * document-type references through the context; the others read navigations as the entities hold
 * them.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Commissions;
using ERP.Entities.Results;
using ERP.Entities.Results.Commission;
using ERP.DAL.HelpersComision;
using ERP.Constants;
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.Entities.UseCases.Commissions;

namespace ERP.DAL
{


    public class ReglaRepositoryEF : RepositoryEF<regla>
    {
        public ReglaRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Holds one key/name pair taken from the detail-level dictionary, with the enum key cast
        /// to int.
        /// </summary>
        public class dClases { public int id { get; set; }
            public string nombre { get; set; }
        }

        /// <summary>
        /// Loads every rule, then fills nombreniveldetalle by matching regla.niveldetalle against
        /// the dictionary keys. For example, niveldetalle 2 takes the name stored under key 2. A
        /// value with no key keeps a null name. If several keys matched, the last one would win.
        /// </summary>
        public List<ReglaResult> GetReglaResults(string Palabrabusqueda)
        {
            var niveldetDpDR = ConstantsHelper.GetDiccionario<NivelDetalleFacturaVentaRecaudoComisiones>().Select(kv => new dClases { id = (int)kv.Key, nombre = kv.Value }).ToList();
            var reglasL = DC.regla.Select(r => new ReglaResult {
                regla = r,
                nombreniveldetalle = null
            }).ToList();

            foreach (var itemNivelDetalle in reglasL)
            {
                foreach (var itemAux in niveldetDpDR)
                {
                    if (itemNivelDetalle.regla.niveldetalle == itemAux.id)
                    {
                        itemNivelDetalle.nombreniveldetalle = itemAux.nombre;
                    }
                }
            }

            return reglasL;
        }


        /// <summary>
        /// Used throughout as the "field not set" test, so an empty string counts the same as null.
        /// </summary>
        bool EsNull(string str)
        {
            return string.IsNullOrEmpty(str);
        }

        /// <summary>
        /// With no reglaart, the rule header is checked and any mismatch gives (false, 0, null).
        /// With a reglaart, either its target items are searched or its include/exclude article
        /// filters are applied. Only a matched target item returns a non-zero metaValor and a name.
        /// </summary>
        public (bool esRegla, decimal metaValor, string metaNombre) ReglaEsValidaComisionVentaDoc(regla regla, reglaart reglaart,
            VentasComi_Result venta, List<string> gruposHijos, DateTime? fechadesde = null, DateTime? fechahasta = null, List<KeyValuePair<string,string>> ProvArticulos = null)
        {
            var cliID = venta.clienteID;
            var vendID = venta.vendedorID;
            var gruID = venta.grupoID;
            var linID = venta.lineaID;
            var marID = venta.marcaID;
            var artID = venta.articuloID;
            var gruvenID = venta.grupovendID;
            // The first pair whose key is the sale's article gives the supplier. With no match or
            // no list, the default pair yields a null supplier.
            var ProveedorID = ProvArticulos?.FirstOrDefault(f=>f.Key == venta.articuloID).Value;

            if (reglaart == null)
            {
                if (!EsNull(regla.clienteID))
                {
                    if (EsNull(cliID) || !(cliID == regla.clienteID)) { return (false, 0, null); }
                }

                if (!EsNull(regla.vendedorID))
                {
                    if (EsNull(vendID) || !(vendID == regla.vendedorID)) { return (false, 0, null); }
                }

                if (!EsNull(regla.grupovendID))
                {
                    if (EsNull(gruvenID) || !(gruvenID == regla.grupovendID)) { return (false, 0, null); }
                }

                if (!EsNull(regla.grupoterID))
                {
                    // The client must be listed in the client group's tergrupos. regla.grupoter is
                    // dereferenced without a null check, so it must be loaded here.
                    if (EsNull(cliID)) { return (false, 0, null); }
                    if (!regla.grupoter.tergrupos.Any(tg => tg.terceroID == cliID))
                    {
                        return (false, 0, null);
                    }
                }

                if (!EsNull(regla.tipodocID))
                {
                    if (venta.tipo != regla.tipodocID) { return (false, 0, null); }
                }

                if (!EsNull(regla.tipodocgrupoID))
                {
                    regla.tipodocgrupo.tipodocs.Any(td => td.codigo == venta.tipo);
                }
            }
            else
            {
                // gruposHijos is taken as the caller's set of accepted groups; the sale's grupoID
                // is checked for membership in it rather than compared to a single id.
                var GruposHijos0 = gruposHijos.ToList();
                decimal metaReglay;
                string metaNombre = null;
                // A line with a metaID never reaches the include/exclude checks. It returns true
                // only for a matching target item and false otherwise.
                if (reglaart.metaID != null)
                {
                    if (reglaart.meta != null && reglaart.meta.metaitems != null)
                    {
                        // Each item field that is null matches any sale. The period must equal
                        // fechadesde and fechahasta exactly, so two nulls match each other but a
                        // target item with dates does not match a call without them. The first
                        // item that matches wins.
                        var v = reglaart.meta.metaitems.Where(metaitem =>
                              (metaitem.vendedorID == null || vendID == metaitem.vendedorID) &&
                              (metaitem.grupoID == null || GruposHijos0.Contains(gruID)) &&
                              (metaitem.marcaID == null || marID == metaitem.marcaID) &&
                              (metaitem.articuloID == null || artID == metaitem.articuloID) &&
                              (metaitem.fdesde == fechadesde && metaitem.fhasta == fechahasta)
                        ).FirstOrDefault();

                        if (v != null)
                        {
                            metaReglay = v.valormeta;
                            metaNombre = v.meta.nombre;
                            return (true, metaReglay, metaNombre);
                        }
                    }

                    return (false, 0, null);
                }
                // For an include line, every set attribute must match a non-empty sale value. For
                // example, a line with only marcaID "M1" accepts any sale whose marca is "M1".
                if (reglaart.excluir == null || reglaart.excluir == false)
                {
                    if ((EsNull(reglaart.grupoID) || (!EsNull(gruID) && GruposHijos0.Contains(gruID))) &&
                        (EsNull(reglaart.lineaID) || (!EsNull(linID) && (linID == reglaart.lineaID))) &&
                        (EsNull(reglaart.marcaID) || (!EsNull(marID) && (marID == reglaart.marcaID))) &&
                        (EsNull(reglaart.articuloID) || (!EsNull(artID) && (artID == reglaart.articuloID))) &&
                        (EsNull(reglaart.proveedorID) || !EsNull(ProveedorID) && ProveedorID == reglaart.proveedorID) )
                    {
                        return (true, 0, null);
                    }
                }
                else
                {
                    // An exclusion line applies when each set attribute is missing on the sale or
                    // differs from it.
                    if ((EsNull(reglaart.grupoID) || (EsNull(gruID) || !GruposHijos0.Contains(gruID))) &&
                        (EsNull(reglaart.lineaID) || (EsNull(linID) || linID != reglaart.lineaID)) &&
                        (EsNull(reglaart.marcaID) || (EsNull(marID) || marID != reglaart.marcaID)) &&
                        (EsNull(reglaart.articuloID) || (EsNull(artID) || artID != reglaart.articuloID)) &&
                        (EsNull(reglaart.proveedorID) || EsNull(ProveedorID) || ProveedorID != reglaart.proveedorID)
                        )
                    {
                        return (false, 0, null);
                    }
                }
            }

            return (false, 0, null);
        }



        /// <summary>
        /// Evaluates several target-free article lines at once and is true if any single line
        /// accepts the sale. An empty list gives false. metaValor is always 0 and metaNombre null.
        /// </summary>
        public (bool esRegla, decimal metaValor, string metaNombre) ReglaEsValidaComisionVentaDoc(List<reglaart> reglaArtsSinMeta,
                    VentasComi_Result venta, List<string> gruposHijos, List<KeyValuePair<string, string>> ProvArticulos = null)
        {
            var gruID = venta.grupoID;
            var linID = venta.lineaID;
            var marID = venta.marcaID;
            var artID = venta.articuloID;
            var ProveedorID = ProvArticulos?.FirstOrDefault(f => f.Key == venta.articuloID).Value;

            var GruposHijos0 = gruposHijos.ToList();

            decimal metaReglay = 0;
            string metaNombre = null;

            return (reglaArtsSinMeta.Any(itregla =>
            {
                if (itregla.excluir == null || itregla.excluir == false)
                {
                    // Unlike the single-line overload, emptiness is tested with null only, so an
                    // empty-string attribute on the line is treated as a real value to match.
                    if ((itregla.grupoID == null || (gruID != null && GruposHijos0.Contains(gruID))) &&
                        (itregla.lineaID == null || (linID != null && linID == itregla.lineaID)) &&
                        (itregla.marcaID == null || (marID != null && marID == itregla.marcaID)) &&
                        (itregla.articuloID == null || (artID != null && artID == itregla.articuloID)) &&
                        (itregla.proveedorID == null || (ProveedorID != null && (ProveedorID == itregla.proveedorID))))
                    {
                        return true;
                    }
                }
                else
                {
                    // An exclusion line accepts the sale when none of its set attributes match.
                    // For example, a line excluding marca "M1" accepts a sale of marca "M2" or one
                    // with no marca.
                    if ((itregla.grupoID == null || (gruID == null || !GruposHijos0.Contains(gruID))) &&
                        (itregla.lineaID == null || (linID == null || linID != itregla.lineaID)) &&
                        (itregla.marcaID == null || (marID == null || marID != itregla.marcaID)) &&
                        (itregla.articuloID == null || (artID == null || artID != itregla.articuloID)) &&
                        (itregla.proveedorID == null || (ProveedorID == null || ProveedorID != itregla.proveedorID))

                        )
                    {
                        return true;
                    }
                }

                return false;

            }), metaReglay, metaNombre);

            

        }




        /// <summary>
        /// Checks the rule header against a collection row, where the seller is the commissioned
        /// third party tercomiID. The first failing filter returns false; otherwise the row passes.
        /// </summary>
        public bool ReglaEsValidaComisionRecaudo(regla regla, RecaudoComi_Result dat)
        {
            var cliID = dat.clienteID;
            var vendID = dat.tercomiID;
            var tipo = dat.tipo;

            if (!EsNull(regla.clienteID))
            {
                if (EsNull(cliID) || !(cliID == regla.clienteID)) { return false; }
            }

            if (!EsNull(regla.vendedorID))
            {
                if (EsNull(vendID) || !(vendID == regla.vendedorID)) { return false; }
            }

            if (!EsNull(regla.grupovendID))
            {
                // The seller must be a member of the group with predet set. The membership test
                // only runs when grupovendedor and its tergrupos are non-null; if either is null,
                // the filter passes for any non-empty seller.
                if (EsNull(vendID) || (regla.grupovendedor != null && regla.grupovendedor.tergrupos != null && !regla.grupovendedor.tergrupos.Any(tg => tg.terceroID == vendID && tg.predet)))
                {
                    return false;
                }
            }

            if (!EsNull(regla.grupoterID))
            {
                // As with the seller group, an unloaded client group or tergrupos lets any
                // non-empty client pass.
                if (EsNull(cliID) || (regla.grupoter != null && regla.grupoter.tergrupos != null && !regla.grupoter.tergrupos.Any(tg => tg.terceroID == cliID)))
                {
                    return false;
                }
            }

            if (!EsNull(regla.tipodocID))
            {
                if (tipo != regla.tipodocID) { return false; }
            }
            return true;
        }

        /// <summary>
        /// Works for either row type and, before comparing, makes sure the seller-group,
        /// client-group and document-type references are loaded.
        /// </summary>
        public bool ReglaEsValidaComisionDocGeneral(regla regla, object dat)
        {
            string cliID = null;
            string vendID = null;
            string tipo = null;

            var referenceEntrySource = DC.Entry(regla).Reference(t => t.grupovendedor);
            var referenceEntryDest = DC.Entry(regla).Reference(t => t.grupoter);
            var referenceEntryCon = DC.Entry(regla).Reference(t => t.tipodoc);

            // A reference loaded just now is also reloaded, so the group entity is refreshed from
            // the database instead of an older tracked copy. References that were already loaded
            // are used as they are.
            if (!referenceEntrySource.IsLoaded)
            {
                referenceEntrySource.Load();
                if (regla.grupovendedor != null) DC.Entry(regla.grupovendedor).Reload();
            }
            if (!referenceEntryDest.IsLoaded)
            {
                referenceEntryDest.Load();
                if (regla.grupoter != null) DC.Entry(regla.grupoter).Reload();
            }
            if (!referenceEntryCon.IsLoaded)
            {
                referenceEntryCon.Load();
                if (regla.tipodoc != null) DC.Entry(regla.tipodoc).Reload();
            }

            // A row of any other type leaves client, seller and type null. Any rule field that is
            // set then fails its check.
            if (dat is VentasComi_Result)
            {
                var dt = (VentasComi_Result)dat;
                cliID = dt.clienteID;
                vendID = dt.vendedorID;
                tipo = dt.tipo;
            }
            if (dat is RecaudoComi_Result)
            {
                var dt = (RecaudoComi_Result)dat;
                cliID = dt.clienteID;
                vendID = dt.tercomiID;
                tipo = dt.tipo;
            }

            if (!EsNull(regla.clienteID))
            {
                if (EsNull(cliID) || !(cliID == regla.clienteID)) { return false; }
            }

            if (!EsNull(regla.vendedorID))
            {
                if (EsNull(vendID) || !(vendID == regla.vendedorID)) { return false; }
            }

            if (!EsNull(regla.grupovendID))
            {
                // Here, unlike the collection check, the seller group is dereferenced directly,
                // and membership again requires predet to be true.
                if (EsNull(vendID) || !regla.grupovendedor.tergrupos.Any(tg => tg.terceroID == vendID && tg.predet == true))
                {
                    return false;
                }
            }

            if (!EsNull(regla.grupoterID))
            {
                if (EsNull(cliID) || !regla.grupoter.tergrupos.Any(tg => tg.terceroID == cliID))
                {
                    return false;
                }
            }

            if (!EsNull(regla.tipodocID))
            {
                if (tipo != regla.tipodocID) { return false; }
            }

            if (!EsNull(regla.tipodocgrupoID))
            {
                // The row's document type must be one of the codes in the rule's document-type
                // group. tipodocgrupo is not among the references loaded above.
                if (!regla.tipodocgrupo.tipodocs.Any(td => td.codigo == tipo)) { return false; }
            }
            return true;
        }


        /// <summary>
        /// Checks only the seller filters of a rule. Group membership here ignores predet, so any
        /// listing of the third party in the seller group passes.
        /// </summary>
        public bool ReglaEsValidaComisionVend(regla regla, string tercomiID)
        {
            if (!EsNull(regla.vendedorID))
            {
                if (EsNull(tercomiID) || !(tercomiID == regla.vendedorID)) { return false; }
            }

            if (!EsNull(regla.grupovendID))
            {
                if (EsNull(tercomiID) || !regla.grupovendedor.tergrupos.Any(tg => tg.terceroID == tercomiID))
                {
                    return false;
                }
            }
            return true;
        }

        
    }

}
