-- bazsazi_bank12: posting documents to the ledger (hesab_asnad_auto) and voucher numbering.
-- Accounts come from hesab_moi.sanad_auto (dbo.moein_auto): 224 stock, 240 cash, 2402 currency
-- cash, 241 bank, 23900/23901 cheques received in cash box / at bank, 23902 debtors,
-- 33901 cheques payable, 339 creditors, 600 sales, 601 sales discounts, 629 other income,
-- 700 expenses, 711 cost of sales, 901/902 gold weight control. A document one of whose accounts
-- is missing posts nothing (and a procedure that marks it posted leaves it unposted).
-- noe of a line: 1 purchase, 2 sale, 88 sale cost/return, 3 receipt, 4 payment, 6 made jewellery,
-- 8 purchase return, 0 manual (atf 6313999 = transfer voucher), > 1000 gold exchange.

-- Voucher numbers: shomareh_auto from dbo.shomareh_sanad, then shomareh_update numbered
-- 1.. per fiscal year in date order (closing voucher noe 10 last on its day).
-- @noe = 1: the working fiscal year; otherwise every year.
IF OBJECT_ID(N'dbo.asnad_shomareh_sanad_update', N'P') IS NOT NULL DROP PROCEDURE dbo.asnad_shomareh_sanad_update
GO
CREATE PROCEDURE dbo.asnad_shomareh_sanad_update @noe int = 1
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = CASE WHEN @noe = 1 THEN dbo.sal_jari_user() END
    UPDATE dbo.hesab_asnad_auto
    SET shomareh_auto = dbo.shomareh_sanad(CASE WHEN noe = 0 AND ISNULL(atf, 0) <> 6313999 THEN 33
                                                WHEN noe = 0 AND ISNULL(atf, 0) = 6313999 THEN 3 ELSE noe END, tarikh, shomareh)
    WHERE (@sal IS NULL OR bayegani = @sal)
    ;WITH s AS (
        SELECT shomareh_update,
               DENSE_RANK() OVER (PARTITION BY bayegani
                                  ORDER BY tarikh, CASE WHEN noe = 10 THEN 1 ELSE 0 END, shomareh_auto) AS n
        FROM dbo.hesab_asnad_auto
        WHERE (@sal IS NULL OR bayegani = @sal))
    UPDATE s SET shomareh_update = n WHERE ISNULL(shomareh_update, -1) <> n
END
GO
-- Tidies the amounts of the ledger lines: no NULLs, no negative sides.
IF OBJECT_ID(N'dbo.update_hesab_moein_bed_bes', N'P') IS NOT NULL DROP PROCEDURE dbo.update_hesab_moein_bed_bes
GO
CREATE PROCEDURE dbo.update_hesab_moein_bed_bes
AS
BEGIN
    SET NOCOUNT ON
    UPDATE dbo.hesab_asnad_auto SET debit = ISNULL(debit, 0), credit = ISNULL(credit, 0)
    WHERE debit IS NULL OR credit IS NULL
    UPDATE dbo.hesab_asnad_auto
    SET debit = CASE WHEN debit < 0 THEN 0 ELSE debit END + CASE WHEN credit < 0 THEN -credit ELSE 0 END,
        credit = CASE WHEN credit < 0 THEN 0 ELSE credit END + CASE WHEN debit < 0 THEN -debit ELSE 0 END
    WHERE debit < 0 OR credit < 0
    -- a line with both sides keeps only the net
    UPDATE dbo.hesab_asnad_auto
    SET debit = CASE WHEN debit > credit THEN debit - credit ELSE 0 END,
        credit = CASE WHEN credit > debit THEN credit - debit ELSE 0 END
    WHERE debit > 0 AND credit > 0
END
GO
-- Voucher number of a posted document, or the next free one of the year.
IF OBJECT_ID(N'dbo.shomareh_sanad_sanad_jadid', N'P') IS NOT NULL DROP PROCEDURE dbo.shomareh_sanad_sanad_jadid
GO
CREATE PROCEDURE dbo.shomareh_sanad_sanad_jadid @sal nvarchar(4), @shomareh int OUTPUT
AS
BEGIN
    SET NOCOUNT ON
    SET @shomareh = ISNULL((SELECT MAX(shomareh_update) FROM dbo.hesab_asnad_auto WHERE bayegani = @sal), 0) + 1
END
GO
-- Transfer voucher between cash, bank, persons, expenses and income (daryaft_sayer, aghsati).
-- @noe_enteghal 1 payment, 2 receipt, 3 transfer. @kod: 3 characters for the receiving side,
-- 3 for the paying side: 240 cash, 239 persons, 241 bank, 242 petty cash, 500/555 expenses,
-- 600/666 income (555/666 carry the project in tafzil_2).
IF OBJECT_ID(N'dbo.enteghal_bank_va_sandogh', N'P') IS NOT NULL DROP PROCEDURE dbo.enteghal_bank_va_sandogh
GO
CREATE PROCEDURE dbo.enteghal_bank_va_sandogh
    @noe_enteghal int, @id_sanad int, @kod nvarchar(6), @tarikh nvarchar(10), @kod_daryaft_konandeh nvarchar(20),
    @tafzil_2 nvarchar(20), @kod_pardakht_konandeh nvarchar(20), @mablagh money, @sharh nvarchar(500), @id_user nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    IF ISNULL(@mablagh, 0) <= 0 OR LEN(ISNULL(@kod, N'')) <> 6 RETURN
    DECLARE @sal nvarchar(4) = dbo.sal_mali(@tarikh)
    DECLARE @k_bed nvarchar(3) = LEFT(@kod, 3), @k_bes nvarchar(3) = RIGHT(@kod, 3)
    DECLARE @moi_bed nvarchar(20) = dbo.moein_auto(CASE @k_bed WHEN N'240' THEN 240 WHEN N'239' THEN 23902 WHEN N'241' THEN 241
                                   WHEN N'242' THEN 242 WHEN N'500' THEN 700 WHEN N'555' THEN 700 WHEN N'600' THEN 629 WHEN N'666' THEN 629 END)
    DECLARE @moi_bes nvarchar(20) = dbo.moein_auto(CASE @k_bes WHEN N'240' THEN 240 WHEN N'239' THEN 23902 WHEN N'241' THEN 241
                                   WHEN N'242' THEN 242 WHEN N'500' THEN 700 WHEN N'555' THEN 700 WHEN N'600' THEN 629 WHEN N'666' THEN 629 END)
    IF @moi_bed IS NULL OR @moi_bes IS NULL RETURN
    DECLARE @sh int
    IF ISNULL(@id_sanad, 0) > 0 SET @sh = @id_sanad
    ELSE EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                 shomareh_factor, tarikh_factor, kod_hesabdar, modir_id, sabt, sharh, debit, credit, bayegani)
    VALUES (@tarikh, @sh, @sh, @moi_bed, @kod_daryaft_konandeh, CASE WHEN @k_bed IN (N'555', N'666') THEN @tafzil_2 ELSE N'0' END, N'0',
            0, 6313999, @noe_enteghal, @sh, @tarikh, @id_user, @id_user, 1, @sharh, @mablagh, 0, @sal),
           (@tarikh, @sh, @sh, @moi_bes, @kod_pardakht_konandeh, CASE WHEN @k_bes IN (N'555', N'666') THEN @tafzil_2 ELSE N'0' END, N'0',
            0, 6313999, @noe_enteghal, @sh, @tarikh, @id_user, @id_user, 1, @sharh, 0, @mablagh, @sal)
    UPDATE dbo.hesab_asnad_auto SET shomareh_auto = dbo.shomareh_sanad(3, tarikh, shomareh)
    WHERE bayegani = @sal AND tarikh = @tarikh AND shomareh = @sh AND atf = 6313999
END
GO
-- Gold/rial exchange voucher of a person: rial side in the debtors account, weight side in
-- the account options.kod_bes_bed_tala names (default 339, as talaei_kardan_faktor), line noe = @noe (> 1000).
-- Odd @noe: the person gives rials for gold; even: gives gold for rials.
-- @hesab_havaleh (non-zero) takes the rial side instead of the person.
IF OBJECT_ID(N'dbo.sanad_tabdilat_tala', N'P') IS NOT NULL DROP PROCEDURE dbo.sanad_tabdilat_tala
GO
IF OBJECT_ID(N'dbo.sanad_tabdilat_tala', N'FN') IS NOT NULL DROP FUNCTION dbo.sanad_tabdilat_tala
GO
CREATE PROCEDURE dbo.sanad_tabdilat_tala
    @shomareh int, @shomareh_update int, @tarikh nvarchar(10), @sal nvarchar(4), @kod_ashkhas nvarchar(20),
    @vazn float, @ayar float, @mablagh money, @noe int, @id_user nvarchar(20), @hesab_havaleh nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    IF ISNULL(@mablagh, 0) = 0 AND ISNULL(@vazn, 0) = 0 RETURN
    DECLARE @moi_ril nvarchar(20) = dbo.moein_auto(23902)
    DECLARE @moi_tala nvarchar(20) = dbo.moein_auto(ISNULL((SELECT TOP (1) kod_bes_bed_tala FROM dbo.options), 339))
    IF @moi_tala IS NULL SET @moi_tala = dbo.moein_auto(902)
    IF @moi_ril IS NULL OR @moi_tala IS NULL RETURN
    DECLARE @tafzil_ril nvarchar(20) = CASE WHEN ISNULL(@hesab_havaleh, N'0') NOT IN (N'', N'0') THEN @hesab_havaleh ELSE @kod_ashkhas END
    DECLARE @bed bit = CASE WHEN ABS(ISNULL(@noe, 0)) % 2 = 1 THEN 1 ELSE 0 END
    DECLARE @sharh nvarchar(300) = N'تبادل طلا و ریال - وزن ' + dbo.format_number(@vazn) + N' عیار ' + dbo.format_number(@ayar)
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor, tarikh_factor,
                                 kod_hesabdar, sabt, sharh, debit, credit, vazn, bayegani)
    VALUES (@tarikh, @shomareh, @shomareh_update, @moi_ril, @tafzil_ril, N'0', N'0', @noe, @shomareh, @tarikh, @id_user, 1, @sharh,
            CASE WHEN @bed = 0 THEN @mablagh ELSE 0 END, CASE WHEN @bed = 1 THEN @mablagh ELSE 0 END, 0, @sal),
           (@tarikh, @shomareh, @shomareh_update, @moi_tala, @kod_ashkhas, N'0', N'0', @noe, @shomareh, @tarikh, @id_user, 1, @sharh,
            CASE WHEN @bed = 1 THEN @mablagh ELSE 0 END, CASE WHEN @bed = 0 THEN @mablagh ELSE 0 END,
            ISNULL(@vazn, 0) * ISNULL(NULLIF(@ayar, 0), 750) / 750.0, @sal)
    UPDATE dbo.hesab_asnad_auto SET shomareh_auto = dbo.shomareh_sanad(@noe, tarikh, shomareh)
    WHERE bayegani = @sal AND tarikh = @tarikh AND shomareh = @shomareh AND noe = @noe
END
GO
-- Purchase invoice voucher (noe 1): stock debit per warehouse, supplier credit; goods made
-- in house (tolidi) credit expenses. @noe 2 (re)posts, 3 removes, 36 posts as made jewellery (noe 6).
IF OBJECT_ID(N'dbo.update_asnad_kharid_kol', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_kharid_kol
GO
CREATE PROCEDURE dbo.update_asnad_kharid_kol @noe int, @tarikh nvarchar(10), @shomareh nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @noe_sanad int = CASE WHEN @noe = 36 THEN 6 ELSE 1 END
    DECLARE @sal nvarchar(4) = (SELECT TOP (1) bayegani FROM dbo.kharid WHERE tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh)
    IF @sal IS NULL SET @sal = dbo.sal_mali(@tarikh)
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto
                       WHERE noe = @noe_sanad AND tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND ISNULL(id_other, 0) = 0)
    DELETE dbo.hesab_asnad_auto WHERE noe IN (1, 6) AND tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND ISNULL(id_other, 0) = 0
    IF @noe = 3 RETURN
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @moi_anbar nvarchar(20) = dbo.moein_auto(224), @moi_froshandeh nvarchar(20) = dbo.moein_auto(339), @moi_hazineh nvarchar(20) = dbo.moein_auto(700)
    DECLARE @k TABLE (kod_anbar nvarchar(20), kod_froshandeh nvarchar(20), tolidi int, ril money, hesabdar nvarchar(20), sharh nvarchar(300))
    INSERT @k
    SELECT CONVERT(nvarchar(20), kod_anbar), CONVERT(nvarchar(20), kod_froshandeh), CASE WHEN ISNULL(TRY_CONVERT(int, tolidi), 0) <> 0 THEN 1 ELSE 0 END,
           SUM(ISNULL(arzesh_kol, 0)), MAX(CONVERT(nvarchar(20), kod_hesabdar)),
           N'خرید طی فاکتور ' + @shomareh + ISNULL(N' فروشنده ' + MAX(shomareh_factor_froshandeh), N'')
    FROM dbo.kharid
    WHERE tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh
      AND ISNULL(TRY_CONVERT(int, kod_noe_kharid), 0) NOT IN (333) AND ISNULL(TRY_CONVERT(int, mojodi_aval_doreh), 0) = 0
      AND ISNULL(tarikh_bargasht, N'') = N''
    GROUP BY kod_anbar, kod_froshandeh, CASE WHEN ISNULL(TRY_CONVERT(int, tolidi), 0) <> 0 THEN 1 ELSE 0 END
    HAVING SUM(ISNULL(arzesh_kol, 0)) <> 0
    IF @moi_anbar IS NULL OR EXISTS (SELECT 1 FROM @k WHERE CASE WHEN tolidi = 1 THEN @moi_hazineh ELSE @moi_froshandeh END IS NULL) RETURN
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor, tarikh_factor,
                                 kod_hesabdar, sabt, sharh, debit, credit, bayegani, id_other)
    SELECT @tarikh, @shomareh, @sh, @moi_anbar, kod_anbar, N'0', N'0', @noe_sanad, @shomareh, @tarikh, hesabdar, 1, sharh, ril, 0, @sal, 0 FROM @k
    UNION ALL
    SELECT @tarikh, @shomareh, @sh, CASE WHEN tolidi = 1 THEN @moi_hazineh ELSE @moi_froshandeh END, kod_froshandeh, N'0', N'0',
           @noe_sanad, @shomareh, @tarikh, hesabdar, 1, sharh, 0, ril, @sal, 0 FROM @k
    UPDATE dbo.hesab_asnad_auto SET shomareh_auto = dbo.shomareh_sanad(noe, tarikh, shomareh)
    WHERE noe = @noe_sanad AND tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh
    UPDATE dbo.kharid SET sabt_hesabdari = 1 WHERE tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh
END
GO
-- Voucher of one purchase line (made jewellery): lines noe 1 with id_other = the line id.
-- @akharin = 1 also posts the rest of its invoice.
IF OBJECT_ID(N'dbo.update_asnad_kharid', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_kharid
GO
CREATE PROCEDURE dbo.update_asnad_kharid @noe int, @id bigint, @akharin int = 0
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 1 AND id_other = @id
    IF @noe = 3 RETURN
    DECLARE @tarikh nvarchar(10), @shomareh nvarchar(20), @sal nvarchar(4), @ril money, @anbar nvarchar(20), @froshandeh nvarchar(20), @hesabdar nvarchar(20)
    SELECT @tarikh = tarikh, @shomareh = CONVERT(nvarchar(20), shomareh_factor), @sal = bayegani, @ril = ISNULL(arzesh_kol, 0),
           @anbar = CONVERT(nvarchar(20), kod_anbar), @froshandeh = CONVERT(nvarchar(20), kod_froshandeh), @hesabdar = CONVERT(nvarchar(20), kod_hesabdar)
    FROM dbo.kharid WHERE id = @id
    IF @tarikh IS NULL OR @ril = 0 RETURN
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto WHERE noe IN (1, 6) AND tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @sharh nvarchar(300) = N'خرید طی فاکتور ' + @shomareh
    IF dbo.moein_auto(224) IS NULL OR dbo.moein_auto(339) IS NULL RETURN
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor, tarikh_factor,
                                 kod_hesabdar, sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    VALUES (@tarikh, @shomareh, @sh, dbo.moein_auto(224), @anbar, N'0', N'0', 1, @shomareh, @tarikh, @hesabdar, 1, @sharh, @ril, 0, @sal, @id, dbo.shomareh_sanad(1, @tarikh, @shomareh)),
           (@tarikh, @shomareh, @sh, dbo.moein_auto(339), @froshandeh, N'0', N'0', 1, @shomareh, @tarikh, @hesabdar, 1, @sharh, 0, @ril, @sal, @id, dbo.shomareh_sanad(1, @tarikh, @shomareh))
    UPDATE dbo.kharid SET sabt_hesabdari = 1 WHERE id = @id
    IF @akharin = 1 AND EXISTS (SELECT 1 FROM dbo.kharid WHERE tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND id <> @id
                                AND ISNULL(sabt_hesabdari, 0) = 0 AND ISNULL(TRY_CONVERT(int, kod_noe_kharid), 0) NOT IN (30, 333))
        EXEC dbo.update_asnad_kharid_kol 2, @tarikh, @shomareh
END
GO
-- Posts every unposted purchase invoice of a year (shop mode).
IF OBJECT_ID(N'dbo.update_asnad_kharid_kol_froshgahi', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_kharid_kol_froshgahi
GO
CREATE PROCEDURE dbo.update_asnad_kharid_kol_froshgahi @sal nvarchar(4)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @f TABLE (n int IDENTITY(1, 1), tarikh nvarchar(10), shomareh nvarchar(20))
    INSERT @f (tarikh, shomareh)
    SELECT tarikh, CONVERT(nvarchar(20), shomareh_factor) FROM dbo.kharid
    WHERE bayegani = @sal AND ISNULL(sabt_hesabdari, 0) = 0 AND ISNULL(TRY_CONVERT(int, mojodi_aval_doreh), 0) = 0
      AND ISNULL(TRY_CONVERT(int, kod_noe_kharid), 0) IN (0, 1, 2, 3, 9, 103)
    GROUP BY tarikh, shomareh_factor
    DECLARE @i int = 1, @max int = (SELECT COUNT(*) FROM @f), @t nvarchar(10), @s nvarchar(20)
    WHILE @i <= @max
    BEGIN
        SELECT @t = tarikh, @s = shomareh FROM @f WHERE n = @i
        EXEC dbo.update_asnad_kharid_kol 2, @t, @s
        SET @i = @i + 1
    END
END
GO
-- Purchase return (noe 8, id_other = purchase line): supplier debit, stock credit.
IF OBJECT_ID(N'dbo.update_sanad_kharid_bargashti', N'P') IS NOT NULL DROP PROCEDURE dbo.update_sanad_kharid_bargashti
GO
CREATE PROCEDURE dbo.update_sanad_kharid_bargashti @kod_kala nvarchar(50), @kod_anbar nvarchar(20), @tarikh_bargasht nvarchar(10),
                                                   @tedad float, @id bigint
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 8 AND id_other = @id
    DECLARE @ril money, @sal nvarchar(4), @froshandeh nvarchar(20), @shomareh nvarchar(20), @tarikh nvarchar(10)
    SELECT @ril = CASE WHEN ISNULL(arzesh_bargashti, 0) > 0 THEN arzesh_bargashti
                       ELSE ISNULL(arzesh_kol, 0) * CASE WHEN ISNULL(tedad, 0) > 0 AND ISNULL(@tedad, 0) > 0 THEN @tedad / tedad ELSE 1 END END,
           @froshandeh = CONVERT(nvarchar(20), kod_froshandeh), @shomareh = CONVERT(nvarchar(20), shomareh_factor), @tarikh = tarikh
    FROM dbo.kharid WHERE id = @id
    IF ISNULL(@ril, 0) = 0 OR ISNULL(@tarikh_bargasht, N'') = N'' RETURN
    SET @sal = dbo.sal_mali(@tarikh_bargasht)
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto WHERE noe = 8 AND tarikh = @tarikh_bargasht AND bayegani = @sal)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @sharh nvarchar(300) = N'برگشت از خرید فاکتور ' + @shomareh + N' مورخ ' + @tarikh
    IF dbo.moein_auto(339) IS NULL OR dbo.moein_auto(224) IS NULL RETURN
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, tedad, bayegani, id_other, shomareh_auto)
    VALUES (@tarikh_bargasht, 0, @sh, dbo.moein_auto(339), @froshandeh, N'0', N'0', 8, @shomareh, @tarikh, 1, @sharh, @ril, 0, @tedad, @sal, @id, dbo.shomareh_sanad(8, @tarikh_bargasht, 0)),
           (@tarikh_bargasht, 0, @sh, dbo.moein_auto(224), @kod_anbar, N'0', N'0', 8, @shomareh, @tarikh, 1, @sharh, 0, @ril, @tedad, @sal, @id, dbo.shomareh_sanad(8, @tarikh_bargasht, 0))
END
GO
-- Sale invoice voucher (noe 2 sale, noe 88 its cost), one voucher per sale day:
-- customer debit / sales credit; cost of sales debit / stock credit; consumption (noe_frosh 7)
-- expense debit at cost (project in tafzil_2). Transfers (333) and returned lines post nothing.
-- @noe 2 (re)posts, 3 removes.
IF OBJECT_ID(N'dbo.update_asnad_frosh_kol', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_frosh_kol
GO
CREATE PROCEDURE dbo.update_asnad_frosh_kol @noe int, @tarikh nvarchar(10), @shomareh nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe IN (2, 88) AND tarikh_factor = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND ISNULL(id_other, 0) = 0
    IF @noe = 3 RETURN
    DECLARE @sal nvarchar(4) = (SELECT TOP (1) bayegani FROM dbo.frosh WHERE tarikh_frosh = @tarikh AND CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh)
    IF @sal IS NULL RETURN
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto WHERE noe IN (2, 88) AND tarikh = @tarikh AND bayegani = @sal AND shomareh = 0)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @f TABLE (noe_sanad int, moi_id nvarchar(20), tafzil_1 nvarchar(20), tafzil_2 nvarchar(20), debit money, credit money, sharh nvarchar(300))
    DECLARE @sharh nvarchar(300) = N'فروش طی فاکتور ' + @shomareh
    INSERT @f
    SELECT 2, dbo.moein_auto(23902), CONVERT(nvarchar(20), kod_kharidar), N'0', SUM(ISNULL(arzesh_kol, 0)), 0, @sharh
    FROM dbo.frosh WHERE tarikh_frosh = @tarikh AND CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh
      AND ISNULL(TRY_CONVERT(int, noe_frosh), 0) NOT IN (7, 333) AND ISNULL(tarikh_bargasht, N'') = N''
    GROUP BY kod_kharidar
    INSERT @f
    SELECT 2, dbo.moein_auto(600), N'0', N'0', 0, debit, @sharh FROM @f WHERE noe_sanad = 2
    INSERT @f
    SELECT 88, CASE WHEN ISNULL(TRY_CONVERT(int, noe_frosh), 0) = 7 THEN dbo.moein_auto(700) ELSE dbo.moein_auto(711) END,
           CASE WHEN ISNULL(TRY_CONVERT(int, noe_frosh), 0) = 7 THEN CONVERT(nvarchar(20), kod_bed_bes_va_raygan) ELSE N'0' END, N'0',
           SUM(ISNULL(ghimat_tamam_shodeh_frosh, 0)), 0, N'بهای تمام شده ' + @sharh
    FROM dbo.frosh WHERE tarikh_frosh = @tarikh AND CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh
      AND ISNULL(TRY_CONVERT(int, noe_frosh), 0) NOT IN (333) AND ISNULL(tarikh_bargasht, N'') = N''
    GROUP BY CASE WHEN ISNULL(TRY_CONVERT(int, noe_frosh), 0) = 7 THEN 1 ELSE 0 END, CASE WHEN ISNULL(TRY_CONVERT(int, noe_frosh), 0) = 7 THEN CONVERT(nvarchar(20), kod_bed_bes_va_raygan) ELSE N'0' END
    INSERT @f
    SELECT 88, dbo.moein_auto(224), CONVERT(nvarchar(20), kod_anbar), N'0', 0, SUM(ISNULL(ghimat_tamam_shodeh_frosh, 0)), N'بهای تمام شده ' + @sharh
    FROM dbo.frosh WHERE tarikh_frosh = @tarikh AND CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh
      AND ISNULL(TRY_CONVERT(int, noe_frosh), 0) NOT IN (333) AND ISNULL(tarikh_bargasht, N'') = N''
    GROUP BY kod_anbar
    IF EXISTS (SELECT 1 FROM @f WHERE moi_id IS NULL AND ISNULL(debit, 0) + ISNULL(credit, 0) <> 0) RETURN
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT @tarikh, 0, @sh, moi_id, tafzil_1, tafzil_2, N'0', noe_sanad, @shomareh, @tarikh, 1, sharh, debit, credit, @sal, 0,
           dbo.shomareh_sanad(2, @tarikh, 0)
    FROM @f WHERE ISNULL(debit, 0) + ISNULL(credit, 0) <> 0
    UPDATE dbo.frosh SET sabt_hesabdari = 1 WHERE tarikh_frosh = @tarikh AND CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh
END
GO
-- Posts every sale invoice of a year (daily sale vouchers).
IF OBJECT_ID(N'dbo.update_sanad_frosh_rozaneh_tala', N'P') IS NOT NULL DROP PROCEDURE dbo.update_sanad_frosh_rozaneh_tala
GO
CREATE PROCEDURE dbo.update_sanad_frosh_rozaneh_tala @sal nvarchar(4)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @f TABLE (n int IDENTITY(1, 1), tarikh nvarchar(10), shomareh nvarchar(20))
    INSERT @f (tarikh, shomareh)
    SELECT tarikh_frosh, CONVERT(nvarchar(20), frosh_shomareh_factor) FROM dbo.frosh
    WHERE bayegani = @sal GROUP BY tarikh_frosh, frosh_shomareh_factor ORDER BY tarikh_frosh, frosh_shomareh_factor
    DECLARE @i int = 1, @max int = (SELECT COUNT(*) FROM @f), @t nvarchar(10), @s nvarchar(20)
    WHILE @i <= @max
    BEGIN
        SELECT @t = tarikh, @s = shomareh FROM @f WHERE n = @i
        EXEC dbo.update_asnad_frosh_kol 2, @t, @s
        SET @i = @i + 1
    END
END
GO
-- Sale return of one line (noe 88, id_other = the sale line) on @tarikh:
-- sales debit / customer credit, stock debit / cost of sales credit. @noe 3 removes it.
IF OBJECT_ID(N'dbo.update_sanad_frosh_bargashti', N'P') IS NOT NULL DROP PROCEDURE dbo.update_sanad_frosh_bargashti
GO
CREATE PROCEDURE dbo.update_sanad_frosh_bargashti @noe int, @noe_2 int, @tarikh nvarchar(10), @id bigint
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 88 AND id_other = @id
    IF @noe = 3 RETURN
    DECLARE @ril money, @cost money, @kharidar nvarchar(20), @anbar nvarchar(20), @shomareh nvarchar(20), @tarikh_frosh nvarchar(10)
    SELECT @ril = ISNULL(arzesh_kol, 0), @cost = ISNULL(ghimat_tamam_shodeh_frosh, 0), @kharidar = CONVERT(nvarchar(20), kod_kharidar),
           @anbar = CONVERT(nvarchar(20), kod_anbar), @shomareh = CONVERT(nvarchar(20), frosh_shomareh_factor), @tarikh_frosh = tarikh_frosh
    FROM dbo.frosh WHERE id = @id
    IF @tarikh_frosh IS NULL RETURN
    DECLARE @sal nvarchar(4) = dbo.sal_mali(@tarikh)
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto WHERE noe IN (2, 88) AND tarikh = @tarikh AND bayegani = @sal AND shomareh = 0)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @sharh nvarchar(300) = N'برگشت از فروش فاکتور ' + @shomareh + N' مورخ ' + @tarikh_frosh
    IF dbo.moein_auto(600) IS NULL OR dbo.moein_auto(23902) IS NULL OR (@cost <> 0 AND (dbo.moein_auto(224) IS NULL OR dbo.moein_auto(711) IS NULL)) RETURN
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT @tarikh, 0, @sh, m, t, N'0', N'0', 88, @shomareh, @tarikh_frosh, 1, @sharh, d, c, @sal, @id, dbo.shomareh_sanad(2, @tarikh, 0)
    FROM (VALUES (dbo.moein_auto(600), N'0', @ril, CONVERT(money, 0)), (dbo.moein_auto(23902), @kharidar, 0, @ril),
                 (dbo.moein_auto(224), @anbar, @cost, 0), (dbo.moein_auto(711), N'0', 0, @cost)) v (m, t, d, c)
    WHERE d + c <> 0
END
GO
-- Receipt voucher (noe 3, id_other = the receipt line), as the receipt screen stores it (ril = the amount
-- settled, ril_taffikh_ezafeh_kasri = the extra amount (+) or discount (-)): cash 240 / card 241 / cheque in
-- cash box 23900 / currency 2402 debit with the money received (ril + adjustment), payer credit (debtors)
-- with ril; the adjustment goes to sales discounts 601, an extra amount credit, a discount debit.
-- @noe 2 (re)posts, 3 removes (with the cheque's later bank lines). @akharin = 1 (last line of the receipt) marks it posted.
IF OBJECT_ID(N'dbo.update_asnad_daryaft', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_daryaft
GO
CREATE PROCEDURE dbo.update_asnad_daryaft @noe int, @id bigint, @akharin int = 0
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 3 AND id_other = @id AND ISNULL(atf, 0) = 0
    IF @noe = 3
    BEGIN
        DELETE dbo.hesab_asnad_auto WHERE noe = 3 AND id_other = @id
        RETURN
    END
    DECLARE @tarikh nvarchar(10), @shomareh nvarchar(20), @sal nvarchar(4), @ril money, @ezafeh money, @noe_d int,
            @payer nvarchar(20), @gerendeh nvarchar(20), @sharh nvarchar(300)
    SELECT @tarikh = ISNULL(NULLIF(tarikh_ghabz_daryaft, N''), tarikh), @shomareh = CONVERT(nvarchar(20), shomareh_ghabz_daryaft),
           @ril = ISNULL(ril, 0), @ezafeh = ISNULL(ril_taffikh_ezafeh_kasri, 0), @noe_d = ISNULL(noe_daryaft, 1),
           @payer = CONVERT(nvarchar(20), kod_pardakht_konandeh), @gerendeh = CONVERT(nvarchar(20), kod_daryaf_konandeh),
           @sharh = N'دریافت طی قبض ' + ISNULL(CONVERT(nvarchar(20), shomareh_ghabz_daryaft), N'')
                  + CASE WHEN noe_daryaft IN (3, 6, 12) THEN N' چک ' + ISNULL(shomareh_chek, N'') + N' تاریخ ' + ISNULL(tarikh_chek, N'') + N' ' + ISNULL(bank_name, N'')
                         ELSE N'' END + ISNULL(N' ' + sharh, N'')
    FROM dbo.daryaft WHERE id = @id
    IF @tarikh IS NULL OR (@ril = 0 AND @ezafeh = 0) RETURN
    SET @sal = dbo.sal_mali(@tarikh)
    DECLARE @moi nvarchar(20) = dbo.moein_auto(CASE WHEN @noe_d IN (1, 4) THEN 240 WHEN @noe_d IN (2, 5) THEN 241
                                                    WHEN @noe_d IN (3, 6, 12) THEN 23900 ELSE 2402 END)
    IF @moi IS NULL OR dbo.moein_auto(23902) IS NULL OR (@ezafeh <> 0 AND dbo.moein_auto(601) IS NULL) RETURN
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto WHERE noe = 3 AND tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND ISNULL(atf, 0) = 0)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT @tarikh, @shomareh, @sh, m, t, N'0', N'0', 3, 0, @shomareh, @tarikh, 1, @sharh, d, c, @sal, @id, dbo.shomareh_sanad(3, @tarikh, TRY_CONVERT(bigint, @shomareh))
    FROM (VALUES (@moi, @gerendeh, @ril + @ezafeh, CONVERT(money, 0)),
                 (dbo.moein_auto(601), N'0', CASE WHEN @ezafeh < 0 THEN -@ezafeh ELSE 0 END, CASE WHEN @ezafeh > 0 THEN @ezafeh ELSE 0 END),
                 (dbo.moein_auto(23902), @payer, 0, @ril)) v (m, t, d, c)
    WHERE d + c <> 0
    IF @akharin = 1 UPDATE dbo.daryaft SET sabt = 1 WHERE tarikh_ghabz_daryaft = @tarikh AND CONVERT(nvarchar(20), shomareh_ghabz_daryaft) = @shomareh
END
GO
-- Posts every unposted receipt of the working year.
IF OBJECT_ID(N'dbo.update_asnad_daryaft_kol_sabt_nashodeh', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_daryaft_kol_sabt_nashodeh
GO
CREATE PROCEDURE dbo.update_asnad_daryaft_kol_sabt_nashodeh
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = dbo.sal_jari_user()
    DECLARE @d TABLE (n int IDENTITY(1, 1), id bigint)
    INSERT @d (id) SELECT id FROM dbo.daryaft WHERE bayegani = @sal AND ISNULL(sabt, 0) = 0 ORDER BY id
    DECLARE @i int = 1, @max int = (SELECT COUNT(*) FROM @d), @id bigint
    WHILE @i <= @max
    BEGIN
        SELECT @id = id FROM @d WHERE n = @i
        EXEC dbo.update_asnad_daryaft 2, @id, 0
        SET @i = @i + 1
    END
END
GO
-- Cheques handed to a bank (tarikh_vagozari in the working year): cheques at bank 23901 debit
-- (bank kod_bank_vagozari), cheques in cash box 23900 credit. Lines noe 3, atf 1.
IF OBJECT_ID(N'dbo.update_asnad_daryaft_nazd_bank_kol', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_daryaft_nazd_bank_kol
GO
CREATE PROCEDURE dbo.update_asnad_daryaft_nazd_bank_kol
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = dbo.sal_jari_user()
    DELETE h FROM dbo.hesab_asnad_auto h WHERE h.noe = 3 AND h.atf = 1 AND h.bayegani = @sal
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT d.tarikh_vagozari, 0, 0, v.m, v.t, N'0', N'0', 3, 1, d.shomareh_ghabz_daryaft, d.tarikh_ghabz_daryaft, 1,
           N'واگذاری چک ' + ISNULL(d.shomareh_chek, N'') + N' به بانک', v.d, v.c, @sal, d.id, dbo.shomareh_sanad(3, d.tarikh_vagozari, 0)
    FROM dbo.daryaft d
    CROSS APPLY (VALUES (dbo.moein_auto(23901), CONVERT(nvarchar(20), d.kod_bank_vagozari), d.ril, CONVERT(money, 0)),
                        (dbo.moein_auto(23900), CONVERT(nvarchar(20), d.kod_daryaf_konandeh), 0, d.ril)) v (m, t, d, c)
    WHERE d.noe_daryaft IN (3, 6, 12) AND ISNULL(d.tarikh_vagozari, N'') <> N'' AND dbo.sal_mali(d.tarikh_vagozari) = @sal
      AND ISNULL(d.ril, 0) <> 0 AND dbo.moein_auto(23901) IS NOT NULL AND dbo.moein_auto(23900) IS NOT NULL
END
GO
-- Cheques collected (tarikh_vosul_vagozari in the working year): bank 241 debit, cheques at
-- bank 23901 (or in cash box 23900 when never handed over) credit. Lines noe 3, atf 2.
-- A cheque handed on to a person in a payment (pardakht_form: kod_bank_vagozari = the payee, no
-- handover to a bank) is not collected: its payment voucher (update_asnad_pardakht) posts it.
IF OBJECT_ID(N'dbo.update_asnad_daryaft_vosul_shodeh_kol', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_daryaft_vosul_shodeh_kol
GO
CREATE PROCEDURE dbo.update_asnad_daryaft_vosul_shodeh_kol
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = dbo.sal_jari_user()
    DELETE h FROM dbo.hesab_asnad_auto h WHERE h.noe = 3 AND h.atf = 2 AND h.bayegani = @sal
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT d.tarikh_vosul_vagozari, 0, 0, v.m, v.t, N'0', N'0', 3, 2, d.shomareh_ghabz_daryaft, d.tarikh_ghabz_daryaft, 1,
           N'وصول چک ' + ISNULL(d.shomareh_chek, N''), v.d, v.c, @sal, d.id, dbo.shomareh_sanad(3, d.tarikh_vosul_vagozari, 0)
    FROM dbo.daryaft d
    CROSS APPLY (VALUES (dbo.moein_auto(241), CONVERT(nvarchar(20), ISNULL(d.kod_bank_vagozari, d.kod_daryaf_konandeh)), d.ril, CONVERT(money, 0)),
                        (CASE WHEN ISNULL(d.tarikh_vagozari, N'') <> N'' THEN dbo.moein_auto(23901) ELSE dbo.moein_auto(23900) END,
                         CONVERT(nvarchar(20), CASE WHEN ISNULL(d.tarikh_vagozari, N'') <> N'' THEN d.kod_bank_vagozari ELSE d.kod_daryaf_konandeh END), 0, d.ril)) v (m, t, d, c)
    WHERE d.noe_daryaft IN (3, 6, 12) AND ISNULL(d.tarikh_vosul_vagozari, N'') <> N'' AND dbo.sal_mali(d.tarikh_vosul_vagozari) = @sal
      AND ISNULL(d.ril, 0) <> 0 AND (ISNULL(d.tarikh_vagozari, N'') <> N'' OR ISNULL(d.kod_bank_vagozari, 0) = 0)
      AND dbo.moein_auto(241) IS NOT NULL
      AND dbo.moein_auto(CASE WHEN ISNULL(d.tarikh_vagozari, N'') <> N'' THEN 23901 ELSE 23900 END) IS NOT NULL
    EXEC dbo.asnad_shomareh_sanad_update 1
END
GO
-- Payment voucher (noe 4, id_other = the payment line): payee debit (creditors; expenses for
-- noe_pardakht 5), paying account credit: cash 240 (1), cheques payable 33901 (2), bank 241
-- (3, 6), others' cheques 23900 (4), currency cash 2402 (> 100). @noe 2 (re)posts, 3 removes.
IF OBJECT_ID(N'dbo.update_asnad_pardakht', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_pardakht
GO
CREATE PROCEDURE dbo.update_asnad_pardakht @noe int, @id bigint, @akharin int = 0
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 4 AND id_other = @id AND ISNULL(atf, 0) = 0
    IF @noe = 3
    BEGIN
        DELETE dbo.hesab_asnad_auto WHERE noe = 4 AND id_other = @id
        RETURN
    END
    DECLARE @tarikh nvarchar(10), @shomareh nvarchar(20), @sal nvarchar(4), @ril money, @noe_p int, @payee nvarchar(20), @payer nvarchar(20), @sharh nvarchar(300)
    SELECT @tarikh = tarikh, @shomareh = CONVERT(nvarchar(20), shomareh), @ril = ISNULL(mablagh, 0), @noe_p = ISNULL(noe_pardakht, 1),
           @payee = CONVERT(nvarchar(20), ISNULL(kod_daryaft_konandeh, kod_daryaf_konandeh)), @payer = CONVERT(nvarchar(20), kod_pardakht_konandeh),
           @sharh = N'پرداخت طی قبض ' + ISNULL(CONVERT(nvarchar(20), shomareh), N'')
                  + CASE WHEN noe_pardakht IN (2, 4, 6) THEN N' چک ' + ISNULL(shomareh_chek, N'') + N' تاریخ ' + ISNULL(tarikh_chek, N'') ELSE N'' END
                  + ISNULL(N' ' + sharh, N'')
    FROM dbo.pardakht WHERE id = @id
    IF @tarikh IS NULL OR @ril = 0 RETURN
    SET @sal = dbo.sal_mali(@tarikh)
    DECLARE @moi_bed nvarchar(20) = dbo.moein_auto(CASE WHEN @noe_p = 5 THEN 700 ELSE 339 END),
            @moi_bes nvarchar(20) = dbo.moein_auto(CASE WHEN @noe_p = 1 THEN 240 WHEN @noe_p = 2 THEN 33901 WHEN @noe_p IN (3, 5, 6) THEN 241
                                                        WHEN @noe_p = 4 THEN 23900 ELSE 2402 END)
    IF @moi_bed IS NULL OR @moi_bes IS NULL RETURN
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto WHERE noe = 4 AND tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND ISNULL(atf, 0) = 0)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT @tarikh, @shomareh, @sh, m, t, N'0', N'0', 4, 0, @shomareh, @tarikh, 1, @sharh, d, c, @sal, @id, dbo.shomareh_sanad(4, @tarikh, TRY_CONVERT(bigint, @shomareh))
    FROM (VALUES (@moi_bed, @payee, @ril, CONVERT(money, 0)), (@moi_bes, @payer, 0, @ril)) v (m, t, d, c)
    IF @akharin = 1 UPDATE dbo.pardakht SET sabt = 1 WHERE tarikh = @tarikh AND CONVERT(nvarchar(20), shomareh) = @shomareh
END
GO
-- Posts every unposted payment of a year.
IF OBJECT_ID(N'dbo.update_asnad_pardakht_kol', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_pardakht_kol
GO
CREATE PROCEDURE dbo.update_asnad_pardakht_kol @sal nvarchar(4)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @d TABLE (n int IDENTITY(1, 1), id bigint)
    INSERT @d (id) SELECT id FROM dbo.pardakht WHERE bayegani = @sal AND ISNULL(sabt, 0) = 0 ORDER BY id
    DECLARE @i int = 1, @max int = (SELECT COUNT(*) FROM @d), @id bigint
    WHILE @i <= @max
    BEGIN
        SELECT @id = id FROM @d WHERE n = @i
        EXEC dbo.update_asnad_pardakht 2, @id, 0
        SET @i = @i + 1
    END
END
GO
-- Issued cheque passed (tarikh_pass_chek): cheques payable 33901 debit, bank 241 credit
-- (noe 4, atf 1). @noe 2 posts, 3 removes.
IF OBJECT_ID(N'dbo.update_asnad_pardakhtani_pass_shodeh', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_pardakhtani_pass_shodeh
GO
CREATE PROCEDURE dbo.update_asnad_pardakhtani_pass_shodeh @noe int, @id bigint
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 4 AND atf = 1 AND id_other = @id
    IF @noe = 3 RETURN
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT p.tarikh_pass_chek, 0, 0, v.m, CONVERT(nvarchar(20), p.kod_pardakht_konandeh), N'0', N'0', 4, 1, p.shomareh, p.tarikh, 1,
           N'پاس شدن چک ' + ISNULL(p.shomareh_chek, N''), v.d, v.c, dbo.sal_mali(p.tarikh_pass_chek), p.id, dbo.shomareh_sanad(4, p.tarikh_pass_chek, 0)
    FROM dbo.pardakht p
    CROSS APPLY (VALUES (dbo.moein_auto(33901), p.mablagh, CONVERT(money, 0)), (dbo.moein_auto(241), 0, p.mablagh)) v (m, d, c)
    WHERE p.id = @id AND ISNULL(p.tarikh_pass_chek, N'') <> N'' AND ISNULL(p.mablagh, 0) <> 0
      AND dbo.moein_auto(33901) IS NOT NULL AND dbo.moein_auto(241) IS NOT NULL
    EXEC dbo.asnad_shomareh_sanad_update 1
END
GO
-- Issued cheque returned unpaid: the debt comes back to the payee (cheques payable 33901
-- debit, creditors 339 credit) on vajhe_bargashti's date or today (noe 4, atf 2).
IF OBJECT_ID(N'dbo.update_asnad_pardakhtani_bargashti', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_pardakhtani_bargashti
GO
CREATE PROCEDURE dbo.update_asnad_pardakhtani_bargashti @id bigint
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.hesab_asnad_auto WHERE noe = 4 AND atf = 2 AND id_other = @id
    DECLARE @tarikh nvarchar(10) = dbo.fardate(GETDATE())
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, shomareh_factor, tarikh_factor,
                                 sabt, sharh, debit, credit, bayegani, id_other, shomareh_auto)
    SELECT @tarikh, 0, 0, v.m, v.t, N'0', N'0', 4, 2, p.shomareh, p.tarikh, 1,
           N'برگشت چک ' + ISNULL(p.shomareh_chek, N''), v.d, v.c, dbo.sal_mali(@tarikh), p.id, dbo.shomareh_sanad(4, @tarikh, 0)
    FROM dbo.pardakht p
    CROSS APPLY (VALUES (dbo.moein_auto(33901), CONVERT(nvarchar(20), p.kod_pardakht_konandeh), p.mablagh, CONVERT(money, 0)),
                        (dbo.moein_auto(339), CONVERT(nvarchar(20), ISNULL(p.kod_daryaft_konandeh, p.kod_daryaf_konandeh)), 0, p.mablagh)) v (m, t, d, c)
    WHERE p.id = @id AND ISNULL(p.mablagh, 0) <> 0 AND dbo.moein_auto(33901) IS NOT NULL AND dbo.moein_auto(339) IS NOT NULL
    EXEC dbo.asnad_shomareh_sanad_update 1
END
GO
-- Cost of one sale line: quantity times the item's average cost up to the sale date.
IF OBJECT_ID(N'dbo.ghimat_tamam_shodeh_update', N'P') IS NOT NULL DROP PROCEDURE dbo.ghimat_tamam_shodeh_update
GO
CREATE PROCEDURE dbo.ghimat_tamam_shodeh_update @id bigint
AS
BEGIN
    SET NOCOUNT ON
    UPDATE dbo.frosh
    SET ghimat_tamam_shodeh_frosh = ISNULL(tedad, 0) * dbo.fi_vahed_mavad_masrafi(bayegani, tarikh_frosh, kod_kala)
    WHERE id = @id
END
GO
-- Cost of every sale line of a year.
IF OBJECT_ID(N'dbo.ghimat_update', N'P') IS NOT NULL DROP PROCEDURE dbo.ghimat_update
GO
CREATE PROCEDURE dbo.ghimat_update @sal nvarchar(4)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE dbo.frosh
    SET ghimat_tamam_shodeh_frosh = ISNULL(tedad, 0) * dbo.fi_vahed_mavad_masrafi(bayegani, tarikh_frosh, kod_kala)
    WHERE bayegani = @sal
END
GO

-- ===================== opening balances, fixed assets, payroll, jewellery (second part) =====================

-- Opening voucher (noe 10), stock part: the year's opening stock rows (kharid.mojodi_aval_doreh)
-- per warehouse on the stock account 224; gold rows without a value are valued at
-- @arzesh_roz_tala a gram of 750 gold. Earlier stock lines of the opening voucher are replaced.
IF OBJECT_ID(N'dbo.update_asnad_avaldoreh', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_avaldoreh
GO
CREATE PROCEDURE dbo.update_asnad_avaldoreh @tarikh nvarchar(10), @arzesh_roz_tala float = 0
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = NULLIF(dbo.sal_mali(@tarikh), N'')
    DECLARE @moi nvarchar(20) = dbo.moein_auto(224)
    IF @sal IS NULL OR @moi IS NULL RETURN
    DECLARE @sh int = ISNULL((SELECT TOP (1) shomareh FROM dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal ORDER BY id), 1)
    DELETE dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal AND moi_id = @moi
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                 shomareh_factor, tarikh_factor, sabt, sharh, debit, credit, vazn, bayegani)
    SELECT @tarikh, @sh, @sh, @moi, CONVERT(nvarchar(20), kod_anbar), N'0', N'0', 10, 1, 0, 0, @tarikh, 1,
           N'موجودی کالای اول دوره', SUM(r), 0, SUM(ISNULL(vazn, 0)), @sal
    FROM (SELECT kod_anbar, vazn,
                 CASE WHEN ISNULL(arzesh_kol, 0) <> 0 THEN arzesh_kol
                      ELSE ISNULL(NULLIF(standard_vazn, 0), ISNULL(vazn, 0) * ISNULL(NULLIF(ayar_tala, 0), 750) / 750.0) * ISNULL(@arzesh_roz_tala, 0) END AS r
          FROM dbo.kharid
          WHERE bayegani = @sal AND ISNULL(mojodi_aval_doreh, 0) = 1 AND ISNULL(tarikh_bargasht, N'') = N'') x
    GROUP BY kod_anbar
    HAVING SUM(r) <> 0
END
GO
-- Opening voucher, bank part (the opening-balance screen calls it in this order):
-- @noe 0 removes the bank lines (account 241) of the working year's opening voucher;
-- @noe 1 adds the opening balance @debit of bank @kod_bank (credit when negative);
-- @noe 2 balances the opening voucher on the capital account (300, else profit and loss 441).
IF OBJECT_ID(N'dbo.update_asnad_avaldoreh_bank', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_avaldoreh_bank
GO
CREATE PROCEDURE dbo.update_asnad_avaldoreh_bank @noe int, @tarikh nvarchar(10), @kod_bank int, @debit money
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = CASE WHEN ISNULL(@tarikh, N'') = N'' THEN dbo.sal_jari_user() ELSE NULLIF(dbo.sal_mali(@tarikh), N'') END
    IF @sal IS NULL RETURN
    IF ISNULL(@tarikh, N'') = N'' SET @tarikh = dbo.shoroe_sal_mali(@sal)
    DECLARE @sh int = ISNULL((SELECT TOP (1) shomareh FROM dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal ORDER BY id), 1)
    DECLARE @moi_bank nvarchar(20) = dbo.moein_auto(241)
    IF @noe = 0
    BEGIN
        DELETE dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal AND moi_id = @moi_bank
        RETURN
    END
    IF @noe = 1
    BEGIN
        IF ISNULL(@debit, 0) = 0 OR @moi_bank IS NULL RETURN
        INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                     shomareh_factor, tarikh_factor, sabt, sharh, debit, credit, bayegani)
        VALUES (@tarikh, @sh, @sh, @moi_bank, CONVERT(nvarchar(20), @kod_bank), N'0', N'0', 10, 2, 0, 0, @tarikh, 1,
                N'موجودی اول دوره بانک ' + ISNULL((SELECT TOP (1) name FROM dbo.tafzil WHERE id = @kod_bank), N''),
                CASE WHEN @debit > 0 THEN @debit ELSE 0 END, CASE WHEN @debit < 0 THEN -@debit ELSE 0 END, @sal)
        RETURN
    END
    IF @noe = 2
    BEGIN
        DECLARE @moi_sarmayeh nvarchar(20) = ISNULL(dbo.moein_auto(300), dbo.moein_auto(441))
        IF @moi_sarmayeh IS NULL RETURN
        DELETE dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal AND atf = N'9'
        DECLARE @fargh money = ISNULL((SELECT SUM(ISNULL(debit, 0) - ISNULL(credit, 0)) FROM dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal), 0)
        IF @fargh = 0 RETURN
        INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                     shomareh_factor, tarikh_factor, sabt, sharh, debit, credit, bayegani)
        VALUES (@tarikh, @sh, @sh, @moi_sarmayeh, N'0', N'0', N'0', 10, 9, 0, 0, @tarikh, 1, N'تراز سند افتتاحیه',
                CASE WHEN @fargh < 0 THEN -@fargh ELSE 0 END, CASE WHEN @fargh > 0 THEN @fargh ELSE 0 END, @sal)
    END
END
GO
-- Opening voucher, cheques entered on the opening-balance screens (placeholder person 999999):
-- received cheques on hand debit 23900 (holder kod_daryaf_konandeh), issued cheques not yet
-- passed credit cheques payable 33901 (bank kod_pardakht_konandeh). Lines atf 3, replaced.
IF OBJECT_ID(N'dbo.update_asnad_avaldoreh_asnad_daryafti_pardakhti', N'P') IS NOT NULL DROP PROCEDURE dbo.update_asnad_avaldoreh_asnad_daryafti_pardakhti
GO
CREATE PROCEDURE dbo.update_asnad_avaldoreh_asnad_daryafti_pardakhti @tarikh nvarchar(10)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sal nvarchar(4) = NULLIF(dbo.sal_mali(@tarikh), N'')
    IF @sal IS NULL RETURN
    DECLARE @sh int = ISNULL((SELECT TOP (1) shomareh FROM dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal ORDER BY id), 1)
    DELETE dbo.hesab_asnad_auto WHERE noe = 10 AND bayegani = @sal AND atf = N'3'
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                 shomareh_factor, tarikh_factor, sabt, sharh, debit, credit, bayegani)
    SELECT @tarikh, @sh, @sh, dbo.moein_auto(23900), CONVERT(nvarchar(20), d.kod_daryaf_konandeh), N'0', N'0', 10, 3, d.id,
           d.shomareh_ghabz_daryaft, @tarikh, 1,
           N'چک دریافتی اول دوره ' + ISNULL(d.shomareh_chek, N'') + N' سررسید ' + ISNULL(d.tarikh_chek, N'') + N' ' + ISNULL(d.bank_name, N''),
           d.ril, 0, @sal
    FROM dbo.daryaft d
    WHERE d.bayegani = @sal AND d.kod_pardakht_konandeh = 999999 AND ISNULL(d.ril, 0) <> 0 AND dbo.moein_auto(23900) IS NOT NULL
    UNION ALL
    SELECT @tarikh, @sh, @sh, dbo.moein_auto(33901), CONVERT(nvarchar(20), p.kod_pardakht_konandeh), N'0', N'0', 10, 3, p.id,
           p.shomareh, @tarikh, 1,
           N'چک پرداختی اول دوره ' + ISNULL(p.shomareh_chek, N'') + N' سررسید ' + ISNULL(p.tarikh_chek, N''),
           0, p.mablagh, @sal
    FROM dbo.pardakht p
    WHERE p.bayegani = @sal AND p.kod_daryaft_konandeh = 999999 AND ISNULL(p.mablagh, 0) <> 0 AND dbo.moein_auto(33901) IS NOT NULL
    -- the opening cheques are not receipts or payments of the year
    UPDATE dbo.daryaft SET sabt = 1 WHERE bayegani = @sal AND kod_pardakht_konandeh = 999999
    UPDATE dbo.pardakht SET sabt = 1 WHERE bayegani = @sal AND kod_daryaft_konandeh = 999999
END
GO
-- Depreciation voucher of the fixed assets of a year up to @tarikh (noe 0, atf 72, one voucher,
-- id_other = the asset's sale line amval.id_frosh): amval.estehlak_jari is recomputed with
-- dbo.estehlak (to the sale date for a sold asset); expense 700 (detail: cost centre) debit,
-- accumulated depreciation (amval_nerkh.moein_zakhireh of the asset group, detail the group) credit.
IF OBJECT_ID(N'dbo.update_sanad_estehlak_amval', N'P') IS NOT NULL DROP PROCEDURE dbo.update_sanad_estehlak_amval
GO
CREATE PROCEDURE dbo.update_sanad_estehlak_amval @sal nvarchar(4), @tarikh nvarchar(10), @shoroe nvarchar(10), @payan nvarchar(10), @id_user nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    UPDATE a SET estehlak_jari = ROUND(dbo.estehlak(f.arzesh_kol, ISNULL(a.estehlak_anbashteh, 0), a.tarikh_shoroe,
                                                    CASE WHEN ISNULL(a.tarikh_frosh, N'') > N'' THEN a.tarikh_frosh ELSE @tarikh END,
                                                    @shoroe, @payan, f.kod_kharidar, ISNULL(a.arzesh_esghat, 1)), 0)
    FROM dbo.amval a JOIN dbo.frosh f ON f.id = a.id_frosh
    WHERE a.bayegani = @sal
    DECLARE @sh int = (SELECT TOP (1) shomareh FROM dbo.hesab_asnad_auto WHERE bayegani = @sal AND noe = 0 AND atf = N'72')
    DELETE dbo.hesab_asnad_auto WHERE bayegani = @sal AND noe = 0 AND atf = N'72'
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                 shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani)
    SELECT @tarikh, @sh, @sh, v.m, v.t, N'0', N'0', 0, 72, a.id_frosh, 0, @tarikh, @id_user, 1,
           N'استهلاک ' + ISNULL(k.name, ISNULL(a.sharh_daraei, N'')) + N' تا ' + @tarikh, v.d, v.c, @sal
    FROM dbo.amval a
    JOIN dbo.frosh f ON f.id = a.id_frosh
    LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
    OUTER APPLY (SELECT TOP (1) CONVERT(nvarchar(20), n.moein_zakhireh) AS moein_zakhireh FROM dbo.amval_nerkh n WHERE n.kod_daraei = f.kod_kharidar ORDER BY n.id) z
    CROSS APPLY (VALUES (dbo.moein_auto(700), CONVERT(nvarchar(20), ISNULL(a.markaz_hazineh, 0)), CONVERT(money, a.estehlak_jari), CONVERT(money, 0)),
                        (z.moein_zakhireh, CONVERT(nvarchar(20), f.kod_kharidar), 0, CONVERT(money, a.estehlak_jari))) v (m, t, d, c)
    WHERE a.bayegani = @sal AND ISNULL(a.estehlak_jari, 0) <> 0 AND z.moein_zakhireh IS NOT NULL AND dbo.moein_auto(700) IS NOT NULL
    UPDATE dbo.hesab_asnad_auto SET shomareh_auto = dbo.shomareh_sanad(33, tarikh, shomareh) WHERE bayegani = @sal AND noe = 0 AND atf = N'72'
END
GO
-- Sale of a fixed asset (noe 0, atf 71, id_other = amval.id_frosh, on amval.tarikh_frosh):
-- buyer 23902 debit ril_frosh; depreciation of the year to the sale date not yet posted by
-- update_sanad_estehlak_amval (expense 700 / accumulated depreciation); accumulated
-- depreciation debit; asset account (111, else 23902; detail the asset group) credit at cost;
-- gain to other income 629, loss to expenses 700.
IF OBJECT_ID(N'dbo.update_sanad_frosh_amval', N'P') IS NOT NULL DROP PROCEDURE dbo.update_sanad_frosh_amval
GO
CREATE PROCEDURE dbo.update_sanad_frosh_amval @sal nvarchar(4), @id_frosh int, @id_user nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @tarikh nvarchar(10), @ril money, @kharidar nvarchar(20), @arzesh money, @daraei int, @anbashteh money,
            @shoroe nvarchar(10), @esghat float, @markaz nvarchar(20), @name nvarchar(300)
    SELECT @tarikh = a.tarikh_frosh, @ril = ISNULL(a.ril_frosh, 0), @kharidar = CONVERT(nvarchar(20), a.kod_kharidar),
           @arzesh = ISNULL(f.arzesh_kol, 0), @daraei = f.kod_kharidar, @anbashteh = ISNULL(a.estehlak_anbashteh, 0),
           @shoroe = a.tarikh_shoroe, @esghat = ISNULL(a.arzesh_esghat, 1), @markaz = CONVERT(nvarchar(20), ISNULL(a.markaz_hazineh, 0)),
           @name = ISNULL(k.name, ISNULL(a.sharh_daraei, N''))
    FROM dbo.amval a JOIN dbo.frosh f ON f.id = a.id_frosh LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
    WHERE a.bayegani = @sal AND a.id_frosh = @id_frosh
    DELETE dbo.hesab_asnad_auto WHERE noe = 0 AND atf = N'71' AND id_other = @id_frosh AND bayegani = @sal
    IF ISNULL(@tarikh, N'') = N'' RETURN
    DECLARE @jari money = ROUND(dbo.estehlak(@arzesh, @anbashteh, @shoroe, @tarikh, dbo.shoroe_sal_mali(@sal), dbo.payan_sal_mali(@sal), @daraei, @esghat), 0)
    UPDATE dbo.amval SET estehlak_jari = @jari WHERE bayegani = @sal AND id_frosh = @id_frosh
    DECLARE @posted money = ISNULL((SELECT SUM(ISNULL(credit, 0)) FROM dbo.hesab_asnad_auto
                                    WHERE noe = 0 AND atf = N'72' AND id_other = @id_frosh AND bayegani = @sal AND moi_id <> dbo.moein_auto(700)), 0)
    DECLARE @ezafeh money = @jari - @posted
    DECLARE @sood money = @ril + @anbashteh + @jari - @arzesh
    DECLARE @zakhireh nvarchar(20) = (SELECT TOP (1) CONVERT(nvarchar(20), moein_zakhireh) FROM dbo.amval_nerkh WHERE kod_daraei = @daraei ORDER BY id)
    IF dbo.moein_auto(23902) IS NULL OR (dbo.moein_auto(700) IS NULL AND (@ezafeh <> 0 OR @sood < 0)) OR (dbo.moein_auto(629) IS NULL AND @sood > 0) RETURN
    DECLARE @sh int
    EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @sharh nvarchar(300) = N'فروش دارائی ' + @name
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                 shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, shomareh_auto)
    SELECT @tarikh, @sh, @sh, m, t, N'0', N'0', 0, 71, @id_frosh, 0, @tarikh, @id_user, 1, @sharh, d, c, @sal, dbo.shomareh_sanad(33, @tarikh, @sh)
    FROM (VALUES (dbo.moein_auto(23902), @kharidar, @ril, CONVERT(money, 0)),
                 (dbo.moein_auto(700), @markaz, CASE WHEN @ezafeh > 0 THEN @ezafeh ELSE 0 END, CASE WHEN @ezafeh < 0 THEN -@ezafeh ELSE 0 END),
                 (ISNULL(@zakhireh, ISNULL(dbo.moein_auto(111), dbo.moein_auto(23902))), CONVERT(nvarchar(20), @daraei), @anbashteh + @posted, 0),
                 (ISNULL(dbo.moein_auto(111), dbo.moein_auto(23902)), CONVERT(nvarchar(20), @daraei), 0, @arzesh),
                 (dbo.moein_auto(629), N'0', 0, CASE WHEN @sood > 0 THEN @sood ELSE 0 END),
                 (dbo.moein_auto(700), @markaz, CASE WHEN @sood < 0 THEN -@sood ELSE 0 END, 0)) v (m, t, d, c)
    WHERE d + c <> 0
END
GO
-- Payroll voucher of month @mah (noe 0, atf 6313998, id_other = the month): computes the month
-- (mohasebeh_hoghogh -> _hoghogh2) and posts per employee, rounded to rials:
-- expense 700 (detail: the group's cost centre) = gross - absence deduction + employer's insurance;
-- credit: insurance payable 339 (detail hoghogh_zarib_bimeh.kod_hesab_bimeh of the group) employee's
-- and employer's share, tax payable 339 (detail hoghogh_zarib_maliat.kod_hesab_darari), loans 23904,
-- advances 23903, other deductions (sayer_kosorat) payable 339 (no detail), the employee's debt (bedehi)
-- to debtors 23902, and the payslip's net (jam_pardakht) to the employee's current account 23905 (else
-- creditors 339); the remainder from before (mandeh_az_ghabl), already owed there, is debited to it.
IF OBJECT_ID(N'dbo.update_sanad_hoghogh', N'P') IS NOT NULL DROP PROCEDURE dbo.update_sanad_hoghogh
GO
CREATE PROCEDURE dbo.update_sanad_hoghogh @sal nvarchar(4), @mah int, @tarikh nvarchar(10), @id_user nvarchar(20)
AS
BEGIN
    SET NOCOUNT ON
    IF dbo.moein_auto(700) IS NULL OR dbo.moein_auto(339) IS NULL RETURN
    DECLARE @sh int = (SELECT TOP (1) shomareh FROM dbo.hesab_asnad_auto WHERE bayegani = @sal AND atf = N'6313998' AND id_other = @mah)
    DELETE dbo.hesab_asnad_auto WHERE bayegani = @sal AND atf = N'6313998' AND id_other = @mah
    EXEC dbo.mohasebeh_hoghogh @sal, @mah
    IF OBJECT_ID(N'dbo._hoghogh2', N'U') IS NULL RETURN
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @moi_jari nvarchar(20) = ISNULL(dbo.moein_auto(23905), dbo.moein_auto(339))
    DECLARE @h TABLE (id_ashkhas nvarchar(20), markaz nvarchar(20), bimeh_tafzil nvarchar(20), maliat_tafzil nvarchar(20),
                      hazineh money, bimeh money, maliat money, vam money, mosaedeh money, sayer money, bedehi money, mandeh money)
    INSERT @h
    SELECT CONVERT(nvarchar(20), h.id_ashkhas), CONVERT(nvarchar(20), ISNULL(g.kod_markaz_hazineh, 0)),
           CONVERT(nvarchar(20), ISNULL(b.kod_hesab_bimeh, 0)), CONVERT(nvarchar(20), ISNULL(m.kod_hesab_darari, 0)),
           ROUND(ISNULL(h.jam_hoghogh, 0) - ISNULL(h.ril_kasri_kar, 0) + ISNULL(h.ril_bimeh_karfarma, 0), 0),
           ROUND(ISNULL(h.ril_bimeh_kargar, 0) + ISNULL(h.ril_bimeh_karfarma, 0), 0), ROUND(ISNULL(h.ril_maliat, 0), 0),
           ROUND(ISNULL(h.vam, 0), 0), ROUND(ISNULL(h.mosaedeh, 0), 0),
           ROUND(ISNULL(h.sayer_kosorat, 0), 0), ROUND(ISNULL(h.bedehi, 0), 0), ROUND(ISNULL(h.mandeh_az_ghabl, 0), 0)
    FROM dbo._hoghogh2 h
    LEFT JOIN dbo.hoghogh_groh g ON g.id_groh = h.kod_groh
    LEFT JOIN dbo.hoghogh_zarib_bimeh b ON b.id = g.kod_mohasebeh_bimeh
    LEFT JOIN dbo.hoghogh_zarib_maliat m ON m.id = g.kod_mohasebeh_maliat
    WHERE ISNULL(h.jam_hoghogh, 0) <> 0
    DECLARE @sharh nvarchar(300) = N'حقوق و دستمزد ' + dbo.name_mah(CONVERT(nvarchar(2), @mah)) + @sal
    INSERT dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, atf, id_other,
                                 shomareh_factor, tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, shomareh_auto)
    SELECT @tarikh, @sh, @sh, m, t, N'0', N'0', 0, 6313998, @mah, 0, @tarikh, @id_user, 1, @sharh, d, c, @sal, dbo.shomareh_sanad(33, @tarikh, @sh)
    FROM (SELECT dbo.moein_auto(700) AS m, markaz AS t, SUM(hazineh) AS d, CONVERT(money, 0) AS c FROM @h GROUP BY markaz
          UNION ALL SELECT dbo.moein_auto(339), bimeh_tafzil, 0, SUM(bimeh) FROM @h GROUP BY bimeh_tafzil
          UNION ALL SELECT dbo.moein_auto(339), maliat_tafzil, 0, SUM(maliat) FROM @h GROUP BY maliat_tafzil
          UNION ALL SELECT ISNULL(dbo.moein_auto(23904), @moi_jari), id_ashkhas, 0, vam FROM @h
          UNION ALL SELECT ISNULL(dbo.moein_auto(23903), @moi_jari), id_ashkhas, 0, mosaedeh FROM @h
          UNION ALL SELECT dbo.moein_auto(339), N'0', 0, SUM(sayer) FROM @h
          UNION ALL SELECT ISNULL(dbo.moein_auto(23902), @moi_jari), id_ashkhas, 0, bedehi FROM @h
          UNION ALL SELECT @moi_jari, id_ashkhas, mandeh, 0 FROM @h
          UNION ALL SELECT @moi_jari, id_ashkhas, 0, hazineh + mandeh - bimeh - maliat - vam - mosaedeh - sayer - bedehi FROM @h) x
    WHERE ISNULL(d, 0) + ISNULL(c, 0) <> 0
END
GO
-- Value of a part taken into a jewellery-making invoice (javaher row @id_javaher) when none was
-- entered: @meghdar (750 weight, or a count) times the part's average cost this year up to
-- @tarikh in warehouse @kod_anbar (else any warehouse, else its last purchase price).
IF OBJECT_ID(N'dbo.update_arzesh_kalay_cikl_tolid', N'P') IS NOT NULL DROP PROCEDURE dbo.update_arzesh_kalay_cikl_tolid
GO
CREATE PROCEDURE dbo.update_arzesh_kalay_cikl_tolid @kod_kala nvarchar(50), @kod_anbar nvarchar(20), @tarikh nvarchar(10), @meghdar float, @id_javaher int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @fi money = dbo.fi_miangin_kharid(@kod_kala, @kod_anbar, @tarikh)
    UPDATE dbo.javaher SET ril = ROUND(ISNULL(@meghdar, 0) * ISNULL(@fi, 0), 0)
    WHERE id = @id_javaher AND ISNULL(ril, 0) = 0
END
GO
-- Cost of a sold gold row (ghatei_tala): the quantity times the item's average purchase cost up to
-- the date, the same average update_arzesh_kalay_cikl_tolid takes, kept in ghimat_tamam_shodeh_frosh.
IF OBJECT_ID(N'dbo.update_arzesh_kalay_frosh_rafteh_new', N'P') IS NOT NULL DROP PROCEDURE dbo.update_arzesh_kalay_frosh_rafteh_new
GO
CREATE PROCEDURE dbo.update_arzesh_kalay_frosh_rafteh_new @kod_kala nvarchar(50), @kod_anbar nvarchar(20), @tarikh nvarchar(10), @meghdar float, @id_frosh int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @fi money = dbo.fi_miangin_kharid(@kod_kala, @kod_anbar, @tarikh)
    UPDATE dbo.frosh SET ghimat_tamam_shodeh_frosh = ROUND(ISNULL(@meghdar, 0) * ISNULL(@fi, 0), 0)
    WHERE id = @id_frosh
END
GO
-- Default sale price of a piece made on a jewellery-making invoice: its purchase row (type 30)
-- gets pish_farz_1_frosh = cost x (1 + the item's margin, else options.darsad_sood_omomi).
IF OBJECT_ID(N'dbo.update_arzesh_frosh_javaher_sakhteh_shodeh', N'P') IS NOT NULL DROP PROCEDURE dbo.update_arzesh_frosh_javaher_sakhteh_shodeh
GO
CREATE PROCEDURE dbo.update_arzesh_frosh_javaher_sakhteh_shodeh @kod_javaher nvarchar(50), @tarikh nvarchar(10), @shomareh int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @sood float = (SELECT TOP (1) darsad_sood FROM dbo.kala WHERE full_kod = @kod_javaher)
    IF ISNULL(@sood, 0) = 0 SET @sood = ISNULL((SELECT TOP (1) darsad_sood_omomi FROM dbo.options), 0)
    IF @sood > 1 SET @sood = @sood / 100.0
    UPDATE dbo.kharid
    SET pish_farz_1_frosh = dbo.round_adad_sql(ISNULL(arzesh_kol, 0) / NULLIF(ISNULL(tedad, 1), 0) * (1 + @sood)),
        darsad_sood = @sood * 100
    WHERE kod_kala = @kod_javaher AND tarikh = @tarikh AND shomareh_factor = @shomareh AND kod_noe_kharid = 30
END
GO
-- Stones (32, 35) and labour (33) of a made piece copied to javaher_sang for its new purchase row
-- @id_kharid (noe 1 stone, 2 labour), as the stone/labour grids and reports read them.
IF OBJECT_ID(N'dbo.sang_javaher_afzodan_sakht_javaher', N'P') IS NOT NULL DROP PROCEDURE dbo.sang_javaher_afzodan_sakht_javaher
GO
CREATE PROCEDURE dbo.sang_javaher_afzodan_sakht_javaher @kod_javaher nvarchar(50), @id_kharid int
AS
BEGIN
    SET NOCOUNT ON
    DELETE dbo.javaher_sang WHERE id_kharid = @id_kharid AND id_javaher = @kod_javaher
    INSERT dbo.javaher_sang (id_javaher, name_sang, vazn, tedad, ril, noe, id_kharid)
    SELECT @kod_javaher, ISNULL(k.name, N''), ISNULL(j.vazn, 0), ISNULL(j.tedad, 0), ISNULL(j.ril, 0),
           CASE WHEN j.kod_noe_kharid IN (32, 35) THEN 1 ELSE 2 END, @id_kharid
    FROM dbo.javaher j
    LEFT JOIN dbo.kala k ON TRY_CONVERT(decimal(20, 0), k.full_kod) = TRY_CONVERT(decimal(20, 0), j.kod_payeh_ojrat)
    WHERE j.id_kharid = @id_kharid AND j.kod_javaher = @kod_javaher AND j.kod_noe_kharid IN (32, 33, 35)
      AND (ISNULL(j.tedad, 0) <> 0 OR ISNULL(j.ril, 0) <> 0)
END
GO
