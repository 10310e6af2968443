-- Balance-sheet figures for the financial ratios (nesbatmali).
-- The caller replaces kod_sod_zian_jari (id of the hesab_moi with sanad_auto 441, the current profit-and-loss
-- account), sal_mali_old (previous fiscal year) and sal_mali (fiscal year), then reads the rows as a query.
-- Columns: groh (1..5), onvan, mablagh (debit - credit in the fiscal year), mablagh_sal_ghabl (same, previous year).
--   groh 1: current assets (moein codes 11...)        groh 2: other assets (1...)
--   groh 3: current liabilities (21...)                groh 4: other liabilities (2...)
--   groh 5: equity; onvan is exactly N'سرمایه' for the capital accounts (3...), and N'سود و زیان' for the
--           result: the profit-and-loss account plus every income and expense account (4... to 8...); the memo
--           and gold-weight accounts (9...) are neither.
-- Rows are per kol account (first four digits of moi_id); groh 5 rows are per onvan.
SELECT groh,
       onvan,
       SUM(mablagh) AS mablagh,
       SUM(mablagh_sal_ghabl) AS mablagh_sal_ghabl
FROM (
    SELECT a.groh,
           CASE WHEN a.groh = 5 AND a.sood_zian = 1 THEN N'سود و زیان'
                WHEN a.groh = 5 THEN N'سرمایه'
                ELSE ISNULL(k.kol_title, a.kod_kol) END AS onvan,
           CASE WHEN a.groh = 5 THEN N'' ELSE a.kod_kol END AS kod_kol,
           a.mablagh,
           a.mablagh_sal_ghabl
    FROM (
        SELECT CASE WHEN h.sood_zian = 1 THEN 5
                    WHEN LEFT(h.moi, 2) = N'11' THEN 1
                    WHEN LEFT(h.moi, 1) = N'1' THEN 2
                    WHEN LEFT(h.moi, 2) = N'21' THEN 3
                    WHEN LEFT(h.moi, 1) = N'2' THEN 4
                    WHEN LEFT(h.moi, 1) = N'3' THEN 5
                    ELSE 0 END AS groh,
               h.sood_zian,
               LEFT(h.moi, 4) AS kod_kol,
               h.mablagh,
               h.mablagh_sal_ghabl
        FROM (
            SELECT CONVERT(nvarchar(20), moi_id) AS moi,
                   CASE WHEN CONVERT(nvarchar(20), moi_id) = N'kod_sod_zian_jari'
                          OR LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'4', N'5', N'6', N'7', N'8')
                        THEN 1 ELSE 0 END AS sood_zian,
                   CASE WHEN bayegani = N'sal_mali' THEN ISNULL(debit, 0) - ISNULL(credit, 0) ELSE 0 END AS mablagh,
                   CASE WHEN bayegani = N'sal_mali_old' THEN ISNULL(debit, 0) - ISNULL(credit, 0) ELSE 0 END AS mablagh_sal_ghabl
            FROM dbo.hesab_asnad_auto
            WHERE bayegani IN (N'sal_mali', N'sal_mali_old')
        ) AS h
    ) AS a
    LEFT OUTER JOIN dbo.hesab_kol AS k
        ON CONVERT(nvarchar(20), k.id) = a.kod_kol
    WHERE a.groh > 0
) AS t
GROUP BY groh, onvan, kod_kol
ORDER BY groh, kod_kol, onvan;
