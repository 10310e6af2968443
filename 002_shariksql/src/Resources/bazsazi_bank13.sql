-- bazsazi_bank13: ledgers and statements, trial balances, debtors, cheques, dashboard charts,
-- partners' profit, production cost. Uses dbo.sal_jari_user() from bazsazi_bank11.

-- Movements of persons' accounts, read from the documents themselves (so that invoices not yet
-- posted to hesab_asnad_auto show) plus the manual and opening vouchers of hesab_asnad_auto.
-- @kod NULL = every person; @sal NULL = every fiscal year; @joze 1 = one row per invoice line,
-- 0 = one row per document; @vagheei 1 = cheques dated by their due date.
-- noe (statement type, as the statement screens open documents): 1 opening voucher,
-- 2 accounting voucher, 6 purchase, 7 purchase return, 8 sale, 9 sale return, 10 receipt, 11 payment.
IF OBJECT_ID(N'dbo.harekat_ashkhas') IS NOT NULL DROP FUNCTION dbo.harekat_ashkhas
GO
CREATE FUNCTION dbo.harekat_ashkhas(@kod nvarchar(50), @sal nvarchar(10), @joze bit, @vagheei bit)
RETURNS @t TABLE (
    kod nvarchar(50), noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharhsorat nvarchar(500),
    bedehi_ril float, talab_ril float, bedehi_talaei float, talab_talaei float, mazaneh float, tartib int)
AS
BEGIN
    -- manual, opening and closing vouchers on balance-sheet accounts (classes 1 and 2)
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), h.tafzil_1),
           CASE WHEN h.noe = 10 THEN 1 ELSE 2 END,
           h.tarikh, CONVERT(nvarchar(50), ISNULL(h.shomareh_update, h.shomareh)),
           ISNULL(h.sharh, N'سند حسابداری'),
           ISNULL(h.debit, 0), ISNULL(h.credit, 0),
           CASE WHEN ISNULL(h.debit, 0) > 0 OR (ISNULL(h.credit, 0) = 0 AND ISNULL(h.vazn, 0) > 0) THEN ABS(ISNULL(h.vazn, 0)) ELSE 0 END,
           CASE WHEN ISNULL(h.credit, 0) > 0 OR (ISNULL(h.debit, 0) = 0 AND ISNULL(h.vazn, 0) < 0) THEN ABS(ISNULL(h.vazn, 0)) ELSE 0 END,
           0, h.id
    FROM dbo.hesab_asnad_auto h
    WHERE (h.noe = 0 OR h.noe = 10 OR h.noe > 1000)
      AND LEFT(h.moi_id, 1) IN ('1', '2')
      AND (@kod IS NULL OR CONVERT(nvarchar(50), h.tafzil_1) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), h.bayegani) = @sal)

    -- sales (not consumption 7/8 nor warehouse transfers 333); sold for gold: the weight is owed
    -- in gold and the labour in rials
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), f.kod_kharidar), 8, f.tarikh_frosh, CONVERT(nvarchar(50), f.frosh_shomareh_factor),
           CASE WHEN @joze = 1
                THEN ISNULL(k.name, N'') + N' تعداد ' + CONVERT(nvarchar(30), ISNULL(f.tedad, 0)) + ISNULL(N' ' + f.sharh_kala_dar_in_kharid, N'')
                ELSE N'فاکتور فروش شماره ' + CONVERT(nvarchar(30), f.frosh_shomareh_factor) END,
           SUM(CASE WHEN ISNULL(f.frosh_ba_tala, 0) = 1 THEN ISNULL(f.ojrat_ril, 0) ELSE ISNULL(f.arzesh_kol, 0) END), 0,
           SUM(CASE WHEN ISNULL(f.frosh_ba_tala, 0) = 1 THEN ISNULL(f.vazn, 0) ELSE 0 END), 0,
           MAX(ISNULL(f.arzesh_roz_tala, 0)), MIN(f.id)
    FROM dbo.frosh f LEFT OUTER JOIN dbo.kala k ON k.full_kod = f.kod_kala
    WHERE ISNULL(f.noe_frosh, 0) NOT IN (7, 8, 333)
      AND (@kod IS NULL OR CONVERT(nvarchar(50), f.kod_kharidar) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), f.bayegani) = @sal)
    GROUP BY f.kod_kharidar, f.tarikh_frosh, f.frosh_shomareh_factor,
             CASE WHEN @joze = 1 THEN f.id ELSE 0 END,
             CASE WHEN @joze = 1
                  THEN ISNULL(k.name, N'') + N' تعداد ' + CONVERT(nvarchar(30), ISNULL(f.tedad, 0)) + ISNULL(N' ' + f.sharh_kala_dar_in_kharid, N'')
                  ELSE N'فاکتور فروش شماره ' + CONVERT(nvarchar(30), f.frosh_shomareh_factor) END

    -- sale returns, on the return date
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), f.kod_kharidar), 9, f.tarikh_bargasht, CONVERT(nvarchar(50), f.frosh_shomareh_factor),
           N'برگشت از فروش فاکتور ' + CONVERT(nvarchar(30), f.frosh_shomareh_factor)
             + CASE WHEN @joze = 1 THEN N' ' + ISNULL(k.name, N'') ELSE N'' END,
           0, SUM(CASE WHEN ISNULL(f.frosh_ba_tala, 0) = 1 THEN ISNULL(f.ojrat_ril, 0) ELSE ISNULL(f.arzesh_kol, 0) END),
           0, SUM(CASE WHEN ISNULL(f.frosh_ba_tala, 0) = 1 THEN ISNULL(f.vazn, 0) ELSE 0 END),
           MAX(ISNULL(f.arzesh_roz_tala, 0)), MIN(f.id)
    FROM dbo.frosh f LEFT OUTER JOIN dbo.kala k ON k.full_kod = f.kod_kala
    WHERE ISNULL(f.tarikh_bargasht, N'') > N''
      AND ISNULL(f.noe_frosh, 0) NOT IN (7, 8, 333)
      AND (@kod IS NULL OR CONVERT(nvarchar(50), f.kod_kharidar) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), f.bayegani) = @sal)
    GROUP BY f.kod_kharidar, f.tarikh_bargasht, f.frosh_shomareh_factor,
             CASE WHEN @joze = 1 THEN f.id ELSE 0 END,
             CASE WHEN @joze = 1 THEN N' ' + ISNULL(k.name, N'') ELSE N'' END

    -- purchases (opening stock rows are not purchases)
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), b.kod_froshandeh), 6, b.tarikh, CONVERT(nvarchar(50), b.shomareh_factor),
           CASE WHEN @joze = 1
                THEN ISNULL(k.name, N'') + N' تعداد ' + CONVERT(nvarchar(30), ISNULL(b.tedad, 0)) + ISNULL(N' ' + b.sharh_kala_dar_in_kharid, N'')
                ELSE N'فاکتور خرید شماره ' + CONVERT(nvarchar(30), b.shomareh_factor) END,
           0, SUM(CASE WHEN ISNULL(b.kharid_ba_tala, 0) = 1 THEN ISNULL(b.ojrat_ril, 0) ELSE ISNULL(b.arzesh_kol, 0) END),
           0, SUM(CASE WHEN ISNULL(b.kharid_ba_tala, 0) = 1 THEN ISNULL(b.vazn, 0) ELSE 0 END),
           MAX(ISNULL(b.arzesh_roz_tala, 0)), MIN(b.id)
    FROM dbo.kharid b LEFT OUTER JOIN dbo.kala k ON k.full_kod = b.kod_kala
    WHERE ISNULL(b.mojodi_aval_doreh, 0) = 0
      AND (@kod IS NULL OR CONVERT(nvarchar(50), b.kod_froshandeh) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), b.bayegani) = @sal)
    GROUP BY b.kod_froshandeh, b.tarikh, b.shomareh_factor,
             CASE WHEN @joze = 1 THEN b.id ELSE 0 END,
             CASE WHEN @joze = 1
                  THEN ISNULL(k.name, N'') + N' تعداد ' + CONVERT(nvarchar(30), ISNULL(b.tedad, 0)) + ISNULL(N' ' + b.sharh_kala_dar_in_kharid, N'')
                  ELSE N'فاکتور خرید شماره ' + CONVERT(nvarchar(30), b.shomareh_factor) END

    -- purchase returns
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), b.kod_froshandeh), 7, b.tarikh_bargasht, CONVERT(nvarchar(50), b.shomareh_factor),
           N'برگشت از خرید فاکتور ' + CONVERT(nvarchar(30), b.shomareh_factor)
             + CASE WHEN @joze = 1 THEN N' ' + ISNULL(k.name, N'') ELSE N'' END,
           SUM(CASE WHEN ISNULL(b.arzesh_bargashti, 0) > 0 THEN b.arzesh_bargashti
                    WHEN ISNULL(b.kharid_ba_tala, 0) = 1 THEN ISNULL(b.ojrat_ril, 0) ELSE ISNULL(b.arzesh_kol, 0) END), 0,
           SUM(CASE WHEN ISNULL(b.kharid_ba_tala, 0) = 1 THEN ISNULL(b.vazn, 0) ELSE 0 END), 0,
           MAX(ISNULL(b.arzesh_roz_tala, 0)), MIN(b.id)
    FROM dbo.kharid b LEFT OUTER JOIN dbo.kala k ON k.full_kod = b.kod_kala
    WHERE ISNULL(b.tarikh_bargasht, N'') > N'' AND ISNULL(b.mojodi_aval_doreh, 0) = 0
      AND (@kod IS NULL OR CONVERT(nvarchar(50), b.kod_froshandeh) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), b.bayegani) = @sal)
    GROUP BY b.kod_froshandeh, b.tarikh_bargasht, b.shomareh_factor,
             CASE WHEN @joze = 1 THEN b.id ELSE 0 END,
             CASE WHEN @joze = 1 THEN N' ' + ISNULL(k.name, N'') ELSE N'' END

    -- receipts from the person (cash, card, cheque, currency), by the amount settled (ril)
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), d.kod_pardakht_konandeh), 10,
           CASE WHEN @vagheei = 1 AND ISNULL(d.tarikh_chek, N'') > N'' THEN d.tarikh_chek
                ELSE ISNULL(NULLIF(d.tarikh_ghabz_daryaft, N''), d.tarikh) END,
           CONVERT(nvarchar(50), d.shomareh_ghabz_daryaft),
           CASE WHEN d.noe_daryaft IN (1, 4) THEN N'دریافت نقدی'
                WHEN d.noe_daryaft IN (2, 5) THEN N'دریافت کارتخوان'
                WHEN d.noe_daryaft IN (3, 6, 12) THEN N'دریافت چک ' + ISNULL(d.shomareh_chek, N'') + N' سررسید ' + ISNULL(d.tarikh_chek, N'') + N' ' + ISNULL(d.bank_name, N'')
                WHEN d.noe_daryaft > 6 THEN N'دریافت ارز ' + ISNULL(d.bank_name, N'')
                ELSE N'دریافت' END + ISNULL(N' ' + d.sharh, N''),
           0, ISNULL(d.ril, 0), 0, 0, 0, d.id
    FROM dbo.daryaft d
    WHERE (@kod IS NULL OR CONVERT(nvarchar(50), d.kod_pardakht_konandeh) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), d.bayegani) = @sal)

    -- payments to the person
    INSERT INTO @t
    SELECT CONVERT(nvarchar(50), p.kod_daryaft_konandeh), 11,
           CASE WHEN @vagheei = 1 AND ISNULL(p.tarikh_chek, N'') > N'' THEN p.tarikh_chek ELSE p.tarikh END,
           CONVERT(nvarchar(50), p.shomareh),
           CASE WHEN p.noe_pardakht = 2 THEN N'پرداخت چک ' + ISNULL(p.shomareh_chek, N'') + N' سررسید ' + ISNULL(p.tarikh_chek, N'') + N' ' + ISNULL(p.namebank, N'')
                ELSE N'پرداخت' END + ISNULL(N' ' + p.sharh, N''),
           ISNULL(p.mablagh, 0), 0, 0, 0, 0, p.id
    FROM dbo.pardakht p
    WHERE (@kod IS NULL OR CONVERT(nvarchar(50), p.kod_daryaft_konandeh) = @kod)
      AND (@sal IS NULL OR CONVERT(nvarchar(10), p.bayegani) = @sal)

    RETURN
END
GO

-- Statement of one person. @noe = accounting type (0 gold, 1 general) + 10 for all fiscal years.
-- Column order is read by position by the screens: radif, noe, tarikh, shomareh, ...
IF OBJECT_ID(N'dbo.sorat_hesab') IS NOT NULL DROP FUNCTION dbo.sorat_hesab
GO
CREATE FUNCTION dbo.sorat_hesab(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (
    radif int PRIMARY KEY, noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharhsorat nvarchar(500),
    bedehi_ril float, talab_ril float, mandeh float,
    bedehi_talaei float, talab_talaei float, mandeh_tala float, mazaneh float)
AS
BEGIN
    DECLARE @sal nvarchar(10) = CASE WHEN @noe >= 10 THEN NULL ELSE dbo.sal_jari_user() END
    INSERT INTO @t
    SELECT ROW_NUMBER() OVER (ORDER BY tarikh, noe, shomareh, tartib), noe, tarikh, shomareh, sharhsorat,
           bedehi_ril, talab_ril,
           SUM(bedehi_ril - talab_ril) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           bedehi_talaei, talab_talaei,
           SUM(bedehi_talaei - talab_talaei) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           mazaneh
    FROM dbo.harekat_ashkhas(@kod, @sal, 1, 0)
    RETURN
END
GO

-- Statement of one person, one row per document.
IF OBJECT_ID(N'dbo.sorat_hesab_kol') IS NOT NULL DROP FUNCTION dbo.sorat_hesab_kol
GO
CREATE FUNCTION dbo.sorat_hesab_kol(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (
    radif int PRIMARY KEY, noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharhsorat nvarchar(500),
    bedehi_ril float, talab_ril float, mandeh float,
    bedehi_talaei float, talab_talaei float, mandeh_tala float, mazaneh float)
AS
BEGIN
    DECLARE @sal nvarchar(10) = CASE WHEN @noe >= 10 THEN NULL ELSE dbo.sal_jari_user() END
    INSERT INTO @t
    SELECT ROW_NUMBER() OVER (ORDER BY tarikh, noe, shomareh, tartib), noe, tarikh, shomareh, sharhsorat,
           bedehi_ril, talab_ril,
           SUM(bedehi_ril - talab_ril) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           bedehi_talaei, talab_talaei,
           SUM(bedehi_talaei - talab_talaei) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           mazaneh
    FROM dbo.harekat_ashkhas(@kod, @sal, 0, 0)
    RETURN
END
GO

-- Statement of a walk-in ("miscellaneous") account: current year, latest 1000 lines, newest first
-- numbered last so that radif keeps date order.
IF OBJECT_ID(N'dbo.sorat_hesab_motafaregheh') IS NOT NULL DROP FUNCTION dbo.sorat_hesab_motafaregheh
GO
CREATE FUNCTION dbo.sorat_hesab_motafaregheh(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (
    radif int PRIMARY KEY, noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharhsorat nvarchar(500),
    bedehi_ril float, talab_ril float, mandeh float,
    bedehi_talaei float, talab_talaei float, mandeh_tala float, mazaneh float)
AS
BEGIN
    INSERT INTO @t
    SELECT TOP (1000) * FROM dbo.sorat_hesab(@kod, @noe % 10) ORDER BY radif DESC
    RETURN
END
GO

IF OBJECT_ID(N'dbo.sorat_hesab_kol_motafaregheh') IS NOT NULL DROP FUNCTION dbo.sorat_hesab_kol_motafaregheh
GO
CREATE FUNCTION dbo.sorat_hesab_kol_motafaregheh(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (
    radif int PRIMARY KEY, noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharhsorat nvarchar(500),
    bedehi_ril float, talab_ril float, mandeh float,
    bedehi_talaei float, talab_talaei float, mandeh_tala float, mazaneh float)
AS
BEGIN
    INSERT INTO @t
    SELECT TOP (1000) * FROM dbo.sorat_hesab_kol(@kod, @noe % 10) ORDER BY radif DESC
    RETURN
END
GO

-- Settlement statement (opened from the purchase settlement screen): purchases, purchase
-- returns and payments of the current year, one row per document.
IF OBJECT_ID(N'dbo.sorat_hesab_tasvihe') IS NOT NULL DROP FUNCTION dbo.sorat_hesab_tasvihe
GO
CREATE FUNCTION dbo.sorat_hesab_tasvihe(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (
    radif int PRIMARY KEY, noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharhsorat nvarchar(500),
    bedehi_ril float, talab_ril float, mandeh float,
    bedehi_talaei float, talab_talaei float, mandeh_tala float, mazaneh float)
AS
BEGIN
    INSERT INTO @t
    SELECT ROW_NUMBER() OVER (ORDER BY tarikh, noe, shomareh, tartib), noe, tarikh, shomareh, sharhsorat,
           bedehi_ril, talab_ril,
           SUM(bedehi_ril - talab_ril) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           bedehi_talaei, talab_talaei,
           SUM(bedehi_talaei - talab_talaei) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           mazaneh
    FROM dbo.harekat_ashkhas(@kod, dbo.sal_jari_user(), 0, 0)
    WHERE noe IN (6, 7, 11)
    RETURN
END
GO

-- Statement by due date: cheques are placed on their due date (instalment screens).
IF OBJECT_ID(N'dbo.sorat_hesab_tarikh_vagheei') IS NOT NULL DROP FUNCTION dbo.sorat_hesab_tarikh_vagheei
GO
CREATE FUNCTION dbo.sorat_hesab_tarikh_vagheei(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (
    radif int PRIMARY KEY, noe int, tarikh nvarchar(10), shomareh nvarchar(50), sharh nvarchar(500),
    bedehi_ril float, talab_ril float, mandeh float,
    bedehi_talaei float, talab_talaei float, mandeh_tala float, mazaneh float)
AS
BEGIN
    DECLARE @sal nvarchar(10) = CASE WHEN @noe >= 10 THEN NULL ELSE dbo.sal_jari_user() END
    INSERT INTO @t
    SELECT ROW_NUMBER() OVER (ORDER BY tarikh, noe, shomareh, tartib), noe, tarikh, shomareh, sharhsorat,
           bedehi_ril, talab_ril,
           SUM(bedehi_ril - talab_ril) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           bedehi_talaei, talab_talaei,
           SUM(bedehi_talaei - talab_talaei) OVER (ORDER BY tarikh, noe, shomareh, tartib ROWS UNBOUNDED PRECEDING),
           mazaneh
    FROM dbo.harekat_ashkhas(@kod, @sal, 0, 1)
    RETURN
END
GO

-- Rial balance of a person in the current year (positive: the person owes us).
IF OBJECT_ID(N'dbo.mandeh_sorat_hesab_new') IS NOT NULL DROP FUNCTION dbo.mandeh_sorat_hesab_new
GO
CREATE FUNCTION dbo.mandeh_sorat_hesab_new(@kod nvarchar(50))
RETURNS float
AS
BEGIN
    RETURN (SELECT ISNULL(SUM(bedehi_ril - talab_ril), 0) FROM dbo.harekat_ashkhas(@kod, dbo.sal_jari_user(), 0, 0))
END
GO

-- Rial balance of a person before the given date (printed on the invoice as the earlier debt).
IF OBJECT_ID(N'dbo.motalebat_ril_ashkhas') IS NOT NULL DROP FUNCTION dbo.motalebat_ril_ashkhas
GO
CREATE FUNCTION dbo.motalebat_ril_ashkhas(@kod nvarchar(50), @tarikh nvarchar(10))
RETURNS float
AS
BEGIN
    RETURN (SELECT ISNULL(SUM(bedehi_ril - talab_ril), 0) FROM dbo.harekat_ashkhas(@kod, dbo.sal_jari_user(), 0, 0)
            WHERE tarikh < @tarikh)
END
GO

-- Rial balance of a person up to and including the given date.
IF OBJECT_ID(N'dbo.motalebat_ril_ashkhas_ta_emroz') IS NOT NULL DROP FUNCTION dbo.motalebat_ril_ashkhas_ta_emroz
GO
CREATE FUNCTION dbo.motalebat_ril_ashkhas_ta_emroz(@kod nvarchar(50), @tarikh nvarchar(10))
RETURNS float
AS
BEGIN
    RETURN (SELECT ISNULL(SUM(bedehi_ril - talab_ril), 0) FROM dbo.harekat_ashkhas(@kod, dbo.sal_jari_user(), 0, 0)
            WHERE tarikh <= @tarikh)
END
GO

-- Debtors (@noe 0) or creditors (@noe 1) in rials for the current year; @kod '' = every person.
IF OBJECT_ID(N'dbo.motalebat_ril_jadid') IS NOT NULL DROP FUNCTION dbo.motalebat_ril_jadid
GO
CREATE FUNCTION dbo.motalebat_ril_jadid(@kod nvarchar(50), @noe int)
RETURNS @t TABLE (kod nvarchar(50), name nvarchar(200), debit float, addres nvarchar(600))
AS
BEGIN
    INSERT INTO @t
    SELECT m.kod, a.name, CASE WHEN @noe = 1 THEN -m.mandeh ELSE m.mandeh END,
           RTRIM(ISNULL(a.address, N'')) + N' (M ' + ISNULL(a.mobile_1, N'') + N') (T ' + ISNULL(a.tel, N'') + N')'
    FROM (SELECT kod, SUM(bedehi_ril - talab_ril) AS mandeh
          FROM dbo.harekat_ashkhas(NULLIF(@kod, N''), dbo.sal_jari_user(), 0, 0)
          GROUP BY kod) m
    INNER JOIN dbo.ashkhas a ON CONVERT(nvarchar(50), a.id) = m.kod
    WHERE (@noe = 1 AND m.mandeh < 0) OR (ISNULL(@noe, 0) <> 1 AND m.mandeh > 0)
    RETURN
END
GO

-- Gold debit and credit totals per person for the current year; @kod '' or 0 = every person.
IF OBJECT_ID(N'dbo.motalebat_tala') IS NOT NULL DROP FUNCTION dbo.motalebat_tala
GO
CREATE FUNCTION dbo.motalebat_tala(@kod nvarchar(50))
RETURNS @t TABLE (kod nvarchar(50), name nvarchar(200), debit float, credit float)
AS
BEGIN
    INSERT INTO @t
    SELECT m.kod, a.name, m.debit, m.credit
    FROM (SELECT kod, SUM(bedehi_talaei) AS debit, SUM(talab_talaei) AS credit
          FROM dbo.harekat_ashkhas(CASE WHEN ISNULL(@kod, N'') IN (N'', N'0') THEN NULL ELSE @kod END, dbo.sal_jari_user(), 0, 0)
          GROUP BY kod) m
    INNER JOIN dbo.ashkhas a ON CONVERT(nvarchar(50), a.id) = m.kod
    WHERE m.debit <> 0 OR m.credit <> 0
    RETURN
END
GO

-- Lines of one accounting voucher (number as shown, shomareh_update) in a fiscal year, with names.
IF OBJECT_ID(N'dbo.vouch_filter_for_asnad') IS NOT NULL DROP FUNCTION dbo.vouch_filter_for_asnad
GO
CREATE FUNCTION dbo.vouch_filter_for_asnad(@shomareh nvarchar(50), @sal nvarchar(10))
RETURNS TABLE
AS
RETURN
SELECT h.id, h.tarikh, h.shomareh_update AS shomareh, h.shomareh_update AS shomareh_sanad, h.shomareh_update,
       h.shomareh_auto, h.shomareh_factor, h.tarikh_factor, h.moi_id, m.moi_title, LEFT(h.moi_id, 4) AS kod_kol, k.kol_title,
       h.tafzil_1, COALESCE(a1.name, t1.name) AS tafzil_1_name,
       h.tafzil_2, COALESCE(a2.name, t2.name) AS tafzil_2_name,
       h.tafzil_3, COALESCE(a3.name, t3.name) AS tafzil_3_name,
       h.sharh, ISNULL(h.debit, 0) AS debit, ISNULL(h.credit, 0) AS credit, h.vazn, h.tedad, h.noe, h.sabt,
       h.kod_hesabdar, h.atf, h.id_other, h.modir_id, h.bayegani
FROM dbo.hesab_asnad_auto h
LEFT OUTER JOIN dbo.hesab_moi m ON m.id = h.moi_id
LEFT OUTER JOIN dbo.hesab_kol k ON k.id = LEFT(h.moi_id, 4)
LEFT OUTER JOIN dbo.ashkhas a1 ON a1.id = h.tafzil_1
LEFT OUTER JOIN dbo.tafzil t1 ON t1.id = h.tafzil_1
LEFT OUTER JOIN dbo.ashkhas a2 ON a2.id = h.tafzil_2
LEFT OUTER JOIN dbo.tafzil t2 ON t2.id = h.tafzil_2
LEFT OUTER JOIN dbo.ashkhas a3 ON a3.id = h.tafzil_3
LEFT OUTER JOIN dbo.tafzil t3 ON t3.id = h.tafzil_3
WHERE CONVERT(nvarchar(50), h.shomareh_update) = @shomareh
  AND CONVERT(nvarchar(10), h.bayegani) = @sal
GO

-- Voucher for printing: lines of voucher @shomareh dated @tarikh in the current year.
IF OBJECT_ID(N'dbo.sanad_jadid') IS NOT NULL DROP FUNCTION dbo.sanad_jadid
GO
CREATE FUNCTION dbo.sanad_jadid(@shomareh nvarchar(50), @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
SELECT v.*
FROM dbo.vouch_filter_for_asnad(@shomareh, dbo.sal_jari_user()) v
WHERE v.tarikh = @tarikh OR ISNULL(@tarikh, N'') = N''
GO

-- Voucher numbers of the current year for the number picker: @auto 1 = every voucher,
-- 0 = manual vouchers only.
IF OBJECT_ID(N'dbo.shomareh_asnad_hesabdari') IS NOT NULL DROP FUNCTION dbo.shomareh_asnad_hesabdari
GO
CREATE FUNCTION dbo.shomareh_asnad_hesabdari(@auto int)
RETURNS TABLE
AS
RETURN
SELECT h.shomareh_update AS shomareh, MIN(h.tarikh) AS tarikh,
       SUM(ISNULL(h.debit, 0)) AS debit, SUM(ISNULL(h.credit, 0)) AS credit
FROM dbo.hesab_asnad_auto h
WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
  AND (@auto = 1 OR h.noe = 0 OR h.noe > 1000)
  AND h.shomareh_update IS NOT NULL
GROUP BY h.shomareh_update
GO

-- Every voucher line of the current year with its names (search screen).
IF OBJECT_ID(N'dbo.vouch') IS NOT NULL DROP FUNCTION dbo.vouch
GO
CREATE FUNCTION dbo.vouch()
RETURNS TABLE
AS
RETURN
SELECT h.id, h.tarikh, h.shomareh_update AS shomareh, h.moi_id, m.moi_title,
       h.tafzil_1, COALESCE(a1.name, t1.name) AS tafzil_1_name,
       h.tafzil_2, COALESCE(a2.name, t2.name) AS tafzil_2_name,
       h.tafzil_3, COALESCE(a3.name, t3.name) AS tafzil_3_name,
       h.sharh, ISNULL(h.debit, 0) AS debit, ISNULL(h.credit, 0) AS credit, h.noe, h.shomareh_factor,
       h.shomareh_auto, h.sabt
FROM dbo.hesab_asnad_auto h
LEFT OUTER JOIN dbo.hesab_moi m ON m.id = h.moi_id
LEFT OUTER JOIN dbo.ashkhas a1 ON a1.id = h.tafzil_1
LEFT OUTER JOIN dbo.tafzil t1 ON t1.id = h.tafzil_1
LEFT OUTER JOIN dbo.ashkhas a2 ON a2.id = h.tafzil_2
LEFT OUTER JOIN dbo.tafzil t2 ON t2.id = h.tafzil_2
LEFT OUTER JOIN dbo.ashkhas a3 ON a3.id = h.tafzil_3
LEFT OUTER JOIN dbo.tafzil t3 ON t3.id = h.tafzil_3
WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
GO

-- Account book of a moein account in the current year, mandeh = running balance in the order the
-- ledger prints list the rows (date, voucher, account, detail, debit, credit, id), with the voucher's
-- user names for the ledger print. @tafzili 0 = every detail account, -1 = rows without one;
-- @sath5/@sath6: -1 = rows without that level, 0 = any, else that code.
IF OBJECT_ID(N'dbo.vouch_filter_for_dafater') IS NOT NULL DROP FUNCTION dbo.vouch_filter_for_dafater
GO
CREATE FUNCTION dbo.vouch_filter_for_dafater(@moein nvarchar(20), @tafzili bigint, @sath5 bigint, @sath6 bigint)
RETURNS TABLE
AS
RETURN
SELECT h.id, h.tarikh, h.shomareh_update AS shomareh, h.moi_id, m.moi_title,
       h.tafzil_1, COALESCE(a1.name, t1.name) AS tafzil_1_name, h.tafzil_2, h.tafzil_3,
       h.noe, h.shomareh_factor, h.tarikh_factor, h.sharh,
       ISNULL(h.debit, 0) AS debit, ISNULL(h.credit, 0) AS credit, h.vazn, h.shomareh_update, h.bayegani,
       SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) OVER (ORDER BY h.tarikh, h.shomareh_update, h.moi_id, h.tafzil_1, ISNULL(h.debit, 0), ISNULL(h.credit, 0), h.id ROWS UNBOUNDED PRECEDING) AS mandeh,
       h.shomareh_update AS shomareh_sanad, h.shomareh_auto, h.sabt, h.kod_hesabdar, h.modir_id, h.tarikh_eslah_sanad,
       h.kod_eslah_konandeh, h.vazn_darsadi, h.tedad, h.ojrat, h.atf, h.id_other,
       COALESCE(a2.name, t2.name) AS tafzil_2_name, COALESCE(a3.name, t3.name) AS tafzil_3_name,
       u1.acc_user_name AS hesaber_name, u2.acc_user_name AS head_hesabing_name, u3.acc_user_name AS doc_editor_1_name,
       k.kol_title, g.group_title
FROM dbo.hesab_asnad_auto h
LEFT OUTER JOIN dbo.hesab_moi m ON m.id = h.moi_id
LEFT OUTER JOIN dbo.hesab_kol k ON k.id = LEFT(h.moi_id, 4)
LEFT OUTER JOIN dbo.hesab_groh g ON g.id = LEFT(h.moi_id, 2)
LEFT OUTER JOIN dbo.ashkhas a1 ON a1.id = h.tafzil_1
LEFT OUTER JOIN dbo.tafzil t1 ON t1.id = h.tafzil_1
LEFT OUTER JOIN dbo.ashkhas a2 ON a2.id = h.tafzil_2
LEFT OUTER JOIN dbo.tafzil t2 ON t2.id = h.tafzil_2
LEFT OUTER JOIN dbo.ashkhas a3 ON a3.id = h.tafzil_3
LEFT OUTER JOIN dbo.tafzil t3 ON t3.id = h.tafzil_3
LEFT OUTER JOIN dbo.acc_user u1 ON u1.id = h.kod_hesabdar
LEFT OUTER JOIN dbo.acc_user u2 ON u2.id = h.modir_id
LEFT OUTER JOIN dbo.acc_user u3 ON u3.id = h.kod_eslah_konandeh
WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
  AND CONVERT(nvarchar(20), h.moi_id) = @moein
  AND (ISNULL(@tafzili, 0) = 0 OR (@tafzili = -1 AND h.tafzil_1 = 0) OR h.tafzil_1 = @tafzili)
  AND (ISNULL(@sath5, 0) = 0 OR (@sath5 = -1 AND ISNULL(h.tafzil_2, 0) = 0) OR h.tafzil_2 = @sath5)
  AND (ISNULL(@sath6, 0) = 0 OR (@sath6 = -1 AND ISNULL(h.tafzil_3, 0) = 0) OR h.tafzil_3 = @sath6)
GO

-- The same book limited to its latest 1000 lines.
IF OBJECT_ID(N'dbo.vouch_filter_for_dafater_1000') IS NOT NULL DROP FUNCTION dbo.vouch_filter_for_dafater_1000
GO
CREATE FUNCTION dbo.vouch_filter_for_dafater_1000(@moein nvarchar(20), @tafzili bigint, @sath5 bigint, @sath6 bigint)
RETURNS TABLE
AS
RETURN
SELECT TOP (1000) v.*
FROM dbo.vouch_filter_for_dafater(@moein, @tafzili, @sath5, @sath6) v
ORDER BY v.tarikh DESC, v.id DESC
GO

-- Chart of used accounts of a year: moein / detail / level 5 / level 6 combinations with names.
IF OBJECT_ID(N'dbo.sarfasl_moi_tafzil_sath5_sath6') IS NOT NULL DROP FUNCTION dbo.sarfasl_moi_tafzil_sath5_sath6
GO
CREATE FUNCTION dbo.sarfasl_moi_tafzil_sath5_sath6(@sal nvarchar(10))
RETURNS TABLE
AS
RETURN
SELECT s.moi_id, m.moi_title, s.tafzil_1, COALESCE(a1.name, t1.name) AS tafzili_name,
       s.tafzil_2, COALESCE(a2.name, t2.name) AS sath5_name,
       s.tafzil_3, COALESCE(a3.name, t3.name) AS sath6_name
FROM (SELECT DISTINCT moi_id, tafzil_1, tafzil_2, tafzil_3
      FROM dbo.hesab_asnad_auto
      WHERE CONVERT(nvarchar(10), bayegani) = @sal) s
LEFT OUTER JOIN dbo.hesab_moi m ON m.id = s.moi_id
LEFT OUTER JOIN dbo.ashkhas a1 ON a1.id = s.tafzil_1
LEFT OUTER JOIN dbo.tafzil t1 ON t1.id = s.tafzil_1
LEFT OUTER JOIN dbo.ashkhas a2 ON a2.id = s.tafzil_2
LEFT OUTER JOIN dbo.tafzil t2 ON t2.id = s.tafzil_2
LEFT OUTER JOIN dbo.ashkhas a3 ON a3.id = s.tafzil_3
LEFT OUTER JOIN dbo.tafzil t3 ON t3.id = s.tafzil_3
GO

-- Moein accounts in which a detail account (by name) has lines in the current year.
IF OBJECT_ID(N'dbo.moinhaye_tafzili_moshakhas') IS NOT NULL DROP FUNCTION dbo.moinhaye_tafzili_moshakhas
GO
CREATE FUNCTION dbo.moinhaye_tafzili_moshakhas(@name nvarchar(200))
RETURNS TABLE
AS
RETURN
SELECT m.id AS moi_id, m.moi_title
FROM dbo.hesab_moi m
WHERE m.id IN (SELECT h.moi_id FROM dbo.hesab_asnad_auto h
               WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
                 AND (h.tafzil_1 IN (SELECT id FROM dbo.ashkhas WHERE name = @name)
                      OR h.tafzil_1 IN (SELECT id FROM dbo.tafzil WHERE name = @name)))
GO

-- Trial balances between two dates of the current year. @gardesh 1 = the period's turnover
-- only (opening and closing vouchers, noe 10, left out); 0 = everything.
IF OBJECT_ID(N'dbo.traz_kol') IS NOT NULL DROP FUNCTION dbo.traz_kol
GO
CREATE FUNCTION dbo.traz_kol(@az nvarchar(10), @ta nvarchar(10), @gardesh int)
RETURNS TABLE
AS
RETURN
SELECT LEFT(h.moi_id, 4) AS kod_kol, MAX(k.kol_title) AS kol_title,
       SUM(ISNULL(h.debit, 0)) AS bedehkar, SUM(ISNULL(h.credit, 0)) AS bestankar,
       CASE WHEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) > 0 THEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) ELSE 0 END AS mandeh_bedehkar,
       CASE WHEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) < 0 THEN -SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) ELSE 0 END AS mandeh_bestankar
FROM dbo.hesab_asnad_auto h
LEFT OUTER JOIN dbo.hesab_kol k ON k.id = LEFT(h.moi_id, 4)
WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
  AND h.tarikh BETWEEN @az AND @ta
  AND (ISNULL(@gardesh, 0) = 0 OR ISNULL(h.noe, 0) <> 10)
GROUP BY LEFT(h.moi_id, 4)
GO

-- @kol 0 = every general account.
IF OBJECT_ID(N'dbo.traz_moein') IS NOT NULL DROP FUNCTION dbo.traz_moein
GO
CREATE FUNCTION dbo.traz_moein(@kol nvarchar(10), @az nvarchar(10), @ta nvarchar(10), @gardesh int)
RETURNS TABLE
AS
RETURN
SELECT h.moi_id, MAX(m.moi_title) AS moi_title, LEFT(h.moi_id, 4) AS kod_kol,
       SUM(ISNULL(h.debit, 0)) AS bedehkar, SUM(ISNULL(h.credit, 0)) AS bestankar,
       CASE WHEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) > 0 THEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) ELSE 0 END AS mandeh_bedehkar,
       CASE WHEN SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) < 0 THEN -SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) ELSE 0 END AS mandeh_bestankar
FROM dbo.hesab_asnad_auto h
LEFT OUTER JOIN dbo.hesab_moi m ON m.id = h.moi_id
WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
  AND h.tarikh BETWEEN @az AND @ta
  AND (ISNULL(@gardesh, 0) = 0 OR ISNULL(h.noe, 0) <> 10)
  AND (ISNULL(@kol, N'0') = N'0' OR LEFT(h.moi_id, 4) = @kol)
GROUP BY h.moi_id
GO

-- @moein 0 = every moein account.
IF OBJECT_ID(N'dbo.traz_tafzili') IS NOT NULL DROP FUNCTION dbo.traz_tafzili
GO
CREATE FUNCTION dbo.traz_tafzili(@moein nvarchar(20), @az nvarchar(10), @ta nvarchar(10), @gardesh int)
RETURNS TABLE
AS
RETURN
SELECT s.moi_id, m.moi_title, s.kod_tafzili, COALESCE(a.name, t.name) AS tafzil_1_name,
       s.bedehkar, s.bestankar,
       CASE WHEN s.bedehkar - s.bestankar > 0 THEN s.bedehkar - s.bestankar ELSE 0 END AS mandeh_bedehkar,
       CASE WHEN s.bedehkar - s.bestankar < 0 THEN s.bestankar - s.bedehkar ELSE 0 END AS mandeh_bestankar
FROM (SELECT h.moi_id, ISNULL(h.tafzil_1, 0) AS kod_tafzili,
             SUM(ISNULL(h.debit, 0)) AS bedehkar, SUM(ISNULL(h.credit, 0)) AS bestankar
      FROM dbo.hesab_asnad_auto h
      WHERE CONVERT(nvarchar(10), h.bayegani) = dbo.sal_jari_user()
        AND h.tarikh BETWEEN @az AND @ta
        AND (ISNULL(@gardesh, 0) = 0 OR ISNULL(h.noe, 0) <> 10)
        AND (ISNULL(@moein, N'0') = N'0' OR CONVERT(nvarchar(20), h.moi_id) = @moein)
      GROUP BY h.moi_id, ISNULL(h.tafzil_1, 0)) s
LEFT OUTER JOIN dbo.hesab_moi m ON m.id = s.moi_id
LEFT OUTER JOIN dbo.ashkhas a ON a.id = s.kod_tafzili
LEFT OUTER JOIN dbo.tafzil t ON t.id = s.kod_tafzili
GO

-- Transfer vouchers between accounts ("other receipts"), atf 6313999: one row per debit line and
-- the credit line after it. @tarikh '' = the whole year.
IF OBJECT_ID(N'dbo.hazineh_daramad_sayer_daryafta') IS NOT NULL DROP FUNCTION dbo.hazineh_daramad_sayer_daryafta
GO
CREATE FUNCTION dbo.hazineh_daramad_sayer_daryafta(@sal nvarchar(10), @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
SELECT d.tarikh, d.shomareh_update AS shomareh, d.sharh, ISNULL(d.debit, 0) AS jam,
       d.id AS id_bed, ISNULL(c.id, d.id) AS id_bes, d.modir_id,
       d.moi_id AS moi_id_bed, mb.moi_title AS moi_title_bed, d.tafzil_1 AS tafzil_bed, COALESCE(ab.name, tb.name) AS name_bed,
       c.moi_id AS moi_id_bes, ms.moi_title AS moi_title_bes, c.tafzil_1 AS tafzil_bes, COALESCE(as1.name, ts.name) AS name_bes,
       d.moi_id AS moi_bed, d.tafzil_1 AS tafzil_1_bed, d.tafzil_2 AS tafzil_2_bed,
       c.moi_id AS moi_bes, c.tafzil_1 AS tafzil_1_bes, c.tafzil_2 AS tafzil_2_bes
FROM dbo.hesab_asnad_auto d
LEFT OUTER JOIN dbo.hesab_asnad_auto c ON c.id = d.id + 1 AND c.atf = N'6313999'
LEFT OUTER JOIN dbo.hesab_moi mb ON mb.id = d.moi_id
LEFT OUTER JOIN dbo.hesab_moi ms ON ms.id = c.moi_id
LEFT OUTER JOIN dbo.ashkhas ab ON ab.id = d.tafzil_1
LEFT OUTER JOIN dbo.tafzil tb ON tb.id = d.tafzil_1
LEFT OUTER JOIN dbo.ashkhas as1 ON as1.id = c.tafzil_1
LEFT OUTER JOIN dbo.tafzil ts ON ts.id = c.tafzil_1
WHERE d.atf = N'6313999' AND ISNULL(d.debit, 0) > 0
  AND CONVERT(nvarchar(10), d.bayegani) = @sal
  AND (ISNULL(@tarikh, N'') = N'' OR d.tarikh = @tarikh)
GO

-- Issued cheques not yet cleared (every year).
IF OBJECT_ID(N'dbo.asnad_pardakhtani') IS NOT NULL DROP FUNCTION dbo.asnad_pardakhtani
GO
CREATE FUNCTION dbo.asnad_pardakhtani()
RETURNS TABLE
AS
RETURN
SELECT p.id, p.tarikh, p.shomareh, p.kod_daryaft_konandeh, COALESCE(a.name, t.name) AS name_daryaftkonandeh,
       p.mablagh, p.namebank, p.shomareh_jari, p.shomareh_chek, p.tarikh_chek, p.tarikh_pass_chek,
       p.sharh, p.noe_pardakht, p.bayegani
FROM dbo.pardakht p
LEFT OUTER JOIN dbo.ashkhas a ON a.id = p.kod_daryaft_konandeh
LEFT OUTER JOIN dbo.tafzil t ON t.id = p.kod_daryaft_konandeh
WHERE p.noe_pardakht = 2 AND ISNULL(p.tarikh_pass_chek, N'') = N''
GO

-- Issued cheques cleared in the current fiscal year.
IF OBJECT_ID(N'dbo.asnad_pardakhtani_pass_shodeh') IS NOT NULL DROP FUNCTION dbo.asnad_pardakhtani_pass_shodeh
GO
CREATE FUNCTION dbo.asnad_pardakhtani_pass_shodeh()
RETURNS TABLE
AS
RETURN
SELECT p.id, p.tarikh, p.shomareh, p.kod_daryaft_konandeh, COALESCE(a.name, t.name) AS name_daryaftkonandeh,
       p.mablagh, p.namebank, p.shomareh_jari, p.shomareh_chek, p.tarikh_chek, p.tarikh_pass_chek,
       p.sharh, p.noe_pardakht, p.bayegani
FROM dbo.pardakht p
LEFT OUTER JOIN dbo.ashkhas a ON a.id = p.kod_daryaft_konandeh
LEFT OUTER JOIN dbo.tafzil t ON t.id = p.kod_daryaft_konandeh
WHERE p.noe_pardakht = 2 AND ISNULL(p.tarikh_pass_chek, N'') > N''
  AND (CONVERT(nvarchar(10), p.bayegani) = dbo.sal_jari_user() OR LEFT(p.tarikh_pass_chek, 4) = dbo.sal_jari_user())
GO

-- Received cheques still in the cash box: neither deposited at a bank nor passed on (every year).
IF OBJECT_ID(N'dbo.asnad_daryafti_sandogh') IS NOT NULL DROP FUNCTION dbo.asnad_daryafti_sandogh
GO
CREATE FUNCTION dbo.asnad_daryafti_sandogh()
RETURNS TABLE
AS
RETURN
SELECT d.id, d.tarikh, d.shomareh_ghabz_daryaft, d.kod_pardakht_konandeh, COALESCE(a.name, t.name) AS pardakht_konandeh_name,
       d.kod_daryaf_konandeh, d.kod_daryaf_konandeh AS kod_daryaft_konandeh,
       d.ril, d.ril AS mablagh, d.bank_name, d.bank_name AS namebank, d.shomareh_chek, d.shomareh_jari, d.serial_chek,
       d.tarikh_chek, d.tarikh_chek AS tarikh_sarresid, d.sharh, d.noe_daryaft, d.bayegani
FROM dbo.daryaft d
LEFT OUTER JOIN dbo.ashkhas a ON a.id = d.kod_pardakht_konandeh
LEFT OUTER JOIN dbo.tafzil t ON t.id = d.kod_pardakht_konandeh
WHERE d.noe_daryaft IN (3, 6, 12)
  AND ISNULL(d.tarikh_vagozari, N'') = N''
  AND ISNULL(d.tarikh_vosul_vagozari, N'') = N''
  AND ISNULL(CONVERT(nvarchar(50), d.kod_bank_vagozari), N'') IN (N'', N'0')
GO

-- Customers' instalments (hesab_aghsati) of kind @noe (0 rial, 1 gold) with the customer's name.
IF OBJECT_ID(N'dbo.sorat_motalebat_shenavar_aghsat') IS NOT NULL DROP FUNCTION dbo.sorat_motalebat_shenavar_aghsat
GO
CREATE FUNCTION dbo.sorat_motalebat_shenavar_aghsat(@noe int)
RETURNS TABLE
AS
RETURN
SELECT g.id, g.kod_kharidar, a.name, g.tarikh_sarresid, g.ril, g.noe_ghest,
       a.mobile_1, a.tel, a.address
FROM dbo.hesab_aghsati g
LEFT OUTER JOIN dbo.ashkhas a ON a.id = g.kod_kharidar
WHERE ISNULL(g.noe_ghest, 0) = ISNULL(@noe, 0)
GO

-- Receipts, payments and returns of a person in a year, net (receipts minus payments), for the
-- settlement screen.
IF OBJECT_ID(N'dbo.maneh_hesab_daryaft_pardakht_bargashti') IS NOT NULL DROP FUNCTION dbo.maneh_hesab_daryaft_pardakht_bargashti
GO
CREATE FUNCTION dbo.maneh_hesab_daryaft_pardakht_bargashti(@sal nvarchar(10), @kod nvarchar(50))
RETURNS float
AS
BEGIN
    RETURN (SELECT ISNULL(SUM(talab_ril - bedehi_ril), 0)
            FROM dbo.harekat_ashkhas(@kod, @sal, 0, 0)
            WHERE noe IN (7, 9, 10, 11))
END
GO

-- Cash box summary of a user for a day (@noe 0) or for the year up to that day (@noe 1), as text.
-- Money received is ril (settled) + ril_taffikh_ezafeh_kasri (extra amount or discount), as the receipt slip prints it.
IF OBJECT_ID(N'dbo.gozaresh_sandogh') IS NOT NULL DROP FUNCTION dbo.gozaresh_sandogh
GO
CREATE FUNCTION dbo.gozaresh_sandogh(@sal nvarchar(10), @tarikh nvarchar(10), @user nvarchar(50), @noe int)
RETURNS nvarchar(400)
AS
BEGIN
    DECLARE @naghd float, @kart float, @chek float, @pardakht float
    SELECT @naghd = SUM(CASE WHEN noe_daryaft IN (1, 4) THEN ISNULL(ril, 0) + ISNULL(ril_taffikh_ezafeh_kasri, 0) ELSE 0 END),
           @kart = SUM(CASE WHEN noe_daryaft IN (2, 5) THEN ISNULL(ril, 0) + ISNULL(ril_taffikh_ezafeh_kasri, 0) ELSE 0 END),
           @chek = SUM(CASE WHEN noe_daryaft IN (3, 6, 12) THEN ISNULL(ril, 0) + ISNULL(ril_taffikh_ezafeh_kasri, 0) ELSE 0 END)
    FROM dbo.daryaft
    WHERE CONVERT(nvarchar(10), bayegani) = @sal
      AND ((@noe = 0 AND ISNULL(NULLIF(tarikh_ghabz_daryaft, N''), tarikh) = @tarikh)
           OR (@noe <> 0 AND ISNULL(NULLIF(tarikh_ghabz_daryaft, N''), tarikh) <= @tarikh))
      AND (ISNULL(@user, N'') IN (N'', N'0') OR CONVERT(nvarchar(50), kod_sandoghdar) = @user)
    SELECT @pardakht = SUM(ISNULL(mablagh, 0))
    FROM dbo.pardakht
    WHERE CONVERT(nvarchar(10), bayegani) = @sal AND ISNULL(noe_pardakht, 0) <> 2
      AND ((@noe = 0 AND tarikh = @tarikh) OR (@noe <> 0 AND tarikh <= @tarikh))
      AND (ISNULL(@user, N'') IN (N'', N'0') OR CONVERT(nvarchar(50), kod_sandoghdar) = @user)
    RETURN N'دریافت نقدی: ' + FORMAT(ISNULL(@naghd, 0), N'N0')
         + N'   کارتخوان: ' + FORMAT(ISNULL(@kart, 0), N'N0')
         + N'   چک: ' + FORMAT(ISNULL(@chek, 0), N'N0')
         + N'   پرداخت نقدی: ' + FORMAT(ISNULL(@pardakht, 0), N'N0')
         + N'   مانده صندوق: ' + FORMAT(ISNULL(@naghd, 0) - ISNULL(@pardakht, 0), N'N0')
END
GO

-- Gold credit vouchers (type 1003) of a person in a year.
IF OBJECT_ID(N'dbo.talaei_talab_1003') IS NOT NULL DROP FUNCTION dbo.talaei_talab_1003
GO
CREATE FUNCTION dbo.talaei_talab_1003(@sal nvarchar(10), @kod nvarchar(50))
RETURNS TABLE
AS
RETURN
SELECT h.id, h.tarikh, h.shomareh_update, h.moi_id, h.tafzil_1, h.sharh,
       ISNULL(h.debit, 0) AS debit, ISNULL(h.credit, 0) AS credit, ISNULL(h.vazn, 0) AS vazn
FROM dbo.hesab_asnad_auto h
WHERE h.noe = 1003 AND CONVERT(nvarchar(10), h.bayegani) = @sal AND CONVERT(nvarchar(50), h.tafzil_1) = @kod
GO

-- Gold debit vouchers (type 1004) of a person on the gold account @moein in a year.
IF OBJECT_ID(N'dbo.talaei_bedehi_1004') IS NOT NULL DROP FUNCTION dbo.talaei_bedehi_1004
GO
CREATE FUNCTION dbo.talaei_bedehi_1004(@sal nvarchar(10), @kod nvarchar(50), @moein nvarchar(20))
RETURNS TABLE
AS
RETURN
SELECT h.id, h.tarikh, h.shomareh_update, h.moi_id, h.tafzil_1, h.sharh,
       ISNULL(h.debit, 0) AS debit, ISNULL(h.credit, 0) AS credit, ISNULL(h.vazn, 0) AS vazn
FROM dbo.hesab_asnad_auto h
WHERE h.noe = 1004 AND CONVERT(nvarchar(10), h.bayegani) = @sal AND CONVERT(nvarchar(50), h.tafzil_1) = @kod
  AND (ISNULL(@moein, N'') = N'' OR CONVERT(nvarchar(20), h.moi_id) = @moein)
GO

-- Gold position of the current year: opening stock and balances, purchases, sales, receipts,
-- payments and labour, in rials and weight.
IF OBJECT_ID(N'dbo.sorat_vazeiat_tala') IS NOT NULL DROP FUNCTION dbo.sorat_vazeiat_tala
GO
CREATE FUNCTION dbo.sorat_vazeiat_tala()
RETURNS TABLE
AS
RETURN
SELECT
  (SELECT ISNULL(SUM(arzesh_kol), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(mojodi_aval_doreh, 0) = 1) AS aval_ril,
  (SELECT ISNULL(SUM(vazn), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(mojodi_aval_doreh, 0) = 1) AS aval_vazn,
  (SELECT ISNULL(SUM(ISNULL(debit, 0) - ISNULL(credit, 0)), 0) FROM dbo.hesab_asnad_auto WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND noe = 10 AND LEFT(moi_id, 1) IN ('1', '2')) AS aval_mandeh_ril,
  (SELECT ISNULL(SUM(vazn), 0) FROM dbo.hesab_asnad_auto WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND noe = 10 AND LEFT(moi_id, 1) IN ('1', '2')) AS aval_mandeh_vazn,
  (SELECT ISNULL(SUM(arzesh_kol), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(mojodi_aval_doreh, 0) = 0) AS kharid_ril,
  (SELECT ISNULL(SUM(vazn), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(mojodi_aval_doreh, 0) = 0) AS kharid_vazn,
  (SELECT ISNULL(SUM(arzesh_kol), 0) FROM dbo.frosh WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333)) AS frosh_ril,
  (SELECT ISNULL(SUM(vazn), 0) FROM dbo.frosh WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333)) AS frosh_vazn,
  (SELECT ISNULL(SUM(ril), 0) FROM dbo.daryaft WHERE CONVERT(nvarchar(10), bayegani) = s.sal) AS daryaft_ril,
  (SELECT ISNULL(SUM(vazn), 0) FROM dbo.frosh WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(tarikh_bargasht, N'') > N'') AS dardaft_vazn,
  (SELECT ISNULL(SUM(mablagh), 0) FROM dbo.pardakht WHERE CONVERT(nvarchar(10), bayegani) = s.sal) AS pardakht_ril,
  (SELECT ISNULL(SUM(vazn), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(tarikh_bargasht, N'') > N'') AS pardakht_vazn,
  (SELECT ISNULL(SUM(ojrat_ril), 0) FROM dbo.frosh WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333)) AS ojrat_daryafti_ril,
  (SELECT ISNULL(SUM(vazn * ISNULL(ojrat_darsad_tala, 0) / 100.0), 0) FROM dbo.frosh WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333)) AS ojrat_daryafti_vazn,
  (SELECT ISNULL(SUM(ojrat_ril), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(mojodi_aval_doreh, 0) = 0) AS ojrat_pardakhti_ril,
  (SELECT ISNULL(SUM(vazn * ISNULL(ojrat_darsad_tala, 0) / 100.0), 0) FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = s.sal AND ISNULL(mojodi_aval_doreh, 0) = 0) AS ojrat_pardakhti_vazn
FROM (SELECT dbo.sal_jari_user() AS sal) s
GO

-- Dashboard charts, current year: column 0 the value (adad), column 1 the name.
-- Sales of the working year per item (returns and non-sales, noe_frosh 7, 8, 333, left out):
-- quantity, value and profit over the cost of goods sold; the item charts take their top ten.
IF OBJECT_ID(N'dbo.frosh_kala_sal_jari') IS NOT NULL DROP FUNCTION dbo.frosh_kala_sal_jari
GO
CREATE FUNCTION dbo.frosh_kala_sal_jari()
RETURNS TABLE
AS
RETURN
SELECT f.kod_kala, MAX(k.name) AS name,
       SUM(ISNULL(f.tedad, 0)) AS tedad,
       SUM(ISNULL(f.arzesh_kol, 0)) AS ril,
       SUM(ISNULL(f.arzesh_kol, 0) - ISNULL(f.ghimat_tamam_shodeh_frosh, 0)) AS sood
FROM dbo.frosh f INNER JOIN dbo.kala k ON k.full_kod = f.kod_kala
WHERE CONVERT(nvarchar(10), f.bayegani) = dbo.sal_jari_user() AND ISNULL(f.noe_frosh, 0) NOT IN (7, 8, 333)
GROUP BY f.kod_kala
GO

IF OBJECT_ID(N'dbo.bishtarin_kala_tedad') IS NOT NULL DROP FUNCTION dbo.bishtarin_kala_tedad
GO
CREATE FUNCTION dbo.bishtarin_kala_tedad()
RETURNS TABLE
AS
RETURN
SELECT TOP (10) tedad AS adad, name
FROM dbo.frosh_kala_sal_jari()
ORDER BY tedad DESC
GO

IF OBJECT_ID(N'dbo.bishtarin_kala_ril') IS NOT NULL DROP FUNCTION dbo.bishtarin_kala_ril
GO
CREATE FUNCTION dbo.bishtarin_kala_ril()
RETURNS TABLE
AS
RETURN
SELECT TOP (10) ril AS adad, name
FROM dbo.frosh_kala_sal_jari()
ORDER BY ril DESC
GO

IF OBJECT_ID(N'dbo.bishtarin_kala_kharidar') IS NOT NULL DROP FUNCTION dbo.bishtarin_kala_kharidar
GO
CREATE FUNCTION dbo.bishtarin_kala_kharidar()
RETURNS TABLE
AS
RETURN
SELECT TOP (10) SUM(ISNULL(f.arzesh_kol, 0)) AS adad, MAX(a.name) AS name
FROM dbo.frosh f INNER JOIN dbo.ashkhas a ON a.id = f.kod_kharidar
WHERE CONVERT(nvarchar(10), f.bayegani) = dbo.sal_jari_user() AND ISNULL(f.noe_frosh, 0) NOT IN (7, 8, 333)
GROUP BY f.kod_kharidar
ORDER BY SUM(ISNULL(f.arzesh_kol, 0)) DESC
GO

IF OBJECT_ID(N'dbo.bishtarin_kala_sood') IS NOT NULL DROP FUNCTION dbo.bishtarin_kala_sood
GO
CREATE FUNCTION dbo.bishtarin_kala_sood()
RETURNS TABLE
AS
RETURN
SELECT TOP (10) sood AS adad, name
FROM dbo.frosh_kala_sal_jari()
ORDER BY sood DESC
GO

IF OBJECT_ID(N'dbo.kamtarin_kala_tedad') IS NOT NULL DROP FUNCTION dbo.kamtarin_kala_tedad
GO
CREATE FUNCTION dbo.kamtarin_kala_tedad()
RETURNS TABLE
AS
RETURN
SELECT TOP (10) tedad AS adad, name
FROM dbo.frosh_kala_sal_jari()
ORDER BY tedad
GO

IF OBJECT_ID(N'dbo.kamtarin_kala_sood') IS NOT NULL DROP FUNCTION dbo.kamtarin_kala_sood
GO
CREATE FUNCTION dbo.kamtarin_kala_sood()
RETURNS TABLE
AS
RETURN
SELECT TOP (10) sood AS adad, name
FROM dbo.frosh_kala_sal_jari()
ORDER BY sood
GO

-- Seasonal sales list for the tax office: net sales per buyer and item between two dates of a
-- year (returned lines left out), with the value-added tax of the invoice (lines of the items
-- named "ارزش افزوده") shared over its other lines by value.
IF OBJECT_ID(N'dbo.gozaresh_daraei') IS NOT NULL DROP FUNCTION dbo.gozaresh_daraei
GO
CREATE FUNCTION dbo.gozaresh_daraei(@sal nvarchar(10), @az nvarchar(10), @ta nvarchar(10))
RETURNS TABLE
AS
RETURN
WITH satr AS (
    SELECT f.frosh_shomareh_factor, f.tarikh_frosh, f.kod_kharidar, f.kod_kala, ISNULL(f.arzesh_kol, 0) AS ril,
           CASE WHEN k.name LIKE N'%ارزش%افزوده%' THEN 1 ELSE 0 END AS maliat
    FROM dbo.frosh f LEFT OUTER JOIN dbo.kala k ON k.full_kod = f.kod_kala
    WHERE CONVERT(nvarchar(10), f.bayegani) = @sal AND f.tarikh_frosh BETWEEN @az AND @ta
      AND ISNULL(f.noe_frosh, 0) NOT IN (7, 8, 333) AND ISNULL(f.tarikh_bargasht, N'') = N''
), faktor AS (
    SELECT frosh_shomareh_factor, tarikh_frosh,
           SUM(CASE WHEN maliat = 0 THEN ril ELSE 0 END) AS jam, SUM(CASE WHEN maliat = 1 THEN ril ELSE 0 END) AS jam_maliat
    FROM satr GROUP BY frosh_shomareh_factor, tarikh_frosh
)
SELECT s.kod_kharidar, a.name AS kharidar, a.sh_sabt_meli, a.adress_shahr, a.address, a.tel, a.kod_posti,
       MAX(k.name) AS Name, s.kod_kala AS full_kod,
       SUM(s.ril) AS frosh_khales,
       SUM(CASE WHEN f.jam <> 0 THEN s.ril * f.jam_maliat / f.jam ELSE 0 END) AS afzodeh
FROM satr s
INNER JOIN faktor f ON f.frosh_shomareh_factor = s.frosh_shomareh_factor AND f.tarikh_frosh = s.tarikh_frosh
LEFT OUTER JOIN dbo.ashkhas a ON a.id = s.kod_kharidar
LEFT OUTER JOIN dbo.kala k ON k.full_kod = s.kod_kala
WHERE s.maliat = 0
GROUP BY s.kod_kharidar, a.name, a.sh_sabt_meli, a.adress_shahr, a.address, a.tel, a.kod_posti, s.kod_kala
GO

-- Seasonal purchase list for the tax office: net purchases of goods (types 0-3, not opening
-- stock nor customer returns) per supplier and item, with the invoice's value-added tax shared
-- the same way.
IF OBJECT_ID(N'dbo.gozaresh_daraei_kharid') IS NOT NULL DROP FUNCTION dbo.gozaresh_daraei_kharid
GO
CREATE FUNCTION dbo.gozaresh_daraei_kharid(@sal nvarchar(10), @az nvarchar(10), @ta nvarchar(10))
RETURNS TABLE
AS
RETURN
WITH satr AS (
    SELECT b.shomareh_factor, b.tarikh, b.kod_froshandeh, b.kod_kala, ISNULL(b.arzesh_kol, 0) AS ril,
           CASE WHEN k.name LIKE N'%ارزش%افزوده%' THEN 1 ELSE 0 END AS maliat
    FROM dbo.kharid b LEFT OUTER JOIN dbo.kala k ON k.full_kod = b.kod_kala
    WHERE CONVERT(nvarchar(10), b.bayegani) = @sal AND b.tarikh BETWEEN @az AND @ta
      AND ISNULL(b.kod_noe_kharid, 0) IN (0, 1, 2, 3, 9) AND ISNULL(b.mojodi_aval_doreh, 0) = 0
      AND ISNULL(b.nahveh_tasvieh, 0) <> 13 AND ISNULL(b.tarikh_bargasht, N'') = N''
), faktor AS (
    SELECT shomareh_factor, tarikh,
           SUM(CASE WHEN maliat = 0 THEN ril ELSE 0 END) AS jam, SUM(CASE WHEN maliat = 1 THEN ril ELSE 0 END) AS jam_maliat
    FROM satr GROUP BY shomareh_factor, tarikh
)
SELECT s.kod_froshandeh, a.name AS froshandeh, a.sh_sabt_meli, a.adress_shahr, a.address, a.tel, a.kod_posti,
       MAX(k.name) AS Name, s.kod_kala AS full_kod,
       SUM(s.ril) AS kharid_khales,
       SUM(CASE WHEN f.jam <> 0 THEN s.ril * f.jam_maliat / f.jam ELSE 0 END) AS afzodeh
FROM satr s
INNER JOIN faktor f ON f.shomareh_factor = s.shomareh_factor AND f.tarikh = s.tarikh
LEFT OUTER JOIN dbo.ashkhas a ON a.id = s.kod_froshandeh
LEFT OUTER JOIN dbo.kala k ON k.full_kod = s.kod_kala
WHERE s.maliat = 0
GROUP BY s.kod_froshandeh, a.name, a.sh_sabt_meli, a.adress_shahr, a.address, a.tel, a.kod_posti, s.kod_kala
GO

-- Income and expense book of a fiscal year (scripts daraei_daftar and daraei_gozaresh_fasli):
-- one row per purchase invoice (noe 1), sale invoice (noe 2) or voucher (noe 3) that has an amount;
-- tarikh is the full date, shomareh the invoice or voucher number.
-- Amount columns: kharid, maliat_kharid, hazineh, daraei, frosh, maliat_frosh.
-- SUM may not hold a subquery, so each row's VAT-item and cost-of-sales tests are taken first
-- in a CROSS APPLY and the sums read those flags.
IF OBJECT_ID(N'dbo.daraei_daftar_satrha') IS NOT NULL DROP FUNCTION dbo.daraei_daftar_satrha
GO
CREATE FUNCTION dbo.daraei_daftar_satrha(@sal nvarchar(10))
RETURNS TABLE
AS
RETURN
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
           SUM(CASE WHEN km.maliat = 1 THEN 0 ELSE ISNULL(k.arzesh_kol, 0) END) AS kharid,
           SUM(CASE WHEN km.maliat = 1 THEN ISNULL(k.arzesh_kol, 0) ELSE 0 END) AS maliat_kharid,
           CONVERT(money, 0) AS hazineh,
           CONVERT(money, 0) AS daraei,
           CONVERT(money, 0) AS frosh,
           CONVERT(money, 0) AS maliat_frosh
    FROM dbo.kharid AS k
         LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = k.kod_froshandeh
         CROSS APPLY (SELECT CASE WHEN k.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN 1 ELSE 0 END AS maliat) AS km
    WHERE k.bayegani = @sal
      AND ISNULL(k.mojodi_aval_doreh, 'False') = 'False'
      AND k.kod_noe_kharid IN (0, 1, 2, 3)
      AND ISNULL(k.nahveh_tasvieh, 0) <> 13
    GROUP BY k.tarikh, k.shomareh_factor
    UNION ALL
    -- customer returns: negative sales
    SELECT 1, k.tarikh, CONVERT(nvarchar(20), k.shomareh_factor), MAX(ISNULL(s.name, N'')), N'برگشت از فروش',
           0, 0, 0, 0,
           -SUM(CASE WHEN km.maliat = 1 THEN 0 ELSE ISNULL(k.arzesh_kol, 0) END),
           -SUM(CASE WHEN km.maliat = 1 THEN ISNULL(k.arzesh_kol, 0) ELSE 0 END)
    FROM dbo.kharid AS k
         LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = k.kod_froshandeh
         CROSS APPLY (SELECT CASE WHEN k.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN 1 ELSE 0 END AS maliat) AS km
    WHERE k.bayegani = @sal
      AND ISNULL(k.mojodi_aval_doreh, 'False') = 'False'
      AND ISNULL(k.nahveh_tasvieh, 0) = 13
    GROUP BY k.tarikh, k.shomareh_factor
    UNION ALL
    -- sale invoices
    SELECT 2, f.tarikh_frosh, CONVERT(nvarchar(20), f.frosh_shomareh_factor), MAX(ISNULL(s.name, N'')), N'فروش',
           0, 0, 0, 0,
           SUM(CASE WHEN km.maliat = 1 THEN 0 ELSE ISNULL(f.arzesh_kol, 0) END),
           SUM(CASE WHEN km.maliat = 1 THEN ISNULL(f.arzesh_kol, 0) ELSE 0 END)
    FROM dbo.frosh AS f
         LEFT OUTER JOIN dbo.ashkhas AS s ON s.id = f.kod_kharidar
         CROSS APPLY (SELECT CASE WHEN f.kod_kala IN (SELECT full_kod FROM kala_maliat) THEN 1 ELSE 0 END AS maliat) AS km
    WHERE f.bayegani = @sal
      AND ISNULL(f.noe_frosh, 0) <> 8
    GROUP BY f.tarikh_frosh, f.frosh_shomareh_factor
    UNION ALL
    -- vouchers: expenses (moein codes 6, 7, 8 except the cost of goods sold) and purchases of fixed assets
    -- (debits to assets other than current assets); opening and closing vouchers (noe 10) are left out
    SELECT 3, h.tarikh, CONVERT(nvarchar(20), h.shomareh_update), N'', MAX(ISNULL(h.sharh, N'')),
           0, 0,
           SUM(CASE WHEN LEFT(CONVERT(nvarchar(20), h.moi_id), 1) IN (N'6', N'7', N'8')
                     AND hm.gheir_711 = 1
                    THEN ISNULL(h.debit, 0) - ISNULL(h.credit, 0) ELSE 0 END),
           SUM(CASE WHEN LEFT(CONVERT(nvarchar(20), h.moi_id), 1) = N'1' AND LEFT(CONVERT(nvarchar(20), h.moi_id), 2) <> N'11'
                    THEN ISNULL(h.debit, 0) ELSE 0 END),
           0, 0
    FROM dbo.hesab_asnad_auto AS h
         CROSS APPLY (SELECT CASE WHEN h.moi_id NOT IN (SELECT id FROM dbo.hesab_moi WHERE sanad_auto = 711) THEN 1 ELSE 0 END AS gheir_711) AS hm
    WHERE h.bayegani = @sal
      AND ISNULL(h.noe, 0) <> 10
      AND (LEFT(CONVERT(nvarchar(20), h.moi_id), 1) IN (N'6', N'7', N'8')
           OR (LEFT(CONVERT(nvarchar(20), h.moi_id), 1) = N'1' AND LEFT(CONVERT(nvarchar(20), h.moi_id), 2) <> N'11'
               AND ISNULL(h.debit, 0) > 0))
    GROUP BY h.tarikh, h.shomareh_update
)
SELECT noe, tarikh, shomareh, name, sharh, kharid, maliat_kharid, hazineh, daraei, frosh, maliat_frosh
FROM rows_daftar
WHERE ISNULL(kharid, 0) <> 0 OR ISNULL(maliat_kharid, 0) <> 0 OR ISNULL(hazineh, 0) <> 0
   OR ISNULL(daraei, 0) <> 0 OR ISNULL(frosh, 0) <> 0 OR ISNULL(maliat_frosh, 0) <> 0
GO

-- Jewels handed to a setter (javaher.kod_mekhrajkar) in a year and whether they came back:
-- back once the made piece has its purchase row (id_kharid), sold once that piece was sold.
IF OBJECT_ID(N'dbo.vazeiat_javaher_nazd_mekhrajkar') IS NOT NULL DROP FUNCTION dbo.vazeiat_javaher_nazd_mekhrajkar
GO
CREATE FUNCTION dbo.vazeiat_javaher_nazd_mekhrajkar(@sal nvarchar(10))
RETURNS TABLE
AS
RETURN
SELECT j.id, j.shomareh_factor, j.tarikh, j.kod_javaher, j.kod_mekhrajkar, COALESCE(a.name, t.name) AS name,
       k.name AS name_javaher, j.vazn, j.tedad, j.ril,
       CASE WHEN EXISTS (SELECT 1 FROM dbo.frosh f WHERE f.kod_kala = j.kod_javaher AND ISNULL(f.tarikh_bargasht, N'') = N''
                                                     AND ISNULL(f.noe_frosh, 0) NOT IN (7, 8, 333)) THEN N'فروخته شده'
            WHEN ISNULL(j.id_kharid, 0) > 0 THEN N'ساخته و تحویل گرفته شده'
            ELSE N'نزد مخراج کار' END AS vazeiat
FROM dbo.javaher j
LEFT OUTER JOIN dbo.ashkhas a ON a.id = j.kod_mekhrajkar
LEFT OUTER JOIN dbo.tafzil t ON t.id = j.kod_mekhrajkar
LEFT OUTER JOIN dbo.kala k ON k.full_kod = j.kod_javaher
WHERE CONVERT(nvarchar(10), j.bayegani) = @sal AND ISNULL(j.kod_mekhrajkar, 0) > 0
GO

-- Production overhead lines of a year shared to the production batches. A line is on the
-- production-cost moein (sanad_auto 700) with the cost code in tafzil_1 and the target in
-- tafzil_2: one product (code > '777777', noe 2), a product group (tafzil tepe 6, noe 3) or every
-- batch ('3', noe 4). A line reaches the batches whose date range holds its date and whose share
-- factor for that cost (zarib_hazineh_in_kala, 99999 = none) is not zero, pro rata to the factors.
-- One row per voucher line and batch; id_tolid is the batch's tolid_id (0 while in progress).
IF OBJECT_ID(N'dbo.sahm_hazineh_tolid') IS NOT NULL DROP FUNCTION dbo.sahm_hazineh_tolid
GO
CREATE FUNCTION dbo.sahm_hazineh_tolid(@sal nvarchar(10))
RETURNS TABLE
AS
RETURN
WITH khat AS (
    SELECT h.id, h.tarikh, h.tafzil_1, h.tafzil_2, CONVERT(nvarchar(50), h.tafzil_2) AS hadaf, h.sharh,
           ISNULL(h.debit, 0) AS debit, ISNULL(h.debit, 0) - ISNULL(h.credit, 0) AS ril,
           CASE WHEN CONVERT(nvarchar(50), h.tafzil_2) = N'3' THEN 4
                WHEN h.tafzil_2 IN (SELECT id FROM dbo.tafzil WHERE tepe = 6) THEN 3 ELSE 2 END AS noe
    FROM dbo.hesab_asnad_auto h
    WHERE CONVERT(nvarchar(10), h.bayegani) = @sal AND ISNULL(h.noe, 0) <> 10
      AND h.moi_id = (SELECT TOP (1) id FROM dbo.hesab_moi WHERE sanad_auto = 700)
      AND ISNULL(h.tafzil_1, 0) <> 3
      AND (CONVERT(nvarchar(50), h.tafzil_2) > N'777777' OR CONVERT(nvarchar(50), h.tafzil_2) = N'3'
           OR h.tafzil_2 IN (SELECT id FROM dbo.tafzil WHERE tepe = 6))
), part AS (
    SELECT z.kod_kala, z.party, z.kod_hazineh, p.tarikh_az, p.tarikh_ta, ISNULL(p.tolid_id, 0) AS tolid_id,
           CASE WHEN ISNULL(z.zarib_hazineh, 0) = 99999 THEN 0 ELSE ISNULL(z.zarib_hazineh, 0) END AS zarib
    FROM dbo.zarib_hazineh_in_kala z
    INNER JOIN dbo.tolid_part p ON p.kod_kala_tolidi = z.kod_kala AND ISNULL(p.name_party, N'') = ISNULL(z.party, N'')
                               AND CONVERT(nvarchar(10), p.bayegani) = @sal
    WHERE CONVERT(nvarchar(10), z.bayegani) = @sal
), jor AS (
    SELECT k.id AS id_khat, k.tarikh, k.tafzil_1, k.tafzil_2, k.sharh, k.debit, k.ril, k.noe,
           p.kod_kala, p.party, p.tolid_id, p.zarib,
           SUM(p.zarib) OVER (PARTITION BY k.id) AS jam_zarib
    FROM khat k
    INNER JOIN part p ON p.kod_hazineh = k.tafzil_1
                     AND k.tarikh BETWEEN ISNULL(p.tarikh_az, N'') AND ISNULL(NULLIF(p.tarikh_ta, N''), N'9999/99/99')
                     AND (k.noe = 4 OR (k.noe = 2 AND k.hadaf = p.kod_kala) OR (k.noe = 3 AND LEFT(p.kod_kala, 3) = k.hadaf))
)
SELECT tolid_id AS id_tolid, tafzil_1 AS kod_hazineh, kod_kala, party, tafzil_2 AS kod_tafzil, noe,
       CASE WHEN jam_zarib <> 0 THEN ril * zarib / jam_zarib ELSE 0 END AS ril_hazineh,
       id_khat AS shomareh_sanad, tarikh AS tarikh_sanad, @sal AS bayegani, sharh, debit, zarib
FROM jor
WHERE zarib <> 0
GO

-- Cost shares of one batch still in production (product @kod_kala, batch @party), one row per
-- voucher line, in the columns of tolid_hazineh; id_tolid is 1 for "in progress".
IF OBJECT_ID(N'dbo.sahm_hazineh_kalay_tolidi_dar_jarian') IS NOT NULL DROP FUNCTION dbo.sahm_hazineh_kalay_tolidi_dar_jarian
GO
CREATE FUNCTION dbo.sahm_hazineh_kalay_tolidi_dar_jarian(@sal nvarchar(10), @kod_kala nvarchar(50), @party nvarchar(100))
RETURNS TABLE
AS
RETURN
SELECT 1 AS id_tolid, s.kod_hazineh, s.kod_kala, s.party, s.kod_tafzil, s.noe, s.ril_hazineh,
       s.shomareh_sanad, s.tarikh_sanad, s.bayegani, s.sharh, s.debit
FROM dbo.sahm_hazineh_tolid(@sal) s
WHERE s.kod_kala = @kod_kala AND ISNULL(s.party, N'') = ISNULL(@party, N'') AND s.id_tolid = 0
GO
