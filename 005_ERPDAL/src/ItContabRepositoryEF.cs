/*
 * Builds itcontab accounting lines in memory from an area, account, debit and credit amounts,
 * detail text, and an optional third party and cost centre. Neither overload adds the new line to
 * the repository or data context. The longer overload calls the shorter one first, then fills the
 * related-document fields.
 */
using ERP.Entities;
using System.Linq.Expressions;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class ItContabRepositoryEF : RepositoryEF<itcontab>
    {
        public ItContabRepositoryEF(UnitOfWorkEF uow) : base(uow) { }
        /// <summary>
        /// A null tercero or ccosto leaves terceroID or ccostoID at its default. Otherwise only the
        /// tercero's id or the ccosto's codigo is copied, not the object itself.
        /// </summary>
        public itcontab CrearItcontab(int areadatosID, string CuentaID, decimal debito, decimal credito, string detalle, tercero tercero, ccosto ccosto, decimal? valorex = null)
        {
            itcontab itcontab = new itcontab();
            itcontab.cuentaID = CuentaID;
            itcontab.areadatosID = areadatosID;
            if (tercero != null)
                itcontab.terceroID = tercero.id;
            if (ccosto != null)
                itcontab.ccostoID = ccosto.codigo;
            itcontab.detalle = detalle;
            itcontab.debito = debito;
            itcontab.credito = credito;
            itcontab.valorex = valorex;
            return itcontab;
        }

        /// <summary>
        /// Takes the common fields from the shorter overload, then sets docrelaID, cuotadocr and
        /// base. A null docrelaID is stored as given.
        /// </summary>
        public itcontab CrearItcontab(int areadatosID, string CuentaID, decimal debito, decimal credito, string detalle, tercero tercero, ccosto ccosto, int? docrelaID, string cuotadocr, decimal @base, decimal? valorex = null)
        {
            itcontab itcontab = CrearItcontab(areadatosID, CuentaID, debito, credito, detalle, tercero, ccosto, valorex);
            if (itcontab == null) return null;
            itcontab.docrelaID = docrelaID;
            itcontab.cuotadocr = cuotadocr;
            itcontab.@base = @base;
            return itcontab;
        }
    }
}
