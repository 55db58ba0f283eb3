-- Schema of the tables, procedures and function the workflow library (Erp.Common) and its entity engine use,
-- in their plainest working form, plus the metadata of the system entity tbl_SYS_Users.
-- Entity tables keep their key in <Name>_Pid and carry the system fields Company_Fid, createdBy_User_Fid, createdDate,
-- modifiedBy_User_Fid, modifiedDate, OwnerUser_Fid and IsLocked.

create table tbl_META_Entities (Entity_Pid nvarchar(128) not null primary key, EntityName nvarchar(200), GlobalEntity bit,
  AuditCompulsory bit, MarkForAudit bit, IsDeleted bit, IsDeactivated bit);
create table tbl_META_FieldInfo (FieldInfo_Pid nvarchar(260) not null primary key, TableName nvarchar(128) not null, FieldName nvarchar(128) not null,
  FieldType nvarchar(50), DataType nvarchar(50), LookupSource nvarchar(50), LookupTable nvarchar(128), IsRequired bit, SortOrder int,
  IsDeleted bit, IsDeactivated bit);
create table tbl_meta_entityrelations (EntityRelations_Pid int identity(1,1) primary key, ParentTable nvarchar(128), ChildTable nvarchar(128),
  ChildFkField nvarchar(128), IsDeleted bit, IsDeactivated bit);
create table tbl_meta_application (Application_Pid int identity(1,1) primary key, AppName nvarchar(200), IsDeleted bit, IsDeactivated bit);
create table tbl_meta_sessionentities (SessionEntity_Pid int identity(1,1) primary key, Application_fid int, Entity_Fid nvarchar(128),
  DisplayName nvarchar(200), SortOrder int, IsDeleted bit, IsDeactivated bit);
create table tbl_CORE_AutoCodes (AutoCodes_Pid int identity(1,1) primary key, Entity_Fid nvarchar(128), FieldName nvarchar(128),
  Prefix nvarchar(50), NextNumber int, Digits int);

create table tbl_SYS_Users (Users_Pid nvarchar(50) not null primary key, UserName nvarchar(100), FullName nvarchar(200), Email nvarchar(200),
  Company_Fid int, createdBy_User_Fid nvarchar(50), createdDate datetime, modifiedBy_User_Fid nvarchar(50), modifiedDate datetime,
  OwnerUser_Fid nvarchar(50), IsLocked int, IsDeleted bit, IsDeactivated bit);
create table tbl_sys_userrole (UserRole_Pid nvarchar(50) not null primary key, userRoleCode nvarchar(20), userRoleName nvarchar(100), Company_Fid int);
create table tbl_sys_users_roleassignment (RoleAssignment_Pid int identity(1,1) primary key, parent_key nvarchar(50), child_key nvarchar(50));
create table tbl_SYS_PermissionList (Permission_Pid int identity(1,1) primary key, PermissionKey nvarchar(200), IsSetting bit, IsDeleted bit, IsDeactivated bit);
create table tbl_SYS_PermissionData (PermissionData_Pid int identity(1,1) primary key, Permission_Fid int, RecordID nvarchar(50),
  PermissionCategory nvarchar(50), PermissionValue nvarchar(max));
create table tbl_sys_auditentities (AuditEntities_Pid int identity(1,1) primary key, Entity_Fid nvarchar(128));

create table tbl_CORE_Workflows (Workflow_Pid nvarchar(50) not null primary key, Company_fid int, WorkflowCode nvarchar(100), WorkflowName nvarchar(200),
  WorkflowType nvarchar(50), Entity_Fid nvarchar(128), TriggerOn nvarchar(100), WorkflowXaml nvarchar(max), DialogWFBoundToEntity bit,
  IsDeleted bit, IsDeactivated bit);
create table tbl_CORE_WorkflowInstances (WorkflowInstances_Pid int identity(1,1) primary key, WFID nvarchar(50), Workflow_Fid nvarchar(50),
  Company_fid int, Entity_Fid nvarchar(128), RecordID nvarchar(50), User_Fid nvarchar(50), TriggerCause nvarchar(20), ParentWFID nvarchar(50),
  Status nvarchar(20), ErrorMessage nvarchar(max), CreationDate datetime, CompletionDate datetime, CurrentStage nvarchar(200),
  StageID nvarchar(100), CurrentDecisionGUID nvarchar(100));
create table tbl_CORE_WorkflowDecisions (WorkflowDecisions_Pid int identity(1,1) primary key, WFID nvarchar(50), CreationDate datetime,
  DecisionGUID nvarchar(100), DecisionData varbinary(max), CurrentStage nvarchar(200), StageID nvarchar(100), DecisionTaken bit,
  DecisionResult nvarchar(200));
create table tbl_CORE_Workflow_Receivers (Workflow_Receivers_Pid int identity(1,1) primary key, WFID nvarchar(50), DecisionGUID nvarchar(100),
  User_Fid nvarchar(50), SentDate datetime, MailLog_fid int, IsFailSafeUser bit, DecisionTaken bit, DecisionResult nvarchar(200),
  DecisionResultText nvarchar(200), DecisionDate datetime);
create table tbl_CORE_workflowaction (workflowaction_pid nvarchar(50) not null primary key, company_fid int, Status nvarchar(100),
  actionby nvarchar(50), actiondate datetime, remarks nvarchar(max), wfid nvarchar(50), entityid nvarchar(128), referenceid nvarchar(50),
  tag1 nvarchar(200), tag2 nvarchar(200), createdDate datetime, createdBy_User_Fid nvarchar(50));
create table tbl_CORE_Notifications (Notifications_Pid int identity(1,1) primary key, User_fid nvarchar(50), CreationDate datetime,
  NotificationTitle nvarchar(400), NotificationMessage nvarchar(max), NotificationImage nvarchar(400), NotificationAction nvarchar(max),
  NotificationColor nvarchar(50), ExpiryMode nvarchar(100), DisplayDate datetime, company_fid int, IsRead bit);
create table tbl_CORE_LetterTemplates (LetterTemplates_Pid nvarchar(50) not null primary key, LetterName nvarchar(200),
  LetterSubject nvarchar(max), LetterBody nvarchar(max), Company_fid int);
create table tbl_CORE_EmailConfig (EmailConfig_Pid nvarchar(50) not null primary key, ConfigCode nvarchar(100), smtpserver nvarchar(200),
  portno int, isssl bit, loginuserid nvarchar(200), loginpassword nvarchar(400), emailid nvarchar(200), Company_fid int);
create table tbl_CORE_MailLog (MailLog_Pid int identity(1,1) primary key, Company_fid int, CreationDate datetime, EmailConfig_Fid nvarchar(50),
  EmailFrom nvarchar(400), EmailTo nvarchar(max), EmailCc nvarchar(max), EmailBCc nvarchar(max), EmailSubject nvarchar(max),
  EmailBody nvarchar(max), Attachments nvarchar(max), EmailSent bit, EmailSentDate datetime, EmailError bit, EmailErrorMessage nvarchar(max));
create table tbl_core_resources (Resources_Pid nvarchar(50) not null primary key, ResourceName nvarchar(200),
  ResourceData_Preview nvarchar(400), ResourceData varbinary(max));
GO

-- The key column of an entity table, from the metadata.
create function dbo.GetPrimaryKeyName (@EntityName nvarchar(128)) returns nvarchar(128)
as
begin
  return (select top 1 FieldName from tbl_META_FieldInfo where TableName = @EntityName and FieldType = 'PrimaryKey' and isnull(IsDeleted,0) = 0);
end
GO

-- One record of an entity, with its key column and entity names.
create procedure GetEntityData @EntityName nvarchar(128), @RecordID nvarchar(50)
as
begin
  declare @pk nvarchar(128) = dbo.GetPrimaryKeyName(@EntityName);
  declare @sql nvarchar(max) = N'select *, @pk as __pidColumn, @EntityName as __entityName from ' + quotename(@EntityName)
    + N' where ' + quotename(@pk) + N' = @RecordID';
  exec sp_executesql @sql, N'@RecordID nvarchar(50), @pk nvarchar(128), @EntityName nvarchar(128)', @RecordID = @RecordID, @pk = @pk, @EntityName = @EntityName;
end
GO

-- The record a lookup field of a record points to.
create procedure GetRelatedEntityData @EntityName nvarchar(128), @FieldName nvarchar(128), @RecordID nvarchar(50)
as
begin
  declare @target nvarchar(128) = (select top 1 LookupTable from tbl_META_FieldInfo where TableName = @EntityName and FieldName = @FieldName);
  declare @pk nvarchar(128) = dbo.GetPrimaryKeyName(@EntityName);
  declare @tpk nvarchar(128) = dbo.GetPrimaryKeyName(@target);
  declare @sql nvarchar(max) = N'select t.*, @tpk as __pidColumn, @target as __entityName from ' + quotename(@target) + N' t join '
    + quotename(@EntityName) + N' s on t.' + quotename(@tpk) + N' = s.' + quotename(@FieldName) + N' where s.' + quotename(@pk) + N' = @RecordID';
  exec sp_executesql @sql, N'@RecordID nvarchar(50), @tpk nvarchar(128), @target nvarchar(128)', @RecordID = @RecordID, @tpk = @tpk, @target = @target;
end
GO

-- The child records of a record, through tbl_meta_entityrelations.
create procedure GetChildEntityData @EntityName nvarchar(128), @ChildEntity nvarchar(128), @RecordID nvarchar(50)
as
begin
  declare @fk nvarchar(128) = (select top 1 ChildFkField from tbl_meta_entityrelations where ParentTable = @EntityName and ChildTable = @ChildEntity
    and isnull(IsDeleted,0) = 0 and isnull(IsDeactivated,0) = 0);
  declare @cpk nvarchar(128) = dbo.GetPrimaryKeyName(@ChildEntity);
  declare @sql nvarchar(max) = N'select *, @cpk as __pidColumn, @ChildEntity as __entityName from ' + quotename(@ChildEntity)
    + N' where ' + quotename(@fk) + N' = @RecordID';
  exec sp_executesql @sql, N'@RecordID nvarchar(50), @cpk nvarchar(128), @ChildEntity nvarchar(128)', @RecordID = @RecordID, @cpk = @cpk, @ChildEntity = @ChildEntity;
end
GO

-- The records a multi-select field holds: link table <entity>_<field> (parent_key, child_key), target entity its LookupTable.
create procedure GetEntityMultiSelect @EntityName nvarchar(128), @FieldName nvarchar(128), @RecordID nvarchar(50)
as
begin
  declare @target nvarchar(128) = (select top 1 LookupTable from tbl_META_FieldInfo where TableName = @EntityName and FieldName = @FieldName);
  declare @tpk nvarchar(128) = dbo.GetPrimaryKeyName(@target);
  declare @sql nvarchar(max) = N'select @target as entity_key, child_key, @tpk as pk from ' + quotename(@EntityName + '_' + @FieldName)
    + N' where parent_key = @RecordID';
  exec sp_executesql @sql, N'@RecordID nvarchar(50), @target nvarchar(128), @tpk nvarchar(128)', @RecordID = @RecordID, @target = @target, @tpk = @tpk;
end
GO

insert into tbl_META_Entities (Entity_Pid, EntityName, GlobalEntity) values ('tbl_SYS_Users', 'Users', 1);
insert into tbl_META_FieldInfo (FieldInfo_Pid, TableName, FieldName, FieldType, DataType, SortOrder) values
  ('tbl_SYS_Users.Users_Pid', 'tbl_SYS_Users', 'Users_Pid', 'PrimaryKey', 'nvarchar', 0),
  ('tbl_SYS_Users.UserName', 'tbl_SYS_Users', 'UserName', 'Text', 'nvarchar', 1),
  ('tbl_SYS_Users.FullName', 'tbl_SYS_Users', 'FullName', 'Text', 'nvarchar', 2),
  ('tbl_SYS_Users.Email', 'tbl_SYS_Users', 'Email', 'Text', 'nvarchar', 3);
GO
