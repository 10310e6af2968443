-- Partners' profit sharing (StoredProcedures.mohasebeh_sharik, from form_sharik). No placeholders: the year is
-- the user's working year, dbo.sal_jari_user(). Rebuilds the work tables the partner reports read:
--   _sod_zian_kala         profit of the sale lines covered by a contract (sharik_sood_bar_asas_kod_kala)
--   _gardesh_sarmayeh      partners' capital movements, each weighted by the days left in the year
--   _gardesh_sarmayeh_kol  per partner: the weighted sum and the average capital of the year
--   _sood_zian             each shareholder's share of the profit (name, shomareh, sharh_jadval, sahm_sood)
-- Partners are ashkhas with noe 4; capital accounts are the moein codes starting with 3.
SET NOCOUNT ON;
DECLARE @sal nvarchar(4) = CONVERT(nvarchar(4), dbo.sal_jari_user());
-- day of the year of a 'yyyy/mm/dd' date: months 1-6 have 31 days, 7-11 have 30
DECLARE @roz_sal int = 365;
IF RIGHT(ISNULL((SELECT TOP (1) sal_payan FROM dbo.options), N'12/29'), 5) = N'12/30' SET @roz_sal = 366;

-- expenses of the year (moein codes 6, 7, 8 without the cost of goods sold) and the year's sales
DECLARE @hazineh money = ISNULL((
    SELECT SUM(ISNULL(debit, 0) - ISNULL(credit, 0))
    FROM dbo.hesab_asnad_auto
    WHERE bayegani = @sal AND ISNULL(noe, 0) <> 10
      AND LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'6', N'7', N'8')
      AND moi_id NOT IN (SELECT id FROM dbo.hesab_moi WHERE sanad_auto = 711)), 0);
DECLARE @frosh_kol money = ISNULL((SELECT SUM(ISNULL(arzesh_kol, 0)) FROM dbo.frosh WHERE bayegani = @sal), 0);
-- net profit of the year: income minus expenses (moein codes 4 to 8), without the closing voucher
DECLARE @sood_khales money = ISNULL((
    SELECT -SUM(ISNULL(debit, 0) - ISNULL(credit, 0))
    FROM dbo.hesab_asnad_auto
    WHERE bayegani = @sal
      AND LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'4', N'5', N'6', N'7', N'8')
      AND NOT (ISNULL(noe, 0) = 10 AND ISNULL(tafzil_1, 0) = 27)), 0);

---------------------------------------------------------------- _sod_zian_kala
IF OBJECT_ID(N'dbo._sod_zian_kala', N'U') IS NOT NULL DROP TABLE dbo._sod_zian_kala;
SELECT ROW_NUMBER() OVER (ORDER BY f.tarikh_frosh, f.id, c.id) AS row,
       c.id AS id_gharardad,
       c.shomareh_jadval,
       CONVERT(float, c.darsah_sahm) AS darsad_sahm,
       f.kod_anbar,
       f.kod_kala,
       f.tarikh_frosh AS tarikh,
       CONVERT(money, ISNULL(f.ghimat_tamam_shodeh_frosh, 0)) AS ril_sader,
       CONVERT(money, ISNULL(f.arzesh_kol, 0)) AS ril_frosh,
       CONVERT(money, ISNULL(f.arzesh_kol, 0) - ISNULL(f.ghimat_tamam_shodeh_frosh, 0)) AS sod_nakhales,
       CONVERT(money, CASE WHEN @frosh_kol = 0 THEN 0 ELSE @hazineh * ISNULL(f.arzesh_kol, 0) / @frosh_kol END) AS sahm_hazineh,
       CONVERT(money, 0) AS sod_zian_khales
INTO dbo._sod_zian_kala
FROM dbo.frosh AS f
     INNER JOIN dbo.kala AS k ON k.full_kod = f.kod_kala
     INNER JOIN dbo.sharik_sood_bar_asas_kod_kala AS c
        ON CONVERT(nvarchar(20), c.kod_anbar) = CONVERT(nvarchar(20), f.kod_anbar)
       AND CONVERT(nvarchar(20), c.kod_groh) = CONVERT(nvarchar(20), k.groh_kala_id)
       AND f.tarikh_frosh BETWEEN c.az_tarikh AND c.to_tarikh
WHERE f.bayegani = @sal;
UPDATE dbo._sod_zian_kala SET sod_zian_khales = sod_nakhales - sahm_hazineh;

---------------------------------------------------------------- _gardesh_sarmayeh
IF OBJECT_ID(N'dbo._gardesh_sarmayeh', N'U') IS NOT NULL DROP TABLE dbo._gardesh_sarmayeh;
SELECT g.tafzil_1,
       s.name AS tafzil_1_name,
       g.tarikh,
       g.debit,
       g.credit,
       g.roz,
       CONVERT(money, (g.credit - g.debit) * g.roz) AS gardesh
INTO dbo._gardesh_sarmayeh
FROM (
    SELECT h.tafzil_1,
           h.tarikh,
           CONVERT(money, ISNULL(h.debit, 0)) AS debit,
           CONVERT(money, ISNULL(h.credit, 0)) AS credit,
           -- days from the movement to the end of the year, the day itself included
           @roz_sal + 1 - CASE WHEN CONVERT(int, SUBSTRING(h.tarikh, 6, 2)) <= 6
                               THEN (CONVERT(int, SUBSTRING(h.tarikh, 6, 2)) - 1) * 31 + CONVERT(int, SUBSTRING(h.tarikh, 9, 2))
                               ELSE 186 + (CONVERT(int, SUBSTRING(h.tarikh, 6, 2)) - 7) * 30 + CONVERT(int, SUBSTRING(h.tarikh, 9, 2)) END AS roz
    FROM dbo.hesab_asnad_auto AS h
    WHERE h.bayegani = @sal
      AND LEFT(CONVERT(nvarchar(20), h.moi_id), 1) = N'3'
      AND NOT (ISNULL(h.noe, 0) = 10 AND ISNULL(h.tafzil_1, 0) = 27)
      AND h.tafzil_1 IN (SELECT id FROM dbo.ashkhas WHERE noe = 4)
      AND h.tarikh LIKE N'[0-9][0-9][0-9][0-9]/[0-9][0-9]/[0-9][0-9]'
) AS g
LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = g.tafzil_1;

---------------------------------------------------------------- _gardesh_sarmayeh_kol
IF OBJECT_ID(N'dbo._gardesh_sarmayeh_kol', N'U') IS NOT NULL DROP TABLE dbo._gardesh_sarmayeh_kol;
SELECT tafzil_1,
       MAX(tafzil_1_name) AS tafzil_1_name,
       SUM(gardesh) AS gardesh_sarmayeh_kol,
       CONVERT(money, SUM(gardesh) / @roz_sal) AS mian_sarmayeh_doreh
INTO dbo._gardesh_sarmayeh_kol
FROM dbo._gardesh_sarmayeh
GROUP BY tafzil_1;

---------------------------------------------------------------- _sood_zian
IF OBJECT_ID(N'dbo._sood_zian', N'U') IS NOT NULL DROP TABLE dbo._sood_zian;
CREATE TABLE dbo._sood_zian (
    name nvarchar(200) NULL,
    shomareh int NULL,
    sharh_jadval nvarchar(200) NULL,
    sahm_sood money NULL,
    kod_sahamdar int NULL
);

-- shareholders of each table, their part of the table
SELECT j.shomareh, j.kod_sahamdar, j.sharh_jadval,
       CONVERT(float, ISNULL(j.sahm_sahamdar, 0)) / NULLIF(SUM(CONVERT(float, ISNULL(j.sahm_sahamdar, 0))) OVER (PARTITION BY j.shomareh), 0) AS sahm
INTO #jadval
FROM dbo.sharik_jadval AS j;

-- contracts: their percentage of the net profit of their lines
SELECT shomareh_jadval, SUM(sod_zian_khales * darsad_sahm / 100) AS sood
INTO #gharardad
FROM dbo._sod_zian_kala
GROUP BY shomareh_jadval;

DECLARE @mandeh money = @sood_khales - ISNULL((SELECT SUM(sood) FROM #gharardad), 0);
DECLARE @jadval_1 int, @jadval_2 int, @darsad_1 float, @darsad_2 float, @darsad_roz float;
SELECT TOP (1) @jadval_1 = TRY_CONVERT(int, shomareh_jadval_1), @jadval_2 = TRY_CONVERT(int, shomareh_jadval_2),
       @darsad_1 = ISNULL(TRY_CONVERT(float, sahm_sod_jadval_1), 0), @darsad_2 = ISNULL(TRY_CONVERT(float, sahm_sod_jadval_2), 0),
       @darsad_roz = ISNULL(TRY_CONVERT(float, sahm_darsadi_roz_shemar), 0)
FROM dbo.options;

-- the rest of the profit: fixed percentages to tables 1 and 2
INSERT INTO #gharardad (shomareh_jadval, sood)
SELECT @jadval_1, @mandeh * @darsad_1 / 100 WHERE @jadval_1 IS NOT NULL AND @darsad_1 <> 0
UNION ALL
SELECT @jadval_2, @mandeh * @darsad_2 / 100 WHERE @jadval_2 IS NOT NULL AND @darsad_2 <> 0;

INSERT INTO dbo._sood_zian (name, shomareh, sharh_jadval, sahm_sood, kod_sahamdar)
SELECT s.name, j.shomareh, MAX(j.sharh_jadval), SUM(CONVERT(money, g.sood * j.sahm)), j.kod_sahamdar
FROM #gharardad AS g
     INNER JOIN #jadval AS j ON CONVERT(nvarchar(20), j.shomareh) = CONVERT(nvarchar(20), g.shomareh_jadval)
     LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = j.kod_sahamdar
GROUP BY s.name, j.shomareh, j.kod_sahamdar;

-- and a percentage by the partners' average capital over the year
INSERT INTO dbo._sood_zian (name, shomareh, sharh_jadval, sahm_sood, kod_sahamdar)
SELECT k.tafzil_1_name, 0, N'سهم سود بر اساس سرمایه روزشمار',
       CONVERT(money, @mandeh * @darsad_roz / 100 * k.mian_sarmayeh_doreh
                      / NULLIF((SELECT SUM(mian_sarmayeh_doreh) FROM dbo._gardesh_sarmayeh_kol WHERE mian_sarmayeh_doreh > 0), 0)),
       k.tafzil_1
FROM dbo._gardesh_sarmayeh_kol AS k
WHERE k.mian_sarmayeh_doreh > 0 AND @darsad_roz <> 0;

DROP TABLE #jadval;
DROP TABLE #gharardad;
