-- Import persons from an Excel workbook (ashkhas_form, image_insert_excel). The caller replaces
-- C:\temp\ashkhas.xlsx with the chosen file and runs the text after dastrasi_mdb_file, as one batch.
-- Sheet ashkhas, first row = column names: name (required), address, mobile_1, tel, email, sh_eghtesadi,
-- sh_sabt_meli, kod_posti. Names already in the list are skipped; new persons are ordinary customers (noe 0)
-- numbered after the largest id above 1000, as the persons screen numbers them.
SET NOCOUNT ON;
SELECT LTRIM(RTRIM(CONVERT(nvarchar(200), x.name))) AS name,
       CONVERT(nvarchar(400), x.address) AS address,
       CONVERT(nvarchar(50), x.mobile_1) AS mobile_1,
       CONVERT(nvarchar(50), x.tel) AS tel,
       CONVERT(nvarchar(100), x.email) AS email,
       CONVERT(nvarchar(50), x.sh_eghtesadi) AS sh_eghtesadi,
       CONVERT(nvarchar(50), x.sh_sabt_meli) AS sh_sabt_meli,
       CONVERT(nvarchar(50), x.kod_posti) AS kod_posti
INTO #excel
FROM OPENROWSET('Microsoft.ACE.OLEDB.12.0',
                'Excel 12.0;Database=C:\temp\ashkhas.xlsx;HDR=YES;IMEX=1',
                'SELECT * FROM [ashkhas$]') AS x;

DECLARE @akharin int = ISNULL((SELECT MAX(CONVERT(int, id)) FROM dbo.ashkhas WHERE CONVERT(int, id) > 1000), 1000);

INSERT INTO dbo.ashkhas (id, name, noe, address, mobile_1, tel, email, sh_eghtesadi, sh_sabt_meli, kod_posti)
SELECT @akharin + ROW_NUMBER() OVER (ORDER BY e.name),
       e.name, 0, e.address, e.mobile_1, e.tel, e.email, e.sh_eghtesadi, e.sh_sabt_meli, e.kod_posti
FROM (SELECT name, MAX(address) AS address, MAX(mobile_1) AS mobile_1, MAX(tel) AS tel, MAX(email) AS email,
             MAX(sh_eghtesadi) AS sh_eghtesadi, MAX(sh_sabt_meli) AS sh_sabt_meli, MAX(kod_posti) AS kod_posti
      FROM #excel
      WHERE ISNULL(name, N'') <> N''
      GROUP BY name) AS e
WHERE NOT EXISTS (SELECT 1 FROM dbo.ashkhas AS a WHERE a.name = e.name);

DROP TABLE #excel;
