/*
 * Reads the asset balances still to be depreciated up to a cut-off date from a query function on
 * the context, scoped to the current enterprise. It joins each balance row to its data area to add
 * the area's name, and computes the amount still to depreciate. Once the rows are in memory, it
 * adds the name of each row's depreciation method.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.FixedAssets;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class DepreciaAccountRepositoryEF : RepositoryEF<deprecia>
    {
        public DepreciaAccountRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }




       /// <summary>
       /// Retorna los saldos que se deben depreciar hasta la fecha de corte
       /// </summary>
        public List<SaldosParaDepreciarResult> GetSaldosParaDepreciar(DateTime FechaCorte, string cuentaID, string articuloID, string bodegaID, string lineaID, string terceroID, string ccostoID, string areadatosID)
        {
            // The join with areadatos is an inner join, so a balance whose areadatosID has no
            // matching area is left out. In SaldoRestDepreciar a positive vrsalva is used as a
            // fixed salvage value and otherwise psalva is taken as a percentage of vrSaldo. For
            // example, vrSaldo=1000, vrSaldoDep=-300, vrsalva=0 and psalva=10 give 1000 + (-300) -
            // 100 = 600.
            var result = (DC.GetSaldosParaDepreciar(FechaCorte, cuentaID, articuloID, bodegaID, lineaID, terceroID, ccostoID, areadatosID, DC.CurrentTransactionStrEnterpriseID))

                .Join(DC.areadatos, q => q.areadatosID, ad => ad.id, (q, ad) => new SaldosParaDepreciarResult
                {
                    areadatosID = q.areadatosID,
                    articuloID = q.articuloID,
                    ccostoID = q.ccostoID,
                    ctadepID = q.ctadepID,
                    ctagasto2ID = q.ctagasto2ID,
                    ctagastoID = q.ctagastoID,
                    cuentaID = q.cuentaID,
                    empresaID = q.empresaID,
                    meses = q.meses,
                    nomareadatos = ad.nombre,
                    VrSaldo = q.vrSaldo,
                    VrSaldoDep = q.vrSaldoDep,
                    psalva = q.psalva,
                    vrsalva = q.vrsalva,
                    SaldoRestDepreciar = q.vrSaldo + q.vrSaldoDep - (q.vrsalva > 0 ? q.vrsalva : (q.vrSaldo * q.psalva / 100)),
                    metododeprecia = q.metododeprecia,
                    librodepreciaID = q.librodepreciaID,
                    factorconsumoID = q.factorconsumoID,
                    consumoestimado = q.consumoestimado,
                    nomlibrodeprecia = q.nomlibrodeprecia,
                    nomcuentaactivofijo = q.nomcuentaactivofijo,
                    areadatosdepreciaID= q.areadatosdepreciaID
                }).ToList();

            // This runs on the materialized list after ToList. Enum.GetName returns null for a
            // metododeprecia value that has no named member in atfMetodoDeprecia.
            foreach (var item in result) item.nommetododeprecia = Enum.GetName(typeof(atfMetodoDeprecia),item.metododeprecia);  

            return result;




        }




    }
}
