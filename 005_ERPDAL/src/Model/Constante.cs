namespace ERP.Constants
{
    /// <summary>Valor codificado de una lista fija (código guardado en la base de datos y nombre para mostrar).</summary>
    public class Constante
    {
        public Constante(string codigo, string nombre)
        {
            Codigo = codigo;
            Nombre = nombre;
        }

        public string Codigo { get; }

        public string Nombre { get; }

        /// <summary>Grupo u orden del valor dentro de la lista.</summary>
        public string Grupo { get; init; }

        public override string ToString() => Codigo;
    }

    public static class ConstantsHelper
    {
        /// <summary>Los valores de una enumeración con su nombre.</summary>
        public static Dictionary<T, string> GetDiccionario<T>() where T : struct, Enum
            => Enum.GetValues<T>().ToDictionary(v => v, v => v.ToString());
    }
}

namespace ERP.Constants
{
    /// <summary>Lista de los valores de una constante; se indexa por posición o por código.</summary>
    public class ConstantesColeccion<T> : List<T> where T : Constante
    {
        public T this[string codigo] => Find(c => c.Codigo == codigo);
    }

    /// <summary>Clase de comprobante (tipo de documento contable) y sus propiedades.</summary>
    public class ClaseComprobante : Constante
    {
        public ClaseComprobante(string codigo, string nombre)
            : base(codigo, nombre)
        {
        }

        public string Clasedoc => Codigo;

        /// <summary>Aplicaciones (separadas por coma) que usan la clase.</summary>
        public string Aplicaciones { get; init; } = string.Empty;

        /// <summary>1 entrada, -1 salida, 0 no mueve inventario.</summary>
        public int Afectainventario { get; init; }

        public bool Inventariable => Afectainventario != 0;

        /// <summary>La clase incrementa el inventario (entradas).</summary>
        public bool incrinv => Afectainventario > 0;
    }
}
