-- Import items from an Excel workbook (kala_table, image_insert_excel). The caller replaces C:\temp\kala.xlsx with
-- the chosen file and runs the text after dastrasi_mdb_file, as one batch.
-- Sheet kala, first row = column names: name (required), kod, groh, dasteh, vahed, ril (numbers of the
-- system's coding). Names already in the item list are skipped. An item without kod gets the next number
-- in its group and category; a missing group, category or unit takes the first one in use.
SET NOCOUNT ON;
SELECT LTRIM(RTRIM(CONVERT(nvarchar(200), x.name))) AS name,
       TRY_CONVERT(bigint, CONVERT(nvarchar(50), x.kod)) AS kod,
       TRY_CONVERT(int, CONVERT(nvarchar(50), x.groh)) AS groh,
       TRY_CONVERT(int, CONVERT(nvarchar(50), x.dasteh)) AS dasteh,
       TRY_CONVERT(int, CONVERT(nvarchar(50), x.vahed)) AS vahed,
       TRY_CONVERT(money, CONVERT(nvarchar(50), x.ril)) AS ril
INTO #excel
FROM OPENROWSET('Microsoft.ACE.OLEDB.12.0',
                'Excel 12.0;Database=C:\temp\kala.xlsx;HDR=YES;IMEX=1',
                'SELECT * FROM [kala$]') AS x;

DELETE FROM #excel WHERE ISNULL(name, N'') = N'';

DECLARE @groh int = ISNULL((SELECT MIN(CONVERT(int, groh_kala_id)) FROM dbo.kala WHERE CONVERT(int, groh_kala_id) < 999), 1);
DECLARE @dasteh int = ISNULL((SELECT MIN(CONVERT(int, dasteh_kala_id)) FROM dbo.kala WHERE CONVERT(int, groh_kala_id) = @groh), 1);
DECLARE @vahed int = (SELECT MIN(id) FROM dbo.vahed_meghdari);

UPDATE #excel SET groh = ISNULL(groh, @groh), dasteh = ISNULL(dasteh, @dasteh), vahed = ISNULL(vahed, @vahed);

-- one row per new name
SELECT name, kod, groh, dasteh, vahed, ril,
       ROW_NUMBER() OVER (PARTITION BY groh, dasteh, CASE WHEN kod IS NULL THEN 0 ELSE 1 END ORDER BY name) AS radif
INTO #jadid
FROM (SELECT name, MAX(kod) AS kod, MAX(groh) AS groh, MAX(dasteh) AS dasteh, MAX(vahed) AS vahed, MAX(ril) AS ril
      FROM #excel GROUP BY name) AS e
WHERE NOT EXISTS (SELECT 1 FROM dbo.kala AS k WHERE k.name = e.name);

INSERT INTO dbo.kala (groh_kala_id, dasteh_kala_id, kala_id, vahed_meghdari, name, ril, kala_active)
SELECT j.groh, j.dasteh,
       CASE WHEN j.kod IS NOT NULL THEN j.kod
            ELSE ISNULL((SELECT MAX(CONVERT(bigint, k.kala_id)) FROM dbo.kala AS k
                         WHERE CONVERT(bigint, k.kala_id) < 999999000
                           AND CONVERT(int, k.groh_kala_id) = j.groh AND CONVERT(int, k.dasteh_kala_id) = j.dasteh), 0)
                 + j.radif END,
       j.vahed, j.name, ISNULL(j.ril, 0), 1
FROM #jadid AS j;

-- the full code of the new items, as the item screen builds it
UPDATE dbo.kala
SET full_kod = CONVERT(nvarchar(16), FORMAT(CONVERT(int, groh_kala_id), '000') + FORMAT(CONVERT(int, dasteh_kala_id), '000')
                                   + FORMAT(CONVERT(bigint, kala_id), '0000000000'))
WHERE ISNULL(full_kod, N'') = N'';

DROP TABLE #excel;
DROP TABLE #jadid;
