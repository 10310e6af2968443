-- Income and expense book (daraei_daftar; also read by moin_tafzil123).
-- The caller replaces sal_bayegani with the fiscal year and shows the rows in a grid filtered on mah.
-- One row per purchase invoice (noe 1), sale invoice (noe 2) or voucher (noe 3); tarikh is 'mm/dd'
-- (the caller puts the year in front to open the document), shomareh is the invoice or voucher number.
-- Amount columns: kharid, maliat_kharid, hazineh, daraei, frosh, maliat_frosh.
WITH kala_maliat AS (
    -- items that carry the value-added tax on an invoice
    SELECT full_kod FROM dbo.kala WHERE name LIKE N'%ارزش%' AND name LIKE N'%افزوده%'
),
rows_daftar AS (
    -- purchase invoices
    SELECT 1 AS noe,
           k.tarikh,
           CONVERT(nvarchar(20), k.shomareh_factor) AS shomareh,
           MAX(ISNULL(s.name, N'')) AS name,
           N'خرید' AS sharh,
           SUM(CASE WHEN k.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN 0 ELSE ISNULL(k.arzesh_kol, 0) END) AS kharid,
           SUM(CASE WHEN k.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN ISNULL(k.arzesh_kol, 0) ELSE 0 END) AS maliat_kharid,
           CONVERT(money, 0) AS hazineh,
           CONVERT(money, 0) AS daraei,
           CONVERT(money, 0) AS frosh,
           CONVERT(money, 0) AS maliat_frosh
    FROM dbo.kharid AS k
         LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = k.kod_froshandeh
    WHERE k.bayegani = N'sal_bayegani'
      AND ISNULL(k.mojodi_aval_doreh, 'False') = 'False'
      AND k.kod_noe_kharid IN (0, 1, 2, 3)
      AND ISNULL(k.nahveh_tasvieh, 0) <> 13
    GROUP BY k.tarikh, k.shomareh_factor
    UNION ALL
    -- customer returns: negative sales
    SELECT 1, k.tarikh, CONVERT(nvarchar(20), k.shomareh_factor), MAX(ISNULL(s.name, N'')), N'برگشت از فروش',
           0, 0, 0, 0,
           -SUM(CASE WHEN k.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN 0 ELSE ISNULL(k.arzesh_kol, 0) END),
           -SUM(CASE WHEN k.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN ISNULL(k.arzesh_kol, 0) ELSE 0 END)
    FROM dbo.kharid AS k
         LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = k.kod_froshandeh
    WHERE k.bayegani = N'sal_bayegani'
      AND ISNULL(k.mojodi_aval_doreh, 'False') = 'False'
      AND ISNULL(k.nahveh_tasvieh, 0) = 13
    GROUP BY k.tarikh, k.shomareh_factor
    UNION ALL
    -- sale invoices
    SELECT 2, f.tarikh_frosh, CONVERT(nvarchar(20), f.frosh_shomareh_factor), MAX(ISNULL(s.name, N'')), N'فروش',
           0, 0, 0, 0,
           SUM(CASE WHEN f.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN 0 ELSE ISNULL(f.arzesh_kol, 0) END),
           SUM(CASE WHEN f.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN ISNULL(f.arzesh_kol, 0) ELSE 0 END)
    FROM dbo.frosh AS f
         LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = f.kod_kharidar
    WHERE f.bayegani = N'sal_bayegani'
      AND ISNULL(f.noe_frosh, 0) <> 8
    GROUP BY f.tarikh_frosh, f.frosh_shomareh_factor
    UNION ALL
    -- vouchers: expenses (moein codes 6, 7, 8 except the cost of goods sold) and purchases of fixed assets
    -- (debits to assets other than current assets); opening and closing vouchers (noe 10) are left out
    SELECT 3, h.tarikh, CONVERT(nvarchar(20), h.shomareh_update), N'', MAX(ISNULL(h.sharh, N'')),
           0, 0,
           SUM(CASE WHEN LEFT(CONVERT(nvarchar(20), h.moi_id), 1) IN (N'6', N'7', N'8')
                     AND h.moi_id NOT IN (SELECT id FROM dbo.hesab_moi WHERE sanad_auto = 711)
                    THEN ISNULL(h.debit, 0) - ISNULL(h.credit, 0) ELSE 0 END),
           SUM(CASE WHEN LEFT(CONVERT(nvarchar(20), h.moi_id), 1) = N'1' AND LEFT(CONVERT(nvarchar(20), h.moi_id), 2) <> N'11'
                    THEN ISNULL(h.debit, 0) ELSE 0 END),
           0, 0
    FROM dbo.hesab_asnad_auto AS h
    WHERE h.bayegani = N'sal_bayegani'
      AND ISNULL(h.noe, 0) <> 10
      AND (LEFT(CONVERT(nvarchar(20), h.moi_id), 1) IN (N'6', N'7', N'8')
           OR (LEFT(CONVERT(nvarchar(20), h.moi_id), 1) = N'1' AND LEFT(CONVERT(nvarchar(20), h.moi_id), 2) <> N'11'
               AND ISNULL(h.debit, 0) > 0))
    GROUP BY h.tarikh, h.shomareh_update
)
SELECT ROW_NUMBER() OVER (ORDER BY tarikh, noe, shomareh) AS radif,
       SUBSTRING(tarikh, 6, 2) AS mah,
       RIGHT(tarikh, 5) AS tarikh,
       noe,
       shomareh,
       sharh,
       name,
       kharid,
       maliat_kharid,
       hazineh,
       daraei,
       frosh,
       maliat_frosh
FROM rows_daftar
WHERE ISNULL(kharid, 0) <> 0 OR ISNULL(maliat_kharid, 0) <> 0 OR ISNULL(hazineh, 0) <> 0
   OR ISNULL(daraei, 0) <> 0 OR ISNULL(frosh, 0) <> 0 OR ISNULL(maliat_frosh, 0) <> 0
ORDER BY radif;
