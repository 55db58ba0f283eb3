/*
 * Replaces the user connection string in application settings and saves it, wrapping any failure
 * in one exception.
 */
using System;



namespace ERP.DAL
{
    public class CambiarCS
    {


        public static void CambiarConexion(string StringConnect)
        {
            try
            {
                ERP.DAL.Properties.Settings.Default.gestionConnectionStringUser = StringConnect;
                Properties.Settings.Default.Save();                
            }
            catch (System.Exception ex)
            {

                // The caught exception is kept as InnerException, so the cause of the failure is
                // not lost.
                throw new Exception("Error confirmando usuario y clave en la configuración", ex);

            }

        }





    }//fIN CLASS
}
