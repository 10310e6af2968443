-- Import the chart of accounts from an Excel workbook (kol_form, image_insert_excel), only before any voucher
-- exists (the caller checks). The caller replaces C:\temp\hesab.xlsx with the chosen file and runs the text after
-- dastrasi_mdb_file, as one batch. Sheets groh, kol and moein, first row = column names kod, name:
-- groups '10'..'99', kol accounts '1001'..'9999' (group + 2 digits), moein accounts '1001001'..'9999999'
-- (kol + 3 digits). The previous chart is replaced; accounts come in with type 0 (debit or credit), and the
-- links of the automatic vouchers (hesab_moi.sanad_auto) are set again by the user.
SET NOCOUNT ON;
SELECT LTRIM(RTRIM(CONVERT(nvarchar(20), x.kod))) AS kod, LTRIM(RTRIM(CONVERT(nvarchar(200), x.name))) AS name
INTO #groh
FROM OPENROWSET('Microsoft.ACE.OLEDB.12.0', 'Excel 12.0;Database=C:\temp\hesab.xlsx;HDR=YES;IMEX=1',
                'SELECT * FROM [groh$]') AS x;
SELECT LTRIM(RTRIM(CONVERT(nvarchar(20), x.kod))) AS kod, LTRIM(RTRIM(CONVERT(nvarchar(200), x.name))) AS name
INTO #kol
FROM OPENROWSET('Microsoft.ACE.OLEDB.12.0', 'Excel 12.0;Database=C:\temp\hesab.xlsx;HDR=YES;IMEX=1',
                'SELECT * FROM [kol$]') AS x;
SELECT LTRIM(RTRIM(CONVERT(nvarchar(20), x.kod))) AS kod, LTRIM(RTRIM(CONVERT(nvarchar(200), x.name))) AS name
INTO #moein
FROM OPENROWSET('Microsoft.ACE.OLEDB.12.0', 'Excel 12.0;Database=C:\temp\hesab.xlsx;HDR=YES;IMEX=1',
                'SELECT * FROM [moein$]') AS x;

-- an Excel number may come back as '1001.0'
UPDATE #groh SET kod = LEFT(kod, CHARINDEX(N'.', kod) - 1) WHERE CHARINDEX(N'.', kod) > 0;
UPDATE #kol SET kod = LEFT(kod, CHARINDEX(N'.', kod) - 1) WHERE CHARINDEX(N'.', kod) > 0;
UPDATE #moein SET kod = LEFT(kod, CHARINDEX(N'.', kod) - 1) WHERE CHARINDEX(N'.', kod) > 0;
DELETE FROM #groh WHERE LEN(kod) <> 2 OR kod LIKE N'%[^0-9]%' OR ISNULL(name, N'') = N'';
DELETE FROM #kol WHERE LEN(kod) <> 4 OR kod LIKE N'%[^0-9]%' OR ISNULL(name, N'') = N'';
DELETE FROM #moein WHERE LEN(kod) <> 7 OR kod LIKE N'%[^0-9]%' OR ISNULL(name, N'') = N'';

IF EXISTS (SELECT 1 FROM #kol) AND EXISTS (SELECT 1 FROM #moein)
BEGIN
    DELETE FROM dbo.hesab_moi;
    DELETE FROM dbo.hesab_kol;
    INSERT INTO dbo.hesab_kol (id, kol_title, type)
    SELECT kod, MAX(name), 0 FROM #kol GROUP BY kod;
    INSERT INTO dbo.hesab_moi (id, moi_title, type)
    SELECT kod, MAX(name), 0 FROM #moein GROUP BY kod;

    -- group titles, when hesab_groh is a table of this database
    IF OBJECT_ID(N'dbo.hesab_groh', N'U') IS NOT NULL AND EXISTS (SELECT 1 FROM #groh)
        EXEC (N'DELETE FROM dbo.hesab_groh;
               INSERT INTO dbo.hesab_groh (id, group_title) SELECT kod, MAX(name) FROM #groh GROUP BY kod;');
END

DROP TABLE #groh;
DROP TABLE #kol;
DROP TABLE #moein;
