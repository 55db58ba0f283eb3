/*
 * Creates cheques and records their state changes, adding one flujocheque history entry per
 * change. Nuevo builds a cheque with a fresh Guid and puts the company tercero on the holder or
 * beneficiary side. The Guid overload of CambiarEstado loads the cheque and passes it to the
 * entity overload, which sets the new state and date and adds the history row. No SaveChanges is
 * called here.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Errors;
using Microsoft.EntityFrameworkCore;
using System;
using System.Data;
using System.Linq;

namespace ERP.DAL
{
    public class ChequeRepositoryEF : RepositoryEF<cheque>
    {
        public ChequeRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public virtual cheque Nuevo(bool egreso = false)
        {
            cheque che = new cheque { chequeID = Guid.NewGuid() };
            // Takes the first tercero marked as the company; if there is none, the titular or
            // beneficiario stays null.
            tercero empresa = DC.tercero.FirstOrDefault(t => t.esempresa);
            if (egreso) che.titular = empresa; else che.beneficiario = empresa;
            return che;
        }

        public void CambiarEstado(cheque che, string estadonuevo, int causaldevID = 0, string observac = null, string numexterno = null, string terceroflujID = null)
        {
            try
            {
                // A change to the current state does nothing and adds no history row.
                if (che.estado == estadonuevo) return;
                // Only the date part is kept, and the same value goes on the cheque and the
                // history row.
                DateTime fechactual = DC.GetDateTime().Date;
                che.estado = estadonuevo;
                che.fechaestado = fechactual;
                flujocheque flujoche = new flujocheque();
                flujoche.estado = estadonuevo;
                flujoche.fechaestado = fechactual;
                // For Reemplazado, any observac passed in is replaced by a message quoting
                // numexterno.
                if (estadonuevo == EstadosCheque.Reemplazado.Codigo) observac = $"Reemplazado por el número de cheque: {numexterno}";
                flujoche.observac = observac;
                flujoche.numexterno = numexterno;
                flujoche.terceroID = terceroflujID;
                // The return cause is stored only for Devuelto, so the default 0 is never written
                // for other states.
                if (estadonuevo == EstadosCheque.Devuelto.Codigo) flujoche.causaldevID = causaldevID;
                che.flujocheques.Add(flujoche);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error cambiando estado de cheque", ex);
            }
        }

        public void CambiarEstado(Guid chequeid, string estadonuevo, int causaldevID = 0, string observac = null, string numexterno = null, string terceroflujID = null)
        {
            try
            {
                // SingleOrDefault yields null when no cheque has this id, and throws if more than
                // one matches.
                cheque che = DC.cheque.SingleOrDefault(ch => ch.chequeID.Equals(chequeid));
                CambiarEstado(che, estadonuevo, causaldevID, observac, numexterno, terceroflujID);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error cambiando estado de cheque", ex);
            }
        }
    }
}
