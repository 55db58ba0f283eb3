 /*
  * Defines FluentValidation rules for a tercero record, where some rules always apply and others
  * are added only when the first empresa row in the database enables them. The company flags are
  * read once in the constructor through a new ERPContext, so each validator instance keeps the
  * settings from its creation time. Conditional rules apply further only to the roles named in
  * their When clauses, such as clients, suppliers or employees.
  */
 using ERP.DAL.Core;
using ERP.Entities;
using FluentValidation;
using System.Linq;

namespace ERP.DAL
{
    public class ValidadorTercero : AbstractValidator<tercero>
    {
        public ValidadorTercero()
        {
            // First throws if the empresa table has no rows, so building the validator requires at
            // least one company record.
            empresa empresa = new ERPContext().empresa.First();

            bool validarsegundonomtercero = empresa.forsegnom;
            bool validartercerdir = empresa.fordir8;
            bool validarterctel = empresa.fortel;
            bool validartercerfechanac = empresa.fornacio;
            bool validarterciudad = empresa.forciudad;
            // forclaseter is nullable, and a null value counts as false.
            bool validarterclaseter = empresa.forclaseter.GetValueOrDefault();

            RuleFor(ter => ter.claseid).NotEmpty().WithMessage("Debe especificar un tipo de identificación");
            RuleFor(ter => ter.id).NotEmpty().WithMessage("Debe especificar un código de identificación");
            // Only trailing spaces fail, e.g. "123 " fails while " 123" passes, and a null id
            // passes here and is left to the NotEmpty rule above.
            RuleFor(ter => ter.id).Must((terid) => 
            {
                if (terid != null && terid.EndsWith(" "))
                    return false;
                else
                    return true;
            }).WithMessage("La identificación tiene espacios al final");
            RuleFor(ter => ter.nombre).NotEmpty().WithMessage("Debe especificar un nombre válido");
            RuleFor(ter => ter.direccion).NotEmpty().WithMessage("Debe especificar una dirección del tercero");

            if (validarterciudad)
                RuleFor(ter => ter.ciudadID).NotEmpty().When(ter => ter.escliente ).WithMessage("Debe especificar un ciudad para el cliente");

            // Applies to natural persons that are not branches, and any space in nombre fails,
            // e.g. "Ana Maria" fails and "Ana" passes, which pushes the second name into its
            // separate field.
            if (validarsegundonomtercero)
                RuleFor(ter => ter.nombre).Must(ValidarEspacioEnNombre).When(ter => ter.perjuridic == false && ter.essucursal == false ).WithMessage("Debe especificar el segundo nombre del tercero en la otra casilla");
           
            // Length bounds are inclusive, so 8 to 60 characters pass, and a 7-character direccion
            // fails for clients, suppliers and employees.
            if (validartercerdir)
                RuleFor(ter => ter.direccion).Length(8, 60).When(ter => ter.escliente || ter.esproveedor || ter.esempleado ).WithMessage("Debe especificar una dirección mayor o igual a 8 caracteres");
            
            if (validarterctel)
            {
                RuleFor(ter => ter.telefono).NotEmpty().When(ter => ter.escliente).WithMessage("Debe especificar un teléfono para el cliente");
                // A client can trigger both telephone rules, e.g. a 6-character number fails
                // Length(7,22), while suppliers are checked only by this length rule.
                RuleFor(ter => ter.telefono).Length(7,22).When(ter => ter.escliente || ter.esproveedor).WithMessage("Debe especificar un número mayor o igual a 7 caracteres");
            }
            
            if (validartercerfechanac)                            
                RuleFor(ter => ter.nacio).NotNull().When(ter => ter.escliente).WithMessage("Debe especificar fecha de nacimiento del cliente");
            
        }

        private bool ValidarEspacioEnNombre(string nombre)
        {
            if (nombre != null && nombre.Contains(" "))               
                return false;
            else
                return true;
        }

    }
}
