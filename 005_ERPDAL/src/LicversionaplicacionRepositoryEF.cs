/*
 * Reads and generates application versions made of four numeric parts. GetVersionappResult lists
 * one application's versions at or above a given version, taking the application name from
 * enumeracion. CreateNextVersions finds the current highest version, then queues and saves the
 * versions that follow it.
 */
using ERP.DAL.Repositories;
using ERP.DAL.Utils;
using ERP.Entities;
using ERP.Entities.Results;
using System.Linq;
using System;
using System.Collections.Generic;
using ERP.Entities.DTO.Licensing;

namespace ERP.DAL;

public class LicversionaplicacionRepositoryEF : RepositoryEF<licversionaplicacion>
{
    public LicversionaplicacionRepositoryEF(UnitOfWorkEF uow)
        : base(uow)
    {
    }

    public List<versionapp_Result> GetVersionappResult(int aplicacion, 
        int vmayor, int vmenor, int vcompilacion, int vrevision)
    {
        var lstResult = (from v in DC.licversionaplicacion
                         join en in DC.enumeracion.Where(t => t.tipoenum == "Applications") on v.aplicacion equals en.idenum
                         where v.aplicacion == aplicacion
                && v.vmayor >= vmayor
                && v.vmenor >= vmenor
                && v.vcompilacion >= vcompilacion
                && v.vrevision >= vrevision
                         select new versionapp_Result()
                         {
                             id = v.id,
                             nomaplicacion = en.descripcion,
                             aplicacion = v.aplicacion,
                             vmayor = v.vmayor,
                             vmenor = v.vmenor,
                             vrevision = v.vrevision,
                             versioncompleta = v.vmayor + "." + v.vmenor + "." + v.vcompilacion + "." + v.vrevision,
                         }
                        ).ToList();

        return lstResult;
    }

    public void CreateNextVersions(int aplicacion, int nversiones = 1)
    {
        int maxVmayor = 0, maxVmenor = 0, maxVCompilacion = 0, maxVrevision = 0;

        // The highest version is found part by part: the largest vmayor, then the largest vmenor
        // under it, and so on. At least one row for the application must exist, because Max over
        // no rows throws.
        maxVmayor = DC.licversionaplicacion.Where(vp => vp.aplicacion == aplicacion).Max(vp => vp.vmayor);
        var mxVersionApp = DC.licversionaplicacion.Where(vp => vp.aplicacion == aplicacion && vp.vmayor == maxVmayor).ToList();

        maxVmenor = mxVersionApp.Max(vp => vp.vmenor);
        maxVCompilacion = DC.licversionaplicacion.Where(vp => vp.aplicacion == aplicacion && vp.vmayor == maxVmayor && vp.vmenor == maxVmenor).Max(vp => vp.vcompilacion);
        maxVrevision = DC.licversionaplicacion.Where(vp => vp.aplicacion == aplicacion && vp.vmayor == maxVmayor && vp.vmenor == maxVmenor && vp.vcompilacion == maxVCompilacion).ToList().Max(vp => vp.vrevision);


        for (int i = 1; i <= nversiones; i++)
        {
            if (maxVrevision != 0)
            {
                maxVrevision += 1;
                // A revision past 999999 resets to zero and adds one to vmenor. The zero revision
                // then also raises the compilation part below.
                if (maxVrevision > 999999)
                {
                    maxVmenor += 1;
                    maxVrevision = 0;
                }
            }
            if (maxVrevision == 0)
            {
                maxVCompilacion += 1;
            }

            // Compilation and minor parts are capped at 999999. Passing the cap resets the part to
            // zero and adds one to vmenor or vmayor respectively.
            if (maxVCompilacion > 999999)
            {
                maxVmenor += 1;
                maxVCompilacion = 0;
            }

            if (maxVmenor > 999999)
            {
                maxVmayor += 1;
                maxVmenor = 0;
            }

            var newLicVersionApp = new licversionaplicacion()
            {
                aplicacion = aplicacion,
                vmayor = maxVmayor,
                vmenor = maxVmenor,
                vcompilacion = maxVCompilacion,
                vrevision = maxVrevision,
            };

            this.Add(newLicVersionApp);
        }

        // All queued rows are saved in one call after the loop. Any failure is rethrown as
        // ApplicationException, with the original exception kept as the inner exception.
        try
        {
            BulkSaveChanges(false);
        }
        catch(Exception ex)
        {
            throw new ApplicationException("Error guardando nuevas versiones sugeridas", ex);
        }
    }
}
