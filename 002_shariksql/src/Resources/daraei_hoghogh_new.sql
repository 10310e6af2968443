-- Payroll tax files of the month (hoghogh, image_file_daraei). The caller runs the text after dastrasi_mdb_file,
-- as one batch, then writes each table's rows, comma separated in column order, to a text file:
--   _temp_file_daraei_fehrest_hoghogh  -> WH<year><month>.TXT  one row per employee: the month's pay and tax
--   _temp_file_daraei_kholaseh_hoghogh -> WK<year><month>.TXT  one row per tax-office branch: the totals
--   _temp_file_daraei_hoghogh_begiran  -> WP.TXT               one row per employee: identity and employment
-- Source: the month computed on the payroll screen (_hoghogh2, filled by mohasebeh_hoghogh); the latest order
-- (hoghogh_ahkam) of each employee gives the identity fields.
SET NOCOUNT ON;
SELECT h.id_ashkhas,
       CONVERT(nvarchar(4), dbo.sal()) AS sal,
       RIGHT(N'0' + CONVERT(nvarchar(2), CONVERT(int, h.mah)), 2) AS mah,
       CONVERT(nvarchar(20), ISNULL(s.sh_sabt_meli, N'')) AS kod_meli,
       CONVERT(nvarchar(100), ISNULL(s.name, N'')) AS nam,
       CONVERT(nvarchar(100), ISNULL(a.name_famil, N'')) AS name_famil,
       CONVERT(nvarchar(20), ISNULL(a.shomareh_bimeh, N'')) AS shomareh_bimeh,
       CONVERT(nvarchar(10), ISNULL(a.kod_shoghl, N'')) AS kod_shoghl,
       CONVERT(nvarchar(10), ISNULL(a.kod_madrak_tahsili, N'')) AS kod_madrak_tahsili,
       CONVERT(nvarchar(10), ISNULL(a.kod_noe_bimeh, N'')) AS kod_noe_bimeh,
       CONVERT(nvarchar(10), ISNULL(a.kod_estekhtam, N'')) AS kod_estekhtam,
       CONVERT(nvarchar(10), ISNULL(a.kod_jensiat, N'')) AS kod_jensiat,
       CONVERT(nvarchar(10), ISNULL(a.tarikh_estekhtam, N'')) AS tarikh_estekhtam,
       CONVERT(nvarchar(10), ISNULL(h.tarikh_tark_kar, N'')) AS tarikh_tark_kar,
       CONVERT(nvarchar(10), ISNULL(a.kod_shobeh_daraei, h.kod_shobeh_daraei)) AS kod_shobeh_daraei,
       CONVERT(bigint, ROUND(ISNULL(h.jam_hoghogh, 0), 0)) AS jam_hoghogh,
       CONVERT(bigint, ROUND(ISNULL(h.daramad_mashmol_maliat, 0), 0)) AS mashmol_maliat,
       CONVERT(bigint, ROUND(ISNULL(h.ril_maliat, 0), 0)) AS maliat,
       CONVERT(bigint, ROUND(ISNULL(h.ril_bimeh_kargar, 0), 0)) AS bimeh_kargar,
       CONVERT(bigint, ROUND(ISNULL(h.jam_pardakht, 0), 0)) AS pardakhti
INTO #karkonan
FROM dbo._hoghogh2 AS h
     LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = h.id_ashkhas
     OUTER APPLY (SELECT TOP (1) * FROM dbo.hoghogh_ahkam AS x
                  WHERE x.id_ashkhas = h.id_ashkhas
                  ORDER BY x.tarikh_shoroe DESC, x.id DESC) AS a;

IF OBJECT_ID(N'dbo._temp_file_daraei_hoghogh_begiran', N'U') IS NOT NULL DROP TABLE dbo._temp_file_daraei_hoghogh_begiran;
IF OBJECT_ID(N'dbo._temp_file_daraei_fehrest_hoghogh', N'U') IS NOT NULL DROP TABLE dbo._temp_file_daraei_fehrest_hoghogh;
IF OBJECT_ID(N'dbo._temp_file_daraei_kholaseh_hoghogh', N'U') IS NOT NULL DROP TABLE dbo._temp_file_daraei_kholaseh_hoghogh;

-- WP: nationality (1 Iranian), national code, first and last name, insurance number and kind, job, education,
-- employment kind, sex, start and end of employment
SELECT 1 AS tabeiat, kod_meli, nam, name_famil, shomareh_bimeh, kod_noe_bimeh, kod_shoghl, kod_madrak_tahsili,
       kod_estekhtam, kod_jensiat, tarikh_estekhtam, tarikh_tark_kar
INTO dbo._temp_file_daraei_hoghogh_begiran
FROM #karkonan;

-- WH: national code, payment kind (1 continuous), year, month, months in the payment (1), gross pay,
-- income subject to tax, tax, employee's insurance, net paid
SELECT kod_meli, 1 AS noe_pardakht, sal, mah, 1 AS tedad_mah, jam_hoghogh, mashmol_maliat, maliat, bimeh_kargar, pardakhti
INTO dbo._temp_file_daraei_fehrest_hoghogh
FROM #karkonan;

-- WK: year, month, tax-office branch, employees, gross pay, income subject to tax, tax, net paid
SELECT sal, mah, kod_shobeh_daraei, COUNT(*) AS tedad, SUM(jam_hoghogh) AS jam_hoghogh,
       SUM(mashmol_maliat) AS mashmol_maliat, SUM(maliat) AS maliat, SUM(pardakhti) AS pardakhti
INTO dbo._temp_file_daraei_kholaseh_hoghogh
FROM #karkonan
GROUP BY sal, mah, kod_shobeh_daraei;

DROP TABLE #karkonan;
