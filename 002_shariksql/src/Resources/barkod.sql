-- Barcode labels of one purchase-type invoice (purchase, gold purchase, production, customer return).
-- The caller replaces the invoice date, the invoice number, the work table name
-- (it becomes _table_barcode<user id>) and LEFT(dbo.kharid.tarikh, 4) (it becomes the quoted fiscal year),
-- runs the text in one batch, then reads: select * from _table_barcode<user id>.
-- One row per label: a line gives as many labels as its quantity, at least one.
IF OBJECT_ID(N'dbo.table_barcode', N'U') IS NOT NULL
    DROP TABLE dbo.table_barcode;

WITH adad AS (
    SELECT TOP (10000) ROW_NUMBER() OVER (ORDER BY (SELECT NULL)) AS n
    FROM sys.all_objects AS a CROSS JOIN sys.all_objects AS b
)
SELECT ROW_NUMBER() OVER (ORDER BY dbo.kharid.id, adad.n) AS radif,
       dbo.kharid.id AS id_kharid,
       dbo.kharid.tarikh,
       dbo.kharid.shomareh_factor,
       dbo.kharid.kod_kala,
       dbo.kharid.kod_kala AS full_kod,
       -- the item's own barcode; the item code when it has none
       CONVERT(nvarchar(50), COALESCE(NULLIF(LTRIM(RTRIM(dbo.kala.barcode)), N''), dbo.kharid.kod_kala)) AS barcode,
       dbo.kala.name,
       dbo.kharid.sharh_kala_dar_in_kharid AS sharh,
       -- sale price: the default sale price set on the purchase line, else the item's price
       CONVERT(money, COALESCE(NULLIF(dbo.kharid.pish_farz_1_frosh, 0), dbo.kala.ril, 0)) AS ril,
       dbo.kharid.vazn,
       dbo.kharid.ayar_tala,
       dbo.kharid.ojrat_ril,
       dbo.kharid.ojrat_darsad_tala,
       dbo.kharid.barcode_froshandeh,
       (SELECT TOP (1) name_sherkat FROM dbo.options) AS name_sherkat
INTO dbo.table_barcode
FROM dbo.kharid
     INNER JOIN adad
        ON adad.n <= CASE WHEN CEILING(ISNULL(dbo.kharid.tedad, 0)) < 1 THEN 1
                          ELSE CEILING(dbo.kharid.tedad) END
     LEFT OUTER JOIN dbo.kala
        ON dbo.kala.full_kod = dbo.kharid.kod_kala
WHERE dbo.kharid.bayegani = LEFT(dbo.kharid.tarikh, 4)
  AND dbo.kharid.tarikh = N'1111/11/11'
  AND dbo.kharid.shomareh_factor = N'999999'
  AND ISNULL(dbo.kharid.mojodi_aval_doreh, 'False') = 'False'
  AND dbo.kharid.kod_noe_kharid IN (0, 1, 2, 3);
