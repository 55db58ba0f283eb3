-- Test data: an entity table tst_Customer with its metadata, users and roles, mail settings, letters and a resource.
create table tst_Customer (Customer_Pid nvarchar(50) not null primary key, Name nvarchar(200), City nvarchar(100), Email nvarchar(200),
  Code nvarchar(50), Manager nvarchar(50), Amount int, MoveRef nvarchar(50), Company_Fid int, createdBy_User_Fid nvarchar(50),
  createdDate datetime, modifiedBy_User_Fid nvarchar(50), modifiedDate datetime, OwnerUser_Fid nvarchar(50), IsLocked int);
insert into tbl_META_Entities (Entity_Pid, EntityName) values ('tst_Customer', 'Customer');
insert into tbl_META_FieldInfo (FieldInfo_Pid, TableName, FieldName, FieldType, DataType, LookupSource, LookupTable, IsRequired, SortOrder) values
  ('tst_Customer.Customer_Pid', 'tst_Customer', 'Customer_Pid', 'PrimaryKey', 'nvarchar', null, null, 0, 0),
  ('tst_Customer.Name', 'tst_Customer', 'Name', 'Text', 'nvarchar', null, null, 1, 1),
  ('tst_Customer.City', 'tst_Customer', 'City', 'Text', 'nvarchar', null, null, 0, 2),
  ('tst_Customer.Email', 'tst_Customer', 'Email', 'Text', 'nvarchar', null, null, 0, 3),
  ('tst_Customer.Code', 'tst_Customer', 'Code', 'Text', 'nvarchar', null, null, 0, 4),
  ('tst_Customer.Manager', 'tst_Customer', 'Manager', 'Lookup', 'nvarchar', 'table', 'tbl_SYS_Users', 0, 5),
  ('tst_Customer.Amount', 'tst_Customer', 'Amount', 'Number', 'int', null, null, 0, 6),
  ('tst_Customer.MoveRef', 'tst_Customer', 'MoveRef', 'Text', 'nvarchar', null, null, 0, 7);
insert into tbl_CORE_AutoCodes (Entity_Fid, FieldName, Prefix, NextNumber, Digits) values ('tst_Customer', 'Code', 'CU', 1, 4);
insert into tst_Customer (Customer_Pid, Name, City, Email, Manager, Amount, Company_Fid, OwnerUser_Fid, IsLocked) values
  ('C1', 'Asha Traders', 'Pune', 'asha@cust.test', 'U1', 10, 1, 'U1', 0),
  ('C2', 'Bala Stores', 'Pune', 'bala@cust.test', 'U2', 20, 1, 'U1', 0),
  ('C3', 'Chen Imports', 'Delhi', 'chen@cust.test', 'U1', 30, 1, 'U2', 0);

insert into tbl_SYS_Users (Users_Pid, UserName, FullName, Email, Company_Fid) values
  ('U1', 'usha', 'Usha One', 'u1@erp.test', 1), ('U2', 'vik', 'Vik Two', 'u2@erp.test', 1), ('U3', 'wen', 'Wen Three', 'u3@erp.test', 1),
  ('ADM', 'admin', 'Company Admin', 'admin@erp.test', 1), ('SA', 'root', 'Super Admin', 'sa@erp.test', 0);
insert into tbl_sys_userrole (UserRole_Pid, userRoleCode, userRoleName, Company_Fid) values ('R_A', 'A', 'Admin', 1), ('R_SA', 'SA', 'superadmin', 0), ('R_S', 'S', 'Sales', 1);
insert into tbl_sys_users_roleassignment (parent_key, child_key) values ('ADM', 'R_A'), ('SA', 'R_SA'), ('U1', 'R_S');

insert into tbl_CORE_EmailConfig (EmailConfig_Pid, ConfigCode, smtpserver, portno, isssl, loginuserid, loginpassword, emailid, Company_fid) values
  ('EC1', 'MAIN', '127.0.0.1', 25, 0, null, null, 'workflow@erp.test', 1);
insert into tbl_CORE_LetterTemplates (LetterTemplates_Pid, LetterName, LetterSubject, LetterBody, Company_fid) values
  ('T_APPROVE', 'Approval', 'Please decide, [CurrentDecisionTaker.FullName]', '<p>Record [QS.ID] waits for [CurrentDecisionTaker.UserName].</p>', 1),
  ('T_MERGE', 'Merge', '', 'Dear [tst_Customer.Name] of [tst_Customer.City]', 1),
  ('T_BATCH', 'Batch', 'Offer for [Customer.Name]', '<p>Hello [Customer.Name]</p>', 1);
insert into tbl_core_resources (Resources_Pid, ResourceName, ResourceData_Preview, ResourceData) values ('RES1', 'Price list', 'prices.csv', 0x612C620A312C32);

-- Related records: contacts are children of a customer, roles a multi-select field of users.
create table tst_Contact (Contact_Pid nvarchar(50) not null primary key, Customer_Fid nvarchar(50), ContactName nvarchar(200));
insert into tbl_META_Entities (Entity_Pid, EntityName) values ('tst_Contact', 'Contact'), ('tbl_sys_userrole', 'Roles');
insert into tbl_META_FieldInfo (FieldInfo_Pid, TableName, FieldName, FieldType, DataType, LookupSource, LookupTable) values
  ('tst_Contact.Contact_Pid', 'tst_Contact', 'Contact_Pid', 'PrimaryKey', 'nvarchar', null, null),
  ('tbl_sys_userrole.UserRole_Pid', 'tbl_sys_userrole', 'UserRole_Pid', 'PrimaryKey', 'nvarchar', null, null),
  ('tbl_SYS_Users.roleassignment', 'tbl_SYS_Users', 'roleassignment', 'MultiSelect', 'nvarchar', 'table', 'tbl_sys_userrole');
insert into tbl_meta_entityrelations (ParentTable, ChildTable, ChildFkField) values ('tst_Customer', 'tst_Contact', 'Customer_Fid');
insert into tst_Contact (Contact_Pid, Customer_Fid, ContactName) values ('K1', 'C1', 'Kiran'), ('K2', 'C1', 'Lata'), ('K3', 'C2', 'Mona');
insert into tbl_sys_userrole (UserRole_Pid, userRoleCode, userRoleName, Company_Fid) values ('R_B', 'B', 'Buyer', 1);
insert into tbl_sys_users_roleassignment (parent_key, child_key) values ('U1', 'R_B');
