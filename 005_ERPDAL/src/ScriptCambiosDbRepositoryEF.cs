/*
 * Lists database change scripts, optionally from a minimum database version upward, as search
 * results that carry the major, minor and revision numbers of the linked application version.
 */
using AutoMapper;
using AutoMapper.QueryableExtensions;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public class ScriptCambiosDbRepositoryEF:RepositoryEF<scriptcambiosdb>
    {
        public ScriptCambiosDbRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public async Task<List<SearchScriptCambiosDbResult>> SearchScriptDb(int? filterVersionDbGreaterThanOrEqualTo= null)
        {
            // The mapping configuration is built again on each call, and the three version fields
            // are read from the licversionaplicacion navigation.
            var searchCustomerConfig = new MapperConfiguration(cfg => {
                cfg.CreateMap<scriptcambiosdb, SearchScriptCambiosDbResult>()
                .ForMember(rsl => rsl.vmayorversionapp, conf2 => conf2.MapFrom(scri => scri.licversionaplicacion.vmayor))
                .ForMember(rsl => rsl.vmenorversionapp, conf2 => conf2.MapFrom(scri => scri.licversionaplicacion.vmenor))
                .ForMember(rsl => rsl.vrevisionversionapp, conf2 => conf2.MapFrom(scri => scri.licversionaplicacion.vrevision));
            });
            var mapperr = searchCustomerConfig.CreateMapper();

            // A null filter keeps every row through the second test; a filter of 5 keeps rows
            // whose versiondb is 5 or higher.
            var query=this.UOW.scriptcambiosdbRepo.GetQuery().Where(scri => scri.versiondb >= filterVersionDbGreaterThanOrEqualTo | filterVersionDbGreaterThanOrEqualTo==null);
            // ProjectTo turns the mapping into the query's select, so the projection runs in the
            // database.
            return await mapperr.ProjectTo<SearchScriptCambiosDbResult>(query).ToListAsync();
        }
    }
}
