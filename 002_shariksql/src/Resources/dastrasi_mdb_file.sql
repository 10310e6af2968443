-- Prelude of every statement that reads or writes an Access (.mdb) or Excel file from SQL Server
-- (Module_dataclass.ejraie_sql_in_mdb_file). The caller splits the text at lines reading GO, runs each batch
-- on its own and ignores errors (a user without sysadmin rights gets them here).
-- OPENROWSET/OPENDATASOURCE with the Microsoft.ACE.OLEDB.12.0 provider needs 'Ad Hoc Distributed Queries'
-- and the provider loaded in process; the Access Database Engine must be installed on the server.
EXEC sys.sp_configure N'show advanced options', 1;
GO
RECONFIGURE WITH OVERRIDE;
GO
EXEC sys.sp_configure N'Ad Hoc Distributed Queries', 1;
GO
RECONFIGURE WITH OVERRIDE;
GO
EXEC master.dbo.sp_MSset_oledb_prop N'Microsoft.ACE.OLEDB.12.0', N'AllowInProcess', 1;
GO
EXEC master.dbo.sp_MSset_oledb_prop N'Microsoft.ACE.OLEDB.12.0', N'DynamicParameters', 1;
GO
