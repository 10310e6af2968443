-- Daily sales vouchers for shops (sabt_automat.sanad_rozaneh_frosh when noe_hesabdari <> 0).
-- The caller replaces salmalijari with the quoted fiscal year and runs the text as one batch;
-- afterwards it marks every sale of the year as posted (sabt_hesabdari = 'True').
-- Every day that has an unposted sale line is posted again as one voucher (noe 2):
--   per invoice: debit trade debtors (sanad_auto 23902, detail = buyer), credit sales (sanad_auto 600, detail = warehouse);
--   per warehouse: debit cost of goods sold (sanad_auto 711), credit inventory (sanad_auto 224), at the lines' cost.
-- While one of these four accounts is missing nothing is posted (the days keep their vouchers).
SET NOCOUNT ON;
DECLARE @sal nvarchar(4) = salmalijari;

DECLARE @moi_bedehkaran nvarchar(20) = dbo.moein_auto(23902);
DECLARE @moi_frosh nvarchar(20) = dbo.moein_auto(600);
DECLARE @moi_bahaye_tamam nvarchar(20) = dbo.moein_auto(711);
DECLARE @moi_mojodi nvarchar(20) = dbo.moein_auto(224);
IF @moi_bedehkaran IS NULL OR @moi_frosh IS NULL OR @moi_bahaye_tamam IS NULL OR @moi_mojodi IS NULL RETURN;

-- days to post: an unposted line, or a sales voucher left without any sale (invoice deleted)
DECLARE @roz TABLE (tarikh nvarchar(10) PRIMARY KEY);
INSERT INTO @roz (tarikh)
SELECT DISTINCT tarikh_frosh
FROM dbo.frosh
WHERE bayegani = @sal
  AND ISNULL(sabt_hesabdari, 'False') = 'False'
  AND tarikh_frosh IS NOT NULL;
INSERT INTO @roz (tarikh)
SELECT DISTINCT h.tarikh
FROM dbo.hesab_asnad_auto AS h
WHERE h.bayegani = @sal
  AND h.noe = 2
  AND h.tarikh IS NOT NULL
  AND NOT EXISTS (SELECT 1 FROM dbo.frosh AS f WHERE f.bayegani = @sal AND f.tarikh_frosh = h.tarikh)
  AND NOT EXISTS (SELECT 1 FROM @roz AS r WHERE r.tarikh = h.tarikh);

DELETE dbo.hesab_asnad_auto
WHERE bayegani = @sal
  AND noe = 2
  AND tarikh IN (SELECT tarikh FROM @roz);

-- sale lines of those days, per invoice
SELECT f.tarikh_frosh AS tarikh,
       f.frosh_shomareh_factor AS shomareh_factor,
       MAX(f.kod_kharidar) AS kod_kharidar,
       MAX(f.kod_anbar) AS kod_anbar,
       MAX(f.kod_hesabdar) AS kod_hesabdar,
       SUM(ISNULL(f.arzesh_kol, 0)) AS mablagh,
       SUM(ISNULL(f.ghimat_tamam_shodeh_frosh, 0)) AS bahaye_tamam
INTO #faktor
FROM dbo.frosh AS f
WHERE f.bayegani = @sal
  AND f.tarikh_frosh IN (SELECT tarikh FROM @roz)
  AND ISNULL(f.noe_frosh, 0) <> 8
GROUP BY f.tarikh_frosh, f.frosh_shomareh_factor;

-- one new voucher number per day, after the year's last number
DECLARE @akharin int = ISNULL((SELECT MAX(CONVERT(int, shomareh)) FROM dbo.hesab_asnad_auto WHERE bayegani = @sal), 0);
SELECT tarikh, @akharin + ROW_NUMBER() OVER (ORDER BY tarikh) AS shomareh
INTO #sanad
FROM (SELECT DISTINCT tarikh FROM #faktor) AS d;

-- invoice lines: buyer and sales
INSERT INTO dbo.hesab_asnad_auto
    (id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, noe,
     shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, shomareh_update)
SELECT 0, x.tarikh, s.shomareh, s.shomareh, @moi_bedehkaran, x.kod_kharidar, 0, 0, 0, 2,
       x.shomareh_factor, x.tarikh, x.kod_hesabdar, 0,
       N'فروش طی فاکتور شماره ' + CONVERT(nvarchar(20), x.shomareh_factor),
       CASE WHEN x.mablagh > 0 THEN x.mablagh ELSE 0 END,
       CASE WHEN x.mablagh < 0 THEN -x.mablagh ELSE 0 END,
       @sal, s.shomareh
FROM #faktor AS x INNER JOIN #sanad AS s ON s.tarikh = x.tarikh
WHERE x.mablagh <> 0
UNION ALL
SELECT 0, x.tarikh, s.shomareh, s.shomareh, @moi_frosh, x.kod_anbar, 0, 0, 0, 2,
       x.shomareh_factor, x.tarikh, x.kod_hesabdar, 0,
       N'فروش طی فاکتور شماره ' + CONVERT(nvarchar(20), x.shomareh_factor),
       CASE WHEN x.mablagh < 0 THEN -x.mablagh ELSE 0 END,
       CASE WHEN x.mablagh > 0 THEN x.mablagh ELSE 0 END,
       @sal, s.shomareh
FROM #faktor AS x INNER JOIN #sanad AS s ON s.tarikh = x.tarikh
WHERE x.mablagh <> 0;

-- cost of the day's sales, per warehouse
INSERT INTO dbo.hesab_asnad_auto
    (id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, noe,
     shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, shomareh_update)
SELECT 0, b.tarikh, s.shomareh, s.shomareh, m.moi_id, b.kod_anbar, 0, 0, 0, 2,
       0, b.tarikh, b.kod_hesabdar, 0, N'بهای تمام شده کالای فروش رفته',
       CASE WHEN (m.bed = 1 AND b.bahaye_tamam > 0) OR (m.bed = 0 AND b.bahaye_tamam < 0) THEN ABS(b.bahaye_tamam) ELSE 0 END,
       CASE WHEN (m.bed = 0 AND b.bahaye_tamam > 0) OR (m.bed = 1 AND b.bahaye_tamam < 0) THEN ABS(b.bahaye_tamam) ELSE 0 END,
       @sal, s.shomareh
FROM (SELECT tarikh, kod_anbar, MAX(kod_hesabdar) AS kod_hesabdar, SUM(bahaye_tamam) AS bahaye_tamam
      FROM #faktor GROUP BY tarikh, kod_anbar) AS b
     INNER JOIN #sanad AS s ON s.tarikh = b.tarikh
     CROSS JOIN (SELECT @moi_bahaye_tamam AS moi_id, 1 AS bed UNION ALL SELECT @moi_mojodi, 0) AS m
WHERE b.bahaye_tamam <> 0;

DROP TABLE #faktor;
DROP TABLE #sanad;
