/*
 * Holds application and per-user context for the ERP workflows: install paths and URLs, company
 * and user IDs, workflow status text, and database lookups loaded on first use. User permission
 * rows, role keys, application settings and entity metadata are each queried through MSDataTier on
 * first request and kept in NonSerialized fields, so a deserialized copy reloads them on demand.
 * Each lookup has an ActivityContext overload that gets the database configuration from the
 * workflow context and calls the IDBConfiguration overload. Setting CurrentUserID clears the
 * user-dependent caches, the metadata cache is dropped when the connection string changes, and
 * CopyTo shares the caches with another instance.
 */
using System;
using HelperLib;
using HelperLib.DAL;
using HelperLib.Data;
using HelperLib.Extensions;
using ErpModel;
using ErpModel.Model;
using System.IO;
using System.Web;
using System.Xml.Linq;
using System.Security.Cryptography;
using System.Linq;
using System.Collections.Generic;
using HelperLib.Conversion;
using System.Diagnostics;
using System.Web.Routing;
using System.Reflection;

using System.Activities;
using Erp.Common.Workflow.Core;

namespace Erp.Common
{
  [Serializable]
  public class ApplicationInfo
  {
    /// <summary>
    /// Stays empty until the getter fills it from HttpRuntime; a value set explicitly is kept.
    /// </summary>
    private String _InstallDirectory = "";
    public string InstallDirectory
    {
      get
      {
        // Any exception from the runtime lookup is swallowed and the stored value is left as it
        // was, so the getter never throws.
        try
        {
            if (HelperLib.Extensions.BaseExtensions.IsBlank(this._InstallDirectory))
            this._InstallDirectory = HttpRuntime.AppDomainAppPath;
        }
        catch
        {
        }
        return this._InstallDirectory;
      }
      set
      {
        this._InstallDirectory = value;
      }
    }

    public string AbsoluteUrl;
    public int CompanyID;
    public string WFStage;
    public string WFMessage;
    public string DebugMessage;

    /// <summary>
    /// Excluded from serialization, so a deserialized copy has it null.
    /// </summary>
    [NonSerialized]
    public string ProcessingID;

    /// <summary>
    /// Path.Combine adds the separator, so InstallDirectory may end with or without one.
    /// </summary>
    public string StorageDirectory
    {
      get
      {
        return System.IO.Path.Combine(this.InstallDirectory, "Store");
      }
    }

    public string StorageUrl
    {
        // Spaces and slashes are trimmed from both ends first, so 'host/app/ ' and 'host/app' both
        // give 'host/app/Store'.
        get
        {return this.AbsoluteUrl.Trim(new char[] { ' ', '/' }) + "/Store"; }
    }

    public string TempDirectory
    {
      get
      {
        return System.IO.Path.Combine(this.InstallDirectory, "temp");
      }
    }

    private string _CurrentUserID;
    public string CurrentUserID
    {
      get
      {
        return _CurrentUserID ;
      }
      set
      {
        // A new user clears the user-setting and role caches so the next lookup queries for that
        // user; the metadata and app-setting caches don't depend on the user and are kept.
        _CurrentUserID = value;
        _ltUserSetting = null;
        _userRoles = null;
      }
    }
    [NonSerialized]
    private LiteTable _ltUserSetting;
    public HelperLib.Data.LiteTable DtUserSettings(ActivityContext context)
    {
        return DtUserSettings(Util.GetDbCfg(context), this.CurrentUserID);
    }

    /// <summary>
    /// Only CurrentUserID is cached. With CurrentUserID 'u1', a call for 'u2' runs the query every
    /// time and returns the result without storing it, while a later call for 'u1' still gets the
    /// stored table. The cache is not keyed on cfg, so once loaded, another configuration gets the
    /// same rows.
    /// </summary>
    public HelperLib.Data.LiteTable DtUserSettings(IDBConfiguration cfg,string userId)
    {
        if ((_ltUserSetting == null)|| userId != this.CurrentUserID )
      {
        MSDataTier dtr = new MSDataTier(cfg);
        Dictionary<string, object> _params = new Dictionary<string, object>();
        _params["@userID"] = userId;
        _params["@companyID"] = this.CompanyID;
        // Active, undeleted permission rows that apply to the user, to this CompanyID, or to any
        // role assigned to the user; CompanyID is cast to varchar to match RecordID.
        String sql = @"select * from tbl_SYS_PermissionList join tbl_SYS_PermissionData on Permission_Fid=Permission_pid 
                        where  isnull(IsDeactivated,0)=0 and isnull(IsDeleted,0)=0 and 
                        ((RecordID=@userID and PermissionCategory='User') or
                        (RecordID=cast(@companyID as varchar(50)) and PermissionCategory='Company') or
                        (RecordID in (select UserRole_pid from tbl_sys_userrole join tbl_sys_users_roleassignment on child_key=UserRole_Pid
                            where  parent_key=@userID) and PermissionCategory='Role'));";

        if (userId == this.CurrentUserID)
        {
          _ltUserSetting = dtr.GetLiteTable(sql, _params);
        }
        else
        {
          return dtr.GetLiteTable(sql, _params);
        }
     }
      return _ltUserSetting ;
    }

    [NonSerialized]
    private String _userRoles;

    public string UserRoles(ActivityContext context)
    {
        return UserRoles(Util.GetDbCfg(context));
    }

    /// <summary>
    /// Returns the user's role keys joined with commas, loaded once until CurrentUserID changes; a
    /// later cfg is ignored once loaded.
    /// </summary>
    public string UserRoles(IDBConfiguration cfg)
    {
      if (_userRoles.IsBlank() )
      {
        MSDataTier dtr = new MSDataTier(cfg);
        Dictionary<string, object> _params = new Dictionary<string, object>();
        _params["@userID"] = this.CurrentUserID;
        String sql = " select child_key from  tbl_sys_users_roleassignment where  parent_key=@userID";

          _userRoles = dtr.GetCsvResult(sql,_params,false,false,",");
          if(_userRoles.IsBlank())
          {
              // With no roles the quoted '-99' is stored; it is non-blank, so the query is not
              // repeated on the next call.
              _userRoles = "'-99'";
          }
      }
      return _userRoles;
    }

    [NonSerialized]
    private LiteTable _ltAppSetting;
    public LiteTable GetAppSettings(ActivityContext context)
    {
         return GetAppSettings(Util.GetDbCfg(context));
    }

    /// <summary>
    /// Active, undeleted Application and Module rows flagged IsSetting, loaded once per instance;
    /// no shown code clears this cache, so a later cfg is ignored.
    /// </summary>
    public LiteTable GetAppSettings(IDBConfiguration cfg)
    {
      if (_ltAppSetting == null)
      {
        MSDataTier dtr = new MSDataTier(cfg);
        String sql = @"select * from tbl_SYS_PermissionList join tbl_SYS_PermissionData on Permission_Fid=Permission_pid 
                        where  isnull(IsDeactivated,0)=0 and isnull(IsDeleted,0)=0 and PermissionCategory in ('Application','Module')
                        and isnull(IsSetting,0)=1
                            ";
        _ltAppSetting = dtr.GetLiteTable(sql);
      }
      return _ltAppSetting;
    }
    #region Access to Meta data

    [NonSerialized]
    private LiteSet _metaData;

    /// <summary>
    /// Connection string the metadata was loaded from, used to spot when cfg points at another
    /// database.
    /// </summary>
    [NonSerialized]
    string _cstr;

    public LiteSet GetMetaData(ActivityContext context)
    {
        return GetMetaData(Util.GetDbCfg(context),Util.GetWFEntityID(context));
    }

    /// <summary>
    /// The set is cached per connection string, not per entity. On the first call _cstr is blank,
    /// so nothing is dropped; a later call with another ConnString drops the set and reloads it.
    /// entityID is passed to M_Ui.AddDefaultRecords on every call, whether the set came from the
    /// cache or not.
    /// </summary>
    public LiteSet GetMetaData(IDBConfiguration cfg,string entityID)
    {
      if (!(_cstr.IsBlank() || _cstr == cfg.ConnString)) //If Connection string has changed then reload set.
      {
        _metaData = null;
      }
      _cstr = cfg.ConnString;
      if (_metaData == null)
      {
        MSDataTier dtr = new MSDataTier(cfg);
        // Five result tables: active entities with their primary-key field and an enableaudit
        // flag; field definitions with PKField, LookupGlobalEntity and hasAutoCode added;
        // relations with the child table's key field; all auto codes; and session entities ordered
        // by application. enableaudit is 1 when AuditCompulsory is set, else 0 when MarkForAudit
        // is set or an audit entry exists, else 1.
        String sql = @"--[tbl_META_Entities]
                            select tbl_META_Entities.*,fieldinfo_pid,fieldname,0 as _sort, 
                            (case when isnull(AuditCompulsory,0)=1 then 1 when isnull(MarkForAudit,0)=1 then 0 when exists (select top 1 1 from tbl_sys_auditentities t1 where t1.Entity_Fid=entity_pid) then 0 else 1 end) as enableaudit
                            from tbl_META_Entities join tbl_META_FieldInfo on tbl_META_FieldInfo.TableName=entity_pid and  fieldType ='PrimaryKey'
                            where isnull(tbl_META_Entities.isdeleted,0)=0 and isnull(tbl_META_Entities.IsDeactivated,0)=0;
                            --[tbl_meta_fieldinfo]
                            select *
                            ,(select top 1 isnull(FieldName,'') from tbl_META_FieldInfo  as tbl where tbl.TableName =tbl_META_FieldInfo.TableName and  tbl.fieldType ='PrimaryKey') as PKField
                            ,(case when isnull(LookupSource,'')='table' then (select top 1 cast(GlobalEntity as int) from tbl_meta_entities where entity_Pid=LookupTable ) else 0 end) as LookupGlobalEntity
                            ,(select top 1 1 from tbl_CORE_AutoCodes tbl where tbl.Entity_Fid=tbl_META_FieldInfo.TableName and tbl.FieldName=tbl_META_FieldInfo.FieldName) as hasAutoCode
                            ,'' as FieldPermissons
                            from tbl_meta_fieldinfo 
                            where isnull(tbl_meta_fieldinfo.isdeleted,0)=0 and isnull(tbl_meta_fieldinfo.IsDeactivated,0)=0
                            order by tablename,isnull(SortOrder,0);
                            --[tbl_meta_entityrelations]
                            select *,fieldName as  ChildPKField from tbl_meta_entityrelations
                            left join tbl_META_FieldInfo on tbl_META_FieldInfo.TableName=childtable and  fieldType ='PrimaryKey'
                            where isnull(tbl_meta_entityrelations.isdeleted,0)=0 and isnull(tbl_meta_entityrelations.IsDeactivated,0)=0;
                            --[tbl_CORE_AutoCodes]
                            select * from tbl_CORE_AutoCodes
                            --[tbl_meta_sessionentities]
                            select SessionEntity_Pid,Entity_Fid , fieldname as PkField,t1.displayname as SessionName
                            from tbl_meta_sessionentities t1 join tbl_meta_application t2 on Application_Pid=t1.Application_fid 
                            join tbl_meta_entities t3 on Entity_Fid=Entity_Pid 
                            join tbl_META_FieldInfo t4 on t4.TableName=t3.entity_pid and  t4.fieldType ='PrimaryKey'
                            where isnull(t1.isdeleted,0)=0 and  isnull(t1.IsDeactivated,0)=0 and isnull(t2.isdeleted,0)=0 and  
                            isnull(t2.IsDeactivated,0)=0 and isnull(t3.isdeleted,0)=0 and  isnull(t3.IsDeactivated,0)=0 
                            order by AppName,isnull(t1.sortorder,0),t1.SessionEntity_Pid;
                            ";

        _metaData = dtr.GetLiteSet(sql);
        // The tables are indexed by the names in the bracketed markers of the SQL, so renaming a
        // marker or key column breaks these lines.
        _metaData.Tables["tbl_META_Entities"].PrimaryKey = new LiteColumn[] { _metaData.Tables["tbl_META_Entities"].Columns["entity_Pid"] };
        _metaData.Tables["tbl_meta_fieldinfo"].PrimaryKey = new LiteColumn[] { _metaData.Tables["tbl_meta_fieldinfo"].Columns["FieldInfo_Pid"] };
        _metaData.Tables["tbl_meta_sessionentities"].PrimaryKey = new LiteColumn[] { _metaData.Tables["tbl_meta_sessionentities"].Columns["SessionEntity_Pid"] };
      }
      M_Ui.AddDefaultRecords(entityID, _metaData);
      return _metaData;
    }
    #endregion

    /// <summary>
    /// Copies settings and shares the cached tables by reference. CurrentUserID goes through its
    /// setter, which clears app's user caches, before those caches are copied; copying them first
    /// would wipe them. _ltAppSetting and _cstr are not copied, so app loads its own app settings,
    /// and its next GetMetaData call records the connection string without dropping the shared set.
    /// </summary>
    public void CopyTo(ApplicationInfo app)
    {

      app.InstallDirectory = this.InstallDirectory;
      app.AbsoluteUrl = this.AbsoluteUrl;
      app.CompanyID = this.CompanyID;
      app.CurrentUserID = this.CurrentUserID;


      app._metaData = this._metaData;
      app._ltUserSetting = _ltUserSetting;
      app._metaData = _metaData;
      app._ltUserSetting = _ltUserSetting;
      app._userRoles = _userRoles;
    }
  }
}
