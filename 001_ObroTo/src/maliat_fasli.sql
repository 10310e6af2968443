-- Seasonal purchases and sales for the tax office (main_gozaresh, daraei_enteghal). Read from disk beside the
-- program; the caller replaces the season's first and last dates (1393/01/01, 1393/12/29), the fiscal year
-- (1393333), the season number (333333), the user's name (name_user) and the path c:\temp\TTMS.mdb with the
-- chosen TTMS database, then runs the text as one batch (after it, TTMS_New.exe beside the file is started).
-- 1. Per party and season: value before discount, discount, value-added tax on the invoices (lines of the
--    item whose name holds both tax words), from frosh (buyers) and kharid (sellers).
-- 2. Work tables read by the four lists of main_gozaresh (tafzil_1, tafzil_1_name, ...):
--    _daraei_frosh_not_kod / _daraei_kharid_not_kod: parties above the threshold (options.daraei_had_nesab)
--        whose national or economic code is not checked (ashkhas.kontrol_kod_daraei <> 1);
--    _daraei_frosh_moaf_daraei / _daraei_kharid_moaf_daraei: parties with codes whose invoices carry no tax.
-- 3. The parties with checked codes go into the TTMS database: tables Forosh and Kharid, the previous rows of
--    the same year and season are replaced.
SET NOCOUNT ON;
DECLARE @az nvarchar(10) = N'1393/01/01';
DECLARE @ta nvarchar(10) = N'1393/12/29';
DECLARE @sal nvarchar(4) = N'1393333';
DECLARE @fasl int = 333333;
DECLARE @karbar nvarchar(100) = N'name_user';
DECLARE @mdb nvarchar(400) = N'c:\temp\TTMS.mdb';
DECLARE @had_nesab money = ISNULL((SELECT TOP (1) TRY_CONVERT(money, daraei_had_nesab) FROM dbo.options), 0);
DECLARE @sql nvarchar(max);

SELECT full_kod INTO #kala_maliat FROM dbo.kala WHERE name LIKE N'%ارزش%' AND name LIKE N'%افزوده%';
SELECT full_kod INTO #kala_takhfif FROM dbo.kala WHERE name LIKE N'%تخفیف%';

-- invoice lines of the season: value before discount, discount, tax
SELECT a.noe, a.tafzil_1, SUM(a.arzesh) AS arzesh, SUM(a.takhfif) AS takhfif, SUM(a.maliat) AS maliat,
       COUNT(DISTINCT a.faktor) AS tedad_faktor
INTO #fasl
FROM (
    SELECT 2 AS noe, f.kod_kharidar AS tafzil_1, CONVERT(nvarchar(30), f.frosh_shomareh_factor) AS faktor,
           CASE WHEN f.kod_kala IN (SELECT full_kod FROM #kala_maliat) THEN ISNULL(f.arzesh_kol, 0) ELSE 0 END AS maliat,
           CASE WHEN ISNULL(f.arzesh_kol, 0) < 0 OR f.kod_kala IN (SELECT full_kod FROM #kala_maliat) THEN 0
                ELSE f.arzesh_kol / NULLIF(100 - ISNULL(f.darsad_takhfif, 0), 0) * 100 END AS arzesh,
           CASE WHEN ISNULL(f.darsad_takhfif, 0) > 0
                THEN f.arzesh_kol / NULLIF(100 - ISNULL(f.darsad_takhfif, 0), 0) * f.darsad_takhfif
                WHEN f.kod_kala IN (SELECT full_kod FROM #kala_takhfif) THEN -ISNULL(f.arzesh_kol, 0)
                ELSE 0 END AS takhfif
    FROM dbo.frosh AS f
    WHERE f.bayegani = @sal AND f.tarikh_frosh BETWEEN @az AND @ta AND ISNULL(f.noe_frosh, 0) <> 8
    UNION ALL
    SELECT 1, k.kod_froshandeh, CONVERT(nvarchar(30), k.shomareh_factor),
           CASE WHEN k.kod_kala IN (SELECT full_kod FROM #kala_maliat) THEN ISNULL(k.arzesh_kol, 0) ELSE 0 END,
           CASE WHEN ISNULL(k.arzesh_kol, 0) < 0 OR k.kod_kala IN (SELECT full_kod FROM #kala_maliat) THEN 0
                ELSE k.arzesh_kol / NULLIF(100 - ISNULL(k.darsad_takhfif, 0), 0) * 100 END,
           CASE WHEN ISNULL(k.darsad_takhfif, 0) > 0
                THEN k.arzesh_kol / NULLIF(100 - ISNULL(k.darsad_takhfif, 0), 0) * k.darsad_takhfif
                WHEN k.kod_kala IN (SELECT full_kod FROM #kala_takhfif) THEN -ISNULL(k.arzesh_kol, 0)
                ELSE 0 END
    FROM dbo.kharid AS k
    WHERE k.bayegani = @sal AND k.tarikh BETWEEN @az AND @ta
      AND ISNULL(k.mojodi_aval_doreh, 'False') = 'False'
      AND k.kod_noe_kharid IN (0, 1, 2, 3)
      AND ISNULL(k.nahveh_tasvieh, 0) <> 13
) AS a
WHERE a.tafzil_1 IS NOT NULL
GROUP BY a.noe, a.tafzil_1;

-- parties of the season with their codes
SELECT f.noe, f.tafzil_1, s.name AS tafzil_1_name, s.noe_ashkhas,
       ISNULL(s.sh_eghtesadi, N'') AS sh_eghtesadi, ISNULL(s.sh_sabt_meli, N'') AS sh_sabt_meli,
       ISNULL(s.kod_posti, N'') AS kod_posti, ISNULL(s.address, N'') AS address, ISNULL(s.tel, N'') AS tel,
       CONVERT(int, ISNULL(s.kontrol_kod_daraei, 0)) AS kontrol_kod_daraei,
       CONVERT(money, ROUND(f.arzesh, 0)) AS arzesh, CONVERT(money, ROUND(f.takhfif, 0)) AS takhfif,
       CONVERT(money, ROUND(f.maliat, 0)) AS maliat, f.tedad_faktor
INTO #tarafha
FROM #fasl AS f
     INNER JOIN dbo.ashkhas AS s ON s.id = f.tafzil_1;

---------------------------------------------------------------- work tables of the four lists
IF OBJECT_ID(N'dbo._daraei_frosh_not_kod', N'U') IS NOT NULL DROP TABLE dbo._daraei_frosh_not_kod;
IF OBJECT_ID(N'dbo._daraei_kharid_not_kod', N'U') IS NOT NULL DROP TABLE dbo._daraei_kharid_not_kod;
IF OBJECT_ID(N'dbo._daraei_frosh_moaf_daraei', N'U') IS NOT NULL DROP TABLE dbo._daraei_frosh_moaf_daraei;
IF OBJECT_ID(N'dbo._daraei_kharid_moaf_daraei', N'U') IS NOT NULL DROP TABLE dbo._daraei_kharid_moaf_daraei;

SELECT tafzil_1, tafzil_1_name, sh_eghtesadi, sh_sabt_meli, tedad_faktor, arzesh, takhfif, maliat, arzesh - takhfif AS khales
INTO dbo._daraei_frosh_not_kod
FROM #tarafha WHERE noe = 2 AND kontrol_kod_daraei <> 1 AND arzesh - takhfif > @had_nesab;

SELECT tafzil_1, tafzil_1_name, sh_eghtesadi, sh_sabt_meli, tedad_faktor, arzesh, takhfif, maliat, arzesh - takhfif AS khales
INTO dbo._daraei_kharid_not_kod
FROM #tarafha WHERE noe = 1 AND kontrol_kod_daraei <> 1 AND arzesh - takhfif > @had_nesab;

SELECT tafzil_1, tafzil_1_name, sh_eghtesadi, sh_sabt_meli, tedad_faktor, arzesh, takhfif, arzesh - takhfif AS khales
INTO dbo._daraei_frosh_moaf_daraei
FROM #tarafha WHERE noe = 2 AND kontrol_kod_daraei = 1 AND maliat = 0;

SELECT tafzil_1, tafzil_1_name, sh_eghtesadi, sh_sabt_meli, tedad_faktor, arzesh, takhfif, arzesh - takhfif AS khales
INTO dbo._daraei_kharid_moaf_daraei
FROM #tarafha WHERE noe = 1 AND kontrol_kod_daraei = 1 AND maliat = 0;

---------------------------------------------------------------- the TTMS database
SELECT noe, tafzil_1, tafzil_1_name, CONVERT(int, ISNULL(noe_ashkhas, 0)) + 1 AS noe_shakhs,
       sh_eghtesadi, sh_sabt_meli, kod_posti, address, tel, arzesh, takhfif, maliat
INTO #ttms_fasli
FROM #tarafha
WHERE kontrol_kod_daraei = 1;

SET @sql = N'';
SELECT @sql = @sql
    + N'DELETE FROM OPENROWSET(''Microsoft.ACE.OLEDB.12.0'', ''' + REPLACE(@mdb, N'''', N'''''') + N''';''admin'';'''', '
    + N'''SELECT * FROM ' + t.jadval + N' WHERE Sal = ' + @sal + N' AND Fasl = ' + CONVERT(nvarchar(2), @fasl) + N''');'
    + N'INSERT INTO OPENROWSET(''Microsoft.ACE.OLEDB.12.0'', ''' + REPLACE(@mdb, N'''', N'''''') + N''';''admin'';'''', '
    + N'''SELECT * FROM ' + t.jadval + N''')'
    + N' (Sal, Fasl, NoeShakhs, CodeEghtesadi, ShenaseMeli, Name, CodePosti, Address, Tel, Mablagh, Takhfif, Maliat, Karbar)'
    + N' SELECT ' + @sal + N', ' + CONVERT(nvarchar(2), @fasl) + N', noe_shakhs, sh_eghtesadi, sh_sabt_meli, tafzil_1_name,'
    + N' kod_posti, address, tel, arzesh, takhfif, maliat, @karbar FROM #ttms_fasli WHERE noe = ' + CONVERT(nvarchar(1), t.noe) + N';'
FROM (VALUES (2, N'Forosh'), (1, N'Kharid')) AS t (noe, jadval);
EXEC sys.sp_executesql @sql, N'@karbar nvarchar(100)', @karbar = @karbar;

DROP TABLE #ttms_fasli;
DROP TABLE #tarafha;
DROP TABLE #fasl;
DROP TABLE #kala_maliat;
DROP TABLE #kala_takhfif;
