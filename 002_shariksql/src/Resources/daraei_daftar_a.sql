-- Journal for the tax office, one month (daraei_daftar_a).
-- The caller replaces sal_bayegani with the fiscal year and mah_bayegani with the month ('01'..'12'),
-- then shows the rows in a grid that builds its own columns.
-- One row per voucher and kol account (first four digits of moi_id): debits before credits in each voucher.
SELECT ROW_NUMBER() OVER (ORDER BY j.tarikh, j.shomareh, CASE WHEN j.debit > 0 THEN 0 ELSE 1 END, j.kod_kol) AS radif,
       j.tarikh,
       j.shomareh,
       j.kod_kol,
       ISNULL(k.kol_title, N'') AS name_kol,
       j.sharh,
       j.debit,
       j.credit
FROM (
    SELECT h.tarikh,
           h.shomareh_update AS shomareh,
           LEFT(CONVERT(nvarchar(20), h.moi_id), 4) AS kod_kol,
           MAX(ISNULL(h.sharh, N'')) AS sharh,
           -- a kol account shows on one side only: its net for the voucher
           CASE WHEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) > 0
                THEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) ELSE 0 END AS debit,
           CASE WHEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) < 0
                THEN -SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) ELSE 0 END AS credit
    FROM dbo.hesab_asnad_auto AS h
    WHERE h.bayegani = N'sal_bayegani'
      AND SUBSTRING(h.tarikh, 6, 2) = N'mah_bayegani'
    GROUP BY h.tarikh, h.shomareh_update, LEFT(CONVERT(nvarchar(20), h.moi_id), 4)
) AS j
LEFT OUTER JOIN dbo.hesab_kol AS k
    ON CONVERT(nvarchar(20), k.id) = j.kod_kol
WHERE j.debit <> 0 OR j.credit <> 0
ORDER BY radif;
