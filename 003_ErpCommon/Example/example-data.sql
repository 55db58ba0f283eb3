-- Data for the host example: two users of company 1 and an administrator.
insert into tbl_SYS_Users (Users_Pid, UserName, FullName, Email, Company_Fid, OwnerUser_Fid, IsLocked) values
  ('ADM', 'admin', 'Company Admin', 'admin@example.test', 1, 'ADM', 0),
  ('U1', 'usha', 'Usha One', 'u1@example.test', 1, 'U1', 0),
  ('U2', 'vik', 'Vik Two', 'u2@example.test', 1, 'U2', 0);
