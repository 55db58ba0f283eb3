 /*
  * Holds a company code, server, user and password as settable strings, each backed by its own
  * private field.
  */
 namespace ERP.DAL
{
    public class DatosConexion
    {
        string _codigoempresa, _servidor, _Usuario, _Pw;

        public string Empresa { get => _codigoempresa; set => _codigoempresa = value; }
        public string Servidor { get => _servidor; set => _servidor = value; }
        public string Usuario { get => _Usuario; set => _Usuario = value; }
        public string Pw { get => _Pw; set => _Pw = value; }

    }
}
