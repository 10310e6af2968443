-- Monthly insurance list into the insurance organisation's workshop database (hoghogh, image_file_bimeh).
-- The caller replaces the two-digit year mark N'سال' and the path of Manufactory2.mdb with the chosen file, and
-- runs the text after dastrasi_mdb_file, as one batch. Source: the month computed on the payroll screen
-- (_hoghogh2, filled by mohasebeh_hoghogh), one workshop per payroll group (hoghogh_groh.kar_code, kar_rate).
-- Writes the list header (DSKKAR00) and the workers (DSKWOR00), replacing that workshop's list of the month.
SET NOCOUNT ON;
DECLARE @mdb nvarchar(400) = N'C:\Program Files (x86)\Tamin\DataBase\Manufactory2.mdb';
DECLARE @yy int = CONVERT(int, N'سال');
DECLARE @sql nvarchar(max);

-- the workers of the month, with their latest order (hoghogh_ahkam)
SELECT CONVERT(nvarchar(10), g.kar_code) AS dsk_id,
       CONVERT(int, h.mah) AS mm,
       CONVERT(nvarchar(20), ISNULL(a.shomareh_bimeh, N'')) AS id1,
       CONVERT(nvarchar(100), s.name) AS fname,
       CONVERT(nvarchar(100), ISNULL(a.name_famil, N'')) AS lname,
       CONVERT(nvarchar(10), ISNULL(a.kod_jensiat, N'')) AS sex,
       CONVERT(nvarchar(10), ISNULL(a.kod_shoghl, N'')) AS job,
       CONVERT(nvarchar(10), ISNULL(a.tarikh_estekhtam, N'')) AS sdate,
       CONVERT(nvarchar(20), ISNULL(s.sh_sabt_meli, N'')) AS natcod,
       CONVERT(int, ISNULL(h.roz_kar, ISNULL(h.tedad_roz, 0))) AS dd,
       CONVERT(money, ISNULL(h.daramad_mashmol_bimeh, 0)) AS mash,
       CONVERT(money, ISNULL(h.jam_hoghogh, 0)) AS totl,
       CONVERT(money, ISNULL(h.ril_bimeh_kargar, 0)) AS bime,
       CONVERT(money, ISNULL(h.ril_bimeh_karfarma, 0)) AS bime_karfarma,
       CONVERT(float, ISNULL(g.kar_rate, 0)) AS rate
INTO #kargar
FROM dbo._hoghogh2 AS h
     INNER JOIN dbo.hoghogh_groh AS g ON g.id_groh = h.kod_groh
     LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = h.id_ashkhas
     OUTER APPLY (SELECT TOP (1) * FROM dbo.hoghogh_ahkam AS x
                  WHERE x.id_ashkhas = h.id_ashkhas
                  ORDER BY x.tarikh_shoroe DESC, x.id DESC) AS a
WHERE ISNULL(g.kar_code, N'') <> N'';

-- the previous list of the same workshops and month
DECLARE @dsk nvarchar(10), @mm int;
DECLARE c CURSOR LOCAL FAST_FORWARD FOR SELECT DISTINCT dsk_id, mm FROM #kargar;
OPEN c;
FETCH NEXT FROM c INTO @dsk, @mm;
WHILE @@FETCH_STATUS = 0
BEGIN
    SET @sql = N'DELETE FROM OPENROWSET(''Microsoft.ACE.OLEDB.12.0'', ''' + REPLACE(@mdb, N'''', N'''''') + N''';''admin'';'''', '
             + N'''SELECT * FROM DSKWOR00 WHERE DSW_ID = ''''' + REPLACE(@dsk, N'''', N'') + N''''' AND DSW_YY = '
             + CONVERT(nvarchar(4), @yy) + N' AND DSW_MM = ' + CONVERT(nvarchar(4), @mm) + N''');'
             + N'DELETE FROM OPENROWSET(''Microsoft.ACE.OLEDB.12.0'', ''' + REPLACE(@mdb, N'''', N'''''') + N''';''admin'';'''', '
             + N'''SELECT * FROM DSKKAR00 WHERE DSK_ID = ''''' + REPLACE(@dsk, N'''', N'') + N''''' AND DSK_YY = '
             + CONVERT(nvarchar(4), @yy) + N' AND DSK_MM = ' + CONVERT(nvarchar(4), @mm) + N''');';
    EXEC sys.sp_executesql @sql;
    FETCH NEXT FROM c INTO @dsk, @mm;
END
CLOSE c;
DEALLOCATE c;

-- list header per workshop and the workers
SET @sql = N'INSERT INTO OPENROWSET(''Microsoft.ACE.OLEDB.12.0'', ''' + REPLACE(@mdb, N'''', N'''''') + N''';''admin'';'''', ''SELECT * FROM DSKKAR00'')
    (DSK_ID, DSK_NAME, DSK_FARM, DSK_ADRS, DSK_KIND, DSK_YY, DSK_MM, DSK_LISTNO, DSK_DISC, DSK_NUM, DSK_TDD,
     DSK_TROOZ, DSK_TMAH, DSK_TMAZ, DSK_TMASH, DSK_TTOTL, DSK_TBIME, DSK_TKOSO, DSK_BIC, DSK_RATE, DSK_PRATE, DSK_BIMH, MON_PYM)
SELECT k.dsk_id, o.name_sherkat, o.name_sherkat, o.adres, 0, @yy, k.mm, N''01'', N'''', COUNT(*), SUM(k.dd),
       SUM(k.mash / NULLIF(k.dd, 0)), SUM(k.mash), SUM(k.totl - k.mash), SUM(k.mash), SUM(k.totl), SUM(k.bime),
       SUM(k.bime_karfarma), 0, MAX(k.rate), 0, 0, N''''
FROM #kargar AS k CROSS JOIN (SELECT TOP (1) name_sherkat, adres FROM dbo.options) AS o
GROUP BY k.dsk_id, k.mm, o.name_sherkat, o.adres;
INSERT INTO OPENROWSET(''Microsoft.ACE.OLEDB.12.0'', ''' + REPLACE(@mdb, N'''', N'''''') + N''';''admin'';'''', ''SELECT * FROM DSKWOR00'')
    (DSW_ID, DSW_YY, DSW_MM, DSW_LISTNO, DSW_ID1, DSW_FNAME, DSW_LNAME, DSW_DNAME, DSW_IDNO, DSW_IDPLC, DSW_IDATE,
     DSW_BDATE, DSW_SEX, DSW_NAT, DSW_OCP, DSW_SDATE, DSW_EDATE, DSW_DD, DSW_ROOZ, DSW_MAH, DSW_MAZ, DSW_MASH,
     DSW_TOTL, DSW_BIME, DSW_PRATE, DSW_JOB, PER_NATCOD)
SELECT k.dsk_id, @yy, k.mm, N''01'', k.id1, k.fname, k.lname, N'''', N'''', N'''', N'''',
       N'''', k.sex, N''ایرانی'', N'''', k.sdate, N'''', k.dd, k.mash / NULLIF(k.dd, 0), k.mash, k.totl - k.mash, k.mash,
       k.totl, k.bime, 0, k.job, k.natcod
FROM #kargar AS k;';
EXEC sys.sp_executesql @sql, N'@yy int', @yy = @yy;

DROP TABLE #kargar;
