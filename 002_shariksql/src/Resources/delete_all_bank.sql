-- Wipe all data of every fiscal year (Sharik_MainWindows.keydown, delete_all_record, behind the super-user password).
-- The caller splits the text at lines reading GO and runs each batch on its own.
-- Documents, vouchers, payroll and the work tables go; the settings (options), users and permissions,
-- the chart of accounts, detail accounts, persons, items and reference tables stay.
SET NOCOUNT ON;
GO
IF OBJECT_ID(N'dbo.hesab_asnad_auto', N'U') IS NOT NULL DELETE FROM dbo.hesab_asnad_auto;
GO
IF OBJECT_ID(N'dbo.javaher_sang', N'U') IS NOT NULL DELETE FROM dbo.javaher_sang;
GO
IF OBJECT_ID(N'dbo.javaher', N'U') IS NOT NULL DELETE FROM dbo.javaher;
GO
IF OBJECT_ID(N'dbo.frosh', N'U') IS NOT NULL DELETE FROM dbo.frosh;
GO
IF OBJECT_ID(N'dbo.frosh_del', N'U') IS NOT NULL DELETE FROM dbo.frosh_del;
GO
IF OBJECT_ID(N'dbo.frosh_kol', N'U') IS NOT NULL DELETE FROM dbo.frosh_kol;
GO
IF OBJECT_ID(N'dbo.kharid', N'U') IS NOT NULL DELETE FROM dbo.kharid;
GO
IF OBJECT_ID(N'dbo.daryaft', N'U') IS NOT NULL DELETE FROM dbo.daryaft;
GO
IF OBJECT_ID(N'dbo.pardakht', N'U') IS NOT NULL DELETE FROM dbo.pardakht;
GO
IF OBJECT_ID(N'dbo.tasvihe', N'U') IS NOT NULL DELETE FROM dbo.tasvihe;
GO
IF OBJECT_ID(N'dbo.tasfieh_factor', N'U') IS NOT NULL DELETE FROM dbo.tasfieh_factor;
GO
IF OBJECT_ID(N'dbo.hesab_aghsati', N'U') IS NOT NULL DELETE FROM dbo.hesab_aghsati;
GO
IF OBJECT_ID(N'dbo.sefaresh', N'U') IS NOT NULL DELETE FROM dbo.sefaresh;
GO
IF OBJECT_ID(N'dbo.frosh_kharid_sayer', N'U') IS NOT NULL DELETE FROM dbo.frosh_kharid_sayer;
GO
IF OBJECT_ID(N'dbo.tabdili', N'U') IS NOT NULL DELETE FROM dbo.tabdili;
GO
IF OBJECT_ID(N'dbo.tabdili_tolid', N'U') IS NOT NULL DELETE FROM dbo.tabdili_tolid;
GO
IF OBJECT_ID(N'dbo.tolid_part', N'U') IS NOT NULL DELETE FROM dbo.tolid_part;
GO
IF OBJECT_ID(N'dbo.tolid_hazineh', N'U') IS NOT NULL DELETE FROM dbo.tolid_hazineh;
GO
IF OBJECT_ID(N'dbo.zarib_hazineh_in_kala', N'U') IS NOT NULL DELETE FROM dbo.zarib_hazineh_in_kala;
GO
IF OBJECT_ID(N'dbo.amval', N'U') IS NOT NULL DELETE FROM dbo.amval;
GO
IF OBJECT_ID(N'dbo.hoghogh_ahkam', N'U') IS NOT NULL DELETE FROM dbo.hoghogh_ahkam;
GO
IF OBJECT_ID(N'dbo.hoghogh_karkard', N'U') IS NOT NULL DELETE FROM dbo.hoghogh_karkard;
GO
IF OBJECT_ID(N'dbo.hoghogh_vam', N'U') IS NOT NULL DELETE FROM dbo.hoghogh_vam;
GO
IF OBJECT_ID(N'dbo.trazo', N'U') IS NOT NULL DELETE FROM dbo.trazo;
GO
IF OBJECT_ID(N'dbo.bors', N'U') IS NOT NULL DELETE FROM dbo.bors;
GO
IF OBJECT_ID(N'dbo.yaddasht', N'U') IS NOT NULL DELETE FROM dbo.yaddasht;
GO
IF OBJECT_ID(N'dbo.sard_in_out', N'U') IS NOT NULL DELETE FROM dbo.sard_in_out;
GO
IF OBJECT_ID(N'dbo.namayandehgi_update', N'U') IS NOT NULL DELETE FROM dbo.namayandehgi_update;
GO
-- rows of the work tables built by reports and procedures (names starting with an underscore)
DECLARE @sql nvarchar(max) = N'';
SELECT @sql = @sql + N'DELETE FROM dbo.' + QUOTENAME(name) + N'; '
FROM sys.tables
WHERE schema_id = SCHEMA_ID(N'dbo') AND name LIKE N'[_]%';
IF @sql <> N'' EXEC sys.sp_executesql @sql;
GO
-- the next vouchers and documents start again from 1
DECLARE @jadval sysname, @sql nvarchar(max);
DECLARE c CURSOR LOCAL FAST_FORWARD FOR
    SELECT t.name FROM sys.tables AS t
    WHERE t.schema_id = SCHEMA_ID(N'dbo')
      AND t.name IN (N'hesab_asnad_auto', N'javaher_sang', N'javaher', N'frosh', N'frosh_del', N'frosh_kol', N'kharid', N'daryaft', N'pardakht', N'tasvihe', N'tasfieh_factor', N'hesab_aghsati', N'sefaresh', N'frosh_kharid_sayer', N'tabdili', N'tabdili_tolid', N'tolid_part', N'tolid_hazineh', N'zarib_hazineh_in_kala', N'amval', N'hoghogh_ahkam', N'hoghogh_karkard', N'hoghogh_vam', N'trazo', N'bors', N'yaddasht', N'sard_in_out', N'namayandehgi_update')
      AND OBJECTPROPERTY(t.object_id, 'TableHasIdentity') = 1;
OPEN c;
FETCH NEXT FROM c INTO @jadval;
WHILE @@FETCH_STATUS = 0
BEGIN
    SET @sql = N'DBCC CHECKIDENT (''dbo.' + @jadval + N''', RESEED, 0) WITH NO_INFOMSGS;';
    EXEC sys.sp_executesql @sql;
    FETCH NEXT FROM c INTO @jadval;
END
CLOSE c;
DEALLOCATE c;
GO
