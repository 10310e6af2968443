-- Year end: carry the account balances and the warehouses' closing stock into the next fiscal year
-- (form_khadamat, button_enteghal). No placeholders: the year is the user's working year, dbo.sal_jari_user().
-- The caller renumbers and posts the year's documents and runs update_hesab_moein_bed_bes first.
-- 1. Opening voucher of the next year (noe 10): the balance of every balance-sheet account (moein codes 1, 2, 3)
--    and memo account (9) per detail accounts; the result of the income and expense accounts (4 to 8) goes to
--    the profit-and-loss account (sanad_auto 441, detail 27). A carried voucher from an earlier run is replaced.
-- 2. Opening stock of the next year (kharid, kod_noe_kharid 6, mojodi_aval_doreh True, already posted):
--    per item and warehouse the stock left (dbo.mojodi_kala) at the year's average purchase cost.
SET NOCOUNT ON;
DECLARE @sal nvarchar(4) = CONVERT(nvarchar(4), dbo.sal_jari_user());
DECLARE @sal_bad nvarchar(4) = CONVERT(nvarchar(4), CONVERT(int, @sal) + 1);
DECLARE @shoroe nvarchar(5) = ISNULL(NULLIF((SELECT TOP (1) sal_shoroe FROM dbo.options), N''), N'01/01');
DECLARE @tarikh nvarchar(10) = @sal_bad + N'/' + @shoroe;
DECLARE @moi_sood_zian nvarchar(20) = (SELECT TOP (1) CONVERT(nvarchar(20), id) FROM dbo.hesab_moi WHERE sanad_auto = 441);

IF @sal IS NOT NULL
BEGIN
    ---------------------------------------------------------------- 1. balances
    DELETE dbo.hesab_asnad_auto WHERE bayegani = @sal_bad AND noe = 10;

    SELECT m.moi_id, m.tafzil_1, m.tafzil_2, m.tafzil_3, SUM(m.mandeh) AS mandeh
    INTO #mandeh
    FROM (
        SELECT CASE WHEN LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'1', N'2', N'3', N'9')
                    THEN CONVERT(nvarchar(20), moi_id) ELSE @moi_sood_zian END AS moi_id,
               CASE WHEN LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'1', N'2', N'3', N'9')
                         AND CONVERT(nvarchar(20), moi_id) <> ISNULL(@moi_sood_zian, N'')
                    THEN ISNULL(tafzil_1, 0) ELSE 27 END AS tafzil_1,
               CASE WHEN LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'1', N'2', N'3', N'9')
                         AND CONVERT(nvarchar(20), moi_id) <> ISNULL(@moi_sood_zian, N'')
                    THEN ISNULL(tafzil_2, 0) ELSE 0 END AS tafzil_2,
               CASE WHEN LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'1', N'2', N'3', N'9')
                         AND CONVERT(nvarchar(20), moi_id) <> ISNULL(@moi_sood_zian, N'')
                    THEN ISNULL(tafzil_3, 0) ELSE 0 END AS tafzil_3,
               ISNULL(debit, 0) - ISNULL(credit, 0) AS mandeh
        FROM dbo.hesab_asnad_auto
        WHERE bayegani = @sal
          AND moi_id IS NOT NULL
    ) AS m
    WHERE m.moi_id IS NOT NULL
    GROUP BY m.moi_id, m.tafzil_1, m.tafzil_2, m.tafzil_3
    HAVING SUM(m.mandeh) <> 0;

    DECLARE @shomareh int = ISNULL((SELECT MAX(CONVERT(int, shomareh)) FROM dbo.hesab_asnad_auto WHERE bayegani = @sal_bad), 0) + 1;

    INSERT INTO dbo.hesab_asnad_auto
        (id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, noe,
         shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, shomareh_update)
    SELECT 0, @tarikh, @shomareh, @shomareh, moi_id, tafzil_1, tafzil_2, tafzil_3, 0, 10,
           0, @tarikh, 0, 0, N'انتقال مانده از سال ' + @sal,
           CASE WHEN mandeh > 0 THEN mandeh ELSE 0 END,
           CASE WHEN mandeh < 0 THEN -mandeh ELSE 0 END,
           @sal_bad, @shomareh
    FROM #mandeh;

    DROP TABLE #mandeh;

    ---------------------------------------------------------------- 2. stock
    DELETE dbo.kharid
    WHERE bayegani = @sal_bad
      AND kod_noe_kharid = 6
      AND ISNULL(mojodi_aval_doreh, 'False') = 'True';

    SELECT kod_kala, kod_anbar
    INTO #kala_anbar
    FROM (SELECT kod_kala, kod_anbar FROM dbo.kharid WHERE bayegani = @sal
          UNION
          SELECT kod_kala, kod_anbar FROM dbo.frosh WHERE bayegani = @sal) AS a
    WHERE kod_kala IS NOT NULL AND kod_anbar IS NOT NULL;

    -- average purchase cost of the year per item (lines with a positive quantity)
    SELECT kod_kala,
           SUM(ISNULL(arzesh_kol, 0)) / NULLIF(SUM(tedad), 0) AS fi,
           SUM(ISNULL(vazn, 0)) / NULLIF(SUM(tedad), 0) AS vazn_vahed
    INTO #fi
    FROM dbo.kharid
    WHERE bayegani = @sal AND tedad > 0
    GROUP BY kod_kala;

    SELECT ka.kod_kala, ka.kod_anbar, CONVERT(float, dbo.mojodi_kala(ka.kod_kala, ka.kod_anbar, @sal)) AS mojodi
    INTO #mojodi
    FROM #kala_anbar AS ka;

    INSERT INTO dbo.kharid
        (kod_noe_kharid, tarikh, shomareh_factor, kod_kala, kod_anbar, tedad, vazn, standard_vazn, arzesh_kol,
         mojodi_aval_doreh, sabt_hesabdari, tolidi, nahveh_tasvieh, bayegani, sharh_kala_dar_in_kharid)
    SELECT 6, @tarikh, 1, m.kod_kala, m.kod_anbar, m.mojodi,
           ISNULL(f.vazn_vahed, 0) * m.mojodi, ISNULL(f.vazn_vahed, 0) * m.mojodi,
           ISNULL(f.fi, 0) * m.mojodi,
           'True', 'True', 'False', 0, @sal_bad, N'موجودی پایان دوره سال ' + @sal
    FROM #mojodi AS m
         LEFT OUTER JOIN #fi AS f ON f.kod_kala = m.kod_kala
    WHERE m.mojodi > 0;

    DROP TABLE #kala_anbar;
    DROP TABLE #fi;
    DROP TABLE #mojodi;
END
