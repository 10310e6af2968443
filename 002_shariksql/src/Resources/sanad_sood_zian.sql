-- Closing profit-and-loss voucher of the fiscal year (form_khadamat, button_sood_zian).
-- No placeholders: the year is the user's working year, dbo.sal_jari_user(). The caller posts the year's documents and
-- runs update_hesab_moein_bed_bes first, then this text as one batch, then asnad_shomareh_sanad_update 1.
-- Every line has noe 10 and tafzil_1 27, the marks the caller uses to find and delete this voucher.
-- Each income and expense account (moein codes 4 to 8; 9 are the memo and gold-weight accounts) is closed
-- by its balance for the year, and the net goes to the profit-and-loss account (sanad_auto 441).
SET NOCOUNT ON;
DECLARE @sal nvarchar(4) = CONVERT(nvarchar(4), dbo.sal_jari_user());
DECLARE @moi_sood_zian nvarchar(20) = (SELECT TOP (1) CONVERT(nvarchar(20), id) FROM dbo.hesab_moi WHERE sanad_auto = 441);
DECLARE @payan nvarchar(5) = ISNULL(NULLIF((SELECT TOP (1) sal_payan FROM dbo.options), N''), N'12/29');
DECLARE @tarikh nvarchar(10) = CASE WHEN LEFT(@payan, 2) = N'12' THEN @sal ELSE CONVERT(nvarchar(4), CONVERT(int, @sal) + 1) END + N'/' + @payan;

IF @sal IS NOT NULL AND @moi_sood_zian IS NOT NULL
BEGIN
    -- a voucher issued before is replaced
    DELETE dbo.hesab_asnad_auto WHERE bayegani = @sal AND noe = 10 AND tafzil_1 = 27;

    SELECT CONVERT(nvarchar(20), moi_id) AS moi_id,
           SUM(ISNULL(debit, 0) - ISNULL(credit, 0)) AS mandeh
    INTO #mandeh
    FROM dbo.hesab_asnad_auto
    WHERE bayegani = @sal
      AND LEFT(CONVERT(nvarchar(20), moi_id), 1) IN (N'4', N'5', N'6', N'7', N'8')
      AND CONVERT(nvarchar(20), moi_id) <> @moi_sood_zian
    GROUP BY CONVERT(nvarchar(20), moi_id)
    HAVING SUM(ISNULL(debit, 0) - ISNULL(credit, 0)) <> 0;

    DECLARE @shomareh int = ISNULL((SELECT MAX(CONVERT(int, shomareh)) FROM dbo.hesab_asnad_auto WHERE bayegani = @sal), 0) + 1;
    DECLARE @khales money = ISNULL((SELECT SUM(mandeh) FROM #mandeh), 0);

    IF EXISTS (SELECT 1 FROM #mandeh)
    BEGIN
        INSERT INTO dbo.hesab_asnad_auto
            (id_other, tarikh, shomareh, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, modir_id, noe,
             shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, shomareh_update)
        SELECT 0, @tarikh, @shomareh, @shomareh, moi_id, 27, 0, 0, 0, 10,
               0, @tarikh, 0, 0, N'بستن حساب های سود و زیان',
               CASE WHEN mandeh < 0 THEN -mandeh ELSE 0 END,
               CASE WHEN mandeh > 0 THEN mandeh ELSE 0 END,
               @sal, @shomareh
        FROM #mandeh
        UNION ALL
        -- debit when the year ends with a loss, credit when it ends with a profit
        SELECT 0, @tarikh, @shomareh, @shomareh, @moi_sood_zian, 27, 0, 0, 0, 10,
               0, @tarikh, 0, 0,
               CASE WHEN @khales > 0 THEN N'زیان سال ' ELSE N'سود سال ' END + @sal,
               CASE WHEN @khales > 0 THEN @khales ELSE 0 END,
               CASE WHEN @khales < 0 THEN -@khales ELSE 0 END,
               @sal, @shomareh
        WHERE @khales <> 0;
    END

    DROP TABLE #mandeh;
END
