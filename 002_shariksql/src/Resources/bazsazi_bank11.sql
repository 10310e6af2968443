-- bazsazi_bank11: scalar helpers; items, stock and prices; invoice documents.
-- Dates are Persian 'yyyy/mm/dd' strings; the calendar rule is the 33-year cycle,
-- which matches System.Globalization.PersianCalendar (Class_date) for 1300-1500.

-- Day number of a Persian date (1 = 1 Farvardin of year 1).
IF OBJECT_ID(N'dbo.shamsi_day_number', N'FN') IS NOT NULL DROP FUNCTION dbo.shamsi_day_number
GO
CREATE FUNCTION dbo.shamsi_day_number (@y int, @m int, @d int)
RETURNS int
AS
BEGIN
    RETURN 365 * (@y - 1) + (8 * @y + 21) / 33
         + CASE WHEN @m <= 7 THEN 31 * (@m - 1) ELSE 186 + 30 * (@m - 7) END + @d
END
GO
-- Persian 'yyyy/mm/dd' -> Gregorian 'yyyy/MM/dd'. Bad input gives NULL.
IF OBJECT_ID(N'dbo.engdate', N'FN') IS NOT NULL DROP FUNCTION dbo.engdate
GO
CREATE FUNCTION dbo.engdate (@tarikh nvarchar(50))
RETURNS nvarchar(10)
AS
BEGIN
    DECLARE @t nvarchar(50) = LTRIM(RTRIM(ISNULL(@tarikh, N'')))
    DECLARE @p1 int = CHARINDEX(N'/', @t)
    DECLARE @p2 int = CASE WHEN @p1 > 0 THEN CHARINDEX(N'/', @t, @p1 + 1) ELSE 0 END
    IF @p1 = 0 OR @p2 = 0 RETURN NULL
    DECLARE @y int = TRY_CONVERT(int, LEFT(@t, @p1 - 1))
    DECLARE @m int = TRY_CONVERT(int, SUBSTRING(@t, @p1 + 1, @p2 - @p1 - 1))
    DECLARE @d int = TRY_CONVERT(int, SUBSTRING(@t, @p2 + 1, 10))
    IF @y IS NULL OR @m IS NULL OR @d IS NULL RETURN NULL
    IF @y < 100 SET @y = @y + 1300
    IF @m < 1 OR @m > 12 OR @d < 1 OR @d > 31 OR (@m > 6 AND @d > 30) RETURN NULL
    IF @m = 12 AND @d = 30 AND (25 * @y + 11) % 33 >= 8 RETURN NULL
    DECLARE @g datetime = DATEADD(day, dbo.shamsi_day_number(@y, @m, @d) - dbo.shamsi_day_number(1403, 1, 1), CONVERT(datetime, '20240320', 112))
    RETURN CONVERT(nvarchar(10), @g, 111)
END
GO
-- Gregorian date -> Persian 'yyyy/mm/dd' (as Class_date.date_farci).
IF OBJECT_ID(N'dbo.fardate', N'FN') IS NOT NULL DROP FUNCTION dbo.fardate
GO
CREATE FUNCTION dbo.fardate (@dat datetime)
RETURNS nvarchar(10)
AS
BEGIN
    IF @dat IS NULL RETURN NULL
    DECLARE @n int = DATEDIFF(day, CONVERT(datetime, '20240320', 112), @dat) + dbo.shamsi_day_number(1403, 1, 1)
    DECLARE @y int = 1403 + FLOOR(DATEDIFF(day, CONVERT(datetime, '20240320', 112), @dat) / 365.2422)
    WHILE dbo.shamsi_day_number(@y + 1, 1, 1) <= @n SET @y = @y + 1
    WHILE dbo.shamsi_day_number(@y, 1, 1) > @n SET @y = @y - 1
    DECLARE @doy int = @n - dbo.shamsi_day_number(@y, 1, 1)
    DECLARE @m int, @d int
    IF @doy < 186
        SELECT @m = @doy / 31 + 1, @d = @doy % 31 + 1
    ELSE
        SELECT @m = (@doy - 186) / 30 + 7, @d = (@doy - 186) % 30 + 1
    RETURN CONVERT(nvarchar(4), @y) + N'/' + RIGHT(N'0' + CONVERT(nvarchar(2), @m), 2) + N'/' + RIGHT(N'0' + CONVERT(nvarchar(2), @d), 2)
END
GO
-- Number with thousands separators; whole when equal to its 3-decimal rounding,
-- otherwise 3 decimals (as Module1.format_number).
IF OBJECT_ID(N'dbo.format_number', N'FN') IS NOT NULL DROP FUNCTION dbo.format_number
GO
CREATE FUNCTION dbo.format_number (@adad float)
RETURNS nvarchar(50)
AS
BEGIN
    IF @adad IS NULL RETURN N'0'
    IF ROUND(@adad, 0) = ROUND(@adad, 3)
        RETURN FORMAT(ROUND(@adad, 0), 'N0', 'en-US')
    RETURN FORMAT(@adad, 'N3', 'en-US')
END
GO
-- Month name. A 1-2 character argument is a month number; a full date gives
-- 'yyyy/mm [name' so that callers append ']' and the day and still sort by date.
IF OBJECT_ID(N'dbo.name_mah', N'FN') IS NOT NULL DROP FUNCTION dbo.name_mah
GO
CREATE FUNCTION dbo.name_mah (@tarikh nvarchar(20))
RETURNS nvarchar(30)
AS
BEGIN
    DECLARE @t nvarchar(20) = LTRIM(RTRIM(ISNULL(@tarikh, N'')))
    DECLARE @m int = CASE WHEN LEN(@t) <= 2 THEN TRY_CONVERT(int, @t) ELSE TRY_CONVERT(int, SUBSTRING(@t, 6, 2)) END
    DECLARE @name nvarchar(20) = CASE @m
        WHEN 1 THEN N'فروردین' WHEN 2 THEN N'اردیبهشت' WHEN 3 THEN N'خرداد' WHEN 4 THEN N'تیر'
        WHEN 5 THEN N'مرداد' WHEN 6 THEN N'شهریور' WHEN 7 THEN N'مهر' WHEN 8 THEN N'آبان'
        WHEN 9 THEN N'آذر' WHEN 10 THEN N'دی' WHEN 11 THEN N'بهمن' WHEN 12 THEN N'اسفند' ELSE N'' END
    IF LEN(@t) <= 2 RETURN @name + N' '
    RETURN LEFT(@t, 7) + N' [' + @name
END
GO
-- Text for right-to-left printing: trimmed, led by a right-to-left mark.
IF OBJECT_ID(N'dbo.right_text', N'FN') IS NOT NULL DROP FUNCTION dbo.right_text
GO
CREATE FUNCTION dbo.right_text (@matn nvarchar(max))
RETURNS nvarchar(max)
AS
BEGIN
    IF @matn IS NULL RETURN NULL
    RETURN NCHAR(8207) + LTRIM(RTRIM(@matn))
END
GO
-- Fiscal year that a Persian date falls in; options.sal_shoroe is the 'MM/DD' start.
IF OBJECT_ID(N'dbo.sal_mali', N'FN') IS NOT NULL DROP FUNCTION dbo.sal_mali
GO
CREATE FUNCTION dbo.sal_mali (@tarikh nvarchar(10))
RETURNS nvarchar(4)
AS
BEGIN
    IF ISNULL(@tarikh, N'') = N'' OR LEN(@tarikh) < 10 RETURN N''
    DECLARE @shoroe nvarchar(5) = ISNULL((SELECT TOP (1) NULLIF(sal_shoroe, N'') FROM dbo.options), N'01/01')
    IF RIGHT(@tarikh, 5) >= @shoroe RETURN LEFT(@tarikh, 4)
    RETURN CONVERT(nvarchar(4), CONVERT(int, LEFT(@tarikh, 4)) - 1)
END
GO
-- Fiscal year of today.
IF OBJECT_ID(N'dbo.sal', N'FN') IS NOT NULL DROP FUNCTION dbo.sal
GO
CREATE FUNCTION dbo.sal ()
RETURNS nvarchar(4)
AS
BEGIN
    RETURN NULLIF(dbo.sal_mali(dbo.fardate(GETDATE())), N'')
END
GO
-- First and last day of a fiscal year (as Module1.shoroesal_mali / payansal_mali).
IF OBJECT_ID(N'dbo.shoroe_sal_mali', N'FN') IS NOT NULL DROP FUNCTION dbo.shoroe_sal_mali
GO
CREATE FUNCTION dbo.shoroe_sal_mali (@sal nvarchar(4))
RETURNS nvarchar(10)
AS
BEGIN
    RETURN @sal + N'/' + ISNULL((SELECT TOP (1) NULLIF(sal_shoroe, N'') FROM dbo.options), N'01/01')
END
GO
IF OBJECT_ID(N'dbo.payan_sal_mali', N'FN') IS NOT NULL DROP FUNCTION dbo.payan_sal_mali
GO
CREATE FUNCTION dbo.payan_sal_mali (@sal nvarchar(4))
RETURNS nvarchar(10)
AS
BEGIN
    DECLARE @payan nvarchar(5) = ISNULL((SELECT TOP (1) NULLIF(sal_payan, N'') FROM dbo.options), N'12/29')
    DECLARE @y int = CONVERT(int, @sal) + CASE WHEN LEFT(@payan, 2) = N'12' THEN 0 ELSE 1 END
    DECLARE @t nvarchar(10) = CONVERT(nvarchar(4), @y) + N'/' + @payan
    -- 12/30 only in a leap year; 12/29 is widened to 12/30 in one (as payansal_mali)
    IF RIGHT(@t, 5) = N'12/30' AND (25 * @y + 11) % 33 >= 8 SET @t = CONVERT(nvarchar(4), @y) + N'/12/29'
    ELSE IF RIGHT(@t, 5) = N'12/29' AND (25 * @y + 11) % 33 < 8 SET @t = CONVERT(nvarchar(4), @y) + N'/12/30'
    RETURN @t
END
GO
-- Fiscal year the current SQL login works in (acc_user.user_sal_change), else today's.
IF OBJECT_ID(N'dbo.sal_jari_user', N'FN') IS NOT NULL DROP FUNCTION dbo.sal_jari_user
GO
CREATE FUNCTION dbo.sal_jari_user ()
RETURNS nvarchar(4)
AS
BEGIN
    DECLARE @s nvarchar(4) = (SELECT TOP (1) CONVERT(nvarchar(4), user_sal_change) FROM dbo.acc_user
                              WHERE (CONVERT(nvarchar(50), id) = SUSER_SNAME() OR CONVERT(nvarchar(50), user_login) = SUSER_SNAME())
                                AND ISNULL(CONVERT(nvarchar(4), user_sal_change), N'') <> N'')
    RETURN ISNULL(NULLIF(@s, N''), dbo.sal())
END
GO
-- 'true' when the date lies inside the current fiscal year, else 'false'.
IF OBJECT_ID(N'dbo.tarikh_in_salmali', N'FN') IS NOT NULL DROP FUNCTION dbo.tarikh_in_salmali
GO
CREATE FUNCTION dbo.tarikh_in_salmali (@tarikh nvarchar(10))
RETURNS nvarchar(5)
AS
BEGIN
    DECLARE @sal nvarchar(4) = dbo.sal_jari_user()
    IF ISNULL(@tarikh, N'') = N'' OR @sal IS NULL RETURN N'false'
    IF @tarikh >= dbo.shoroe_sal_mali(@sal) AND @tarikh <= dbo.payan_sal_mali(@sal) RETURN N'true'
    RETURN N'false'
END
GO
-- Sortable voucher key of 11 digits: 1, month, day, document kind, number (last 5 digits).
-- Its 6th character, counted from either end, is the kind the screens read back
-- (Right(Left(x, 6), 1) and Left(Right(x, 6), 1)): 1 manual, 2 purchase, 3 sale, 4 receipt, 5 payment, 6 other.
IF OBJECT_ID(N'dbo.shomareh_sanad', N'FN') IS NOT NULL DROP FUNCTION dbo.shomareh_sanad
GO
CREATE FUNCTION dbo.shomareh_sanad (@noe int, @tarikh nvarchar(10), @shomareh bigint)
RETURNS bigint
AS
BEGIN
    DECLARE @k int = CASE
        WHEN @noe IN (0, 33, 10) OR @noe > 1000 THEN 1
        WHEN @noe IN (1, 6, 8, 36) THEN 2
        WHEN @noe IN (2, 88) THEN 3
        WHEN @noe = 3 THEN 4
        WHEN @noe = 4 THEN 5
        ELSE 6 END
    DECLARE @mm int = ISNULL(TRY_CONVERT(int, SUBSTRING(@tarikh, 6, 2)), 0)
    DECLARE @dd int = ISNULL(TRY_CONVERT(int, SUBSTRING(@tarikh, 9, 2)), 0)
    RETURN 10000000000 + @mm * CONVERT(bigint, 100000000) + @dd * 1000000 + @k * 100000 + ABS(ISNULL(@shomareh, 0)) % 100000
END
GO
-- 1 when the file exists on the server machine, else 0 (xp_fileexist; 0 when not allowed).
IF OBJECT_ID(N'dbo.win_FileExists', N'FN') IS NOT NULL DROP FUNCTION dbo.win_FileExists
GO
CREATE FUNCTION dbo.win_FileExists (@path nvarchar(512))
RETURNS int
AS
BEGIN
    DECLARE @r int = 0
    IF ISNULL(@path, N'') = N'' RETURN 0
    EXEC master.dbo.xp_fileexist @path, @r OUTPUT
    RETURN ISNULL(@r, 0)
END
GO
-- Rounding used for computed prices: whole rials.
IF OBJECT_ID(N'dbo.round_adad_sql', N'FN') IS NOT NULL DROP FUNCTION dbo.round_adad_sql
GO
CREATE FUNCTION dbo.round_adad_sql (@adad float)
RETURNS money
AS
BEGIN
    RETURN CONVERT(money, ROUND(ISNULL(@adad, 0), 0))
END
GO
-- Id of the moein account marked with a sanad_auto code (240 cash, 241 bank, 23902 debtors, ...).
IF OBJECT_ID(N'dbo.moein_auto', N'FN') IS NOT NULL DROP FUNCTION dbo.moein_auto
GO
CREATE FUNCTION dbo.moein_auto (@sanad_auto int)
RETURNS nvarchar(20)
AS
BEGIN
    RETURN (SELECT TOP (1) CONVERT(nvarchar(20), id) FROM dbo.hesab_moi WHERE sanad_auto = @sanad_auto ORDER BY id)
END
GO
-- 1 when the detail account is not excluded from list @noe (tafzil_no), else 0.
IF OBJECT_ID(N'dbo.tafzil_not', N'FN') IS NOT NULL DROP FUNCTION dbo.tafzil_not
GO
CREATE FUNCTION dbo.tafzil_not (@noe int, @id_tafzil int)
RETURNS int
AS
BEGIN
    IF EXISTS (SELECT 1 FROM dbo.tafzil_no WHERE noe_tafzil = @noe AND id_tafzil = @id_tafzil) RETURN 0
    RETURN 1
END
GO
-- Query text that finds items whose name holds every word of @matn (for the touch screens).
IF OBJECT_ID(N'dbo.sql_serch_in_name_kala', N'FN') IS NOT NULL DROP FUNCTION dbo.sql_serch_in_name_kala
GO
CREATE FUNCTION dbo.sql_serch_in_name_kala (@matn nvarchar(200))
RETURNS nvarchar(max)
AS
BEGIN
    DECLARE @t nvarchar(200) = LTRIM(RTRIM(REPLACE(REPLACE(REPLACE(ISNULL(@matn, N''), N'''', N''''''), N'[', N'[[]'), N'%', N'[%]')))
    DECLARE @where nvarchar(max) = N'', @w nvarchar(200), @p int
    WHILE LEN(@t) > 0
    BEGIN
        SET @p = CHARINDEX(N' ', @t)
        IF @p = 0 SELECT @w = @t, @t = N''
        ELSE SELECT @w = LEFT(@t, @p - 1), @t = LTRIM(SUBSTRING(@t, @p + 1, 200))
        IF LEN(@w) > 0 SET @where = @where + CASE WHEN @where = N'' THEN N'' ELSE N' and ' END + N'name like N''%' + @w + N'%'''
    END
    IF @where = N'' SET @where = N'1=1'
    RETURN N'select top(100) full_kod,name,isnull(barcode,'''') from kala where (' + @where + N') or barcode like N''%' + REPLACE(LTRIM(RTRIM(ISNULL(@matn, N''))), N'''', N'''''') + N'%'''
END
GO
-- Purchase-side stock movements of a fiscal year. An item with a conversion row
-- (tabdili: tedad of kod_kala make tedad_tabdil of kod_tabdili) moves its base item instead.
IF OBJECT_ID(N'dbo.kharid_tabdil', N'IF') IS NOT NULL DROP FUNCTION dbo.kharid_tabdil
GO
CREATE FUNCTION dbo.kharid_tabdil (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT k.id, k.bayegani, k.tarikh, k.shomareh_factor, k.kod_anbar, k.kod_kala, k.tedad, k.vazn, k.ojrat_ril,
           k.arzesh_kol, k.kod_froshandeh, k.tarikh_bargasht, k.kod_noe_kharid, k.ayar_tala, k.standard_vazn,
           k.mojodi_aval_doreh, k.tarikh AS tarikh_frosh, k.shomareh_factor AS frosh_shomareh_factor, k.kod_froshandeh AS kod_kharidar
    FROM dbo.kharid k
    WHERE k.bayegani = @sal
      AND NOT EXISTS (SELECT 1 FROM dbo.tabdili t WHERE t.kod_tabdili = k.kod_kala AND t.bayegani = @sal)
    UNION ALL
    SELECT k.id, k.bayegani, k.tarikh, k.shomareh_factor, ISNULL(t.kod_anbar, k.kod_anbar), t.kod_kala,
           k.tedad * t.tedad / NULLIF(t.tedad_tabdil, 0), 0, 0,
           k.arzesh_kol * ISNULL(NULLIF(t.sahm_ril, 0), 1), k.kod_froshandeh, k.tarikh_bargasht, k.kod_noe_kharid, k.ayar_tala, 0,
           k.mojodi_aval_doreh, k.tarikh, k.shomareh_factor, k.kod_froshandeh
    FROM dbo.kharid k
    JOIN dbo.tabdili t ON t.kod_tabdili = k.kod_kala AND t.bayegani = @sal
    WHERE k.bayegani = @sal
GO
-- Sale-side stock movements of a fiscal year, with the same conversion rule.
IF OBJECT_ID(N'dbo.frosh_tabdil', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_tabdil
GO
CREATE FUNCTION dbo.frosh_tabdil (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT f.id, f.bayegani, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_anbar, f.kod_kala, f.tedad, f.vazn, f.ojrat_ril,
           f.arzesh_kol, f.kod_kharidar, f.tarikh_bargasht, f.noe_frosh, f.ayar_tala, f.standard_vazn, f.ghimat_tamam_shodeh_frosh,
           f.tarikh_frosh AS tarikh, f.frosh_shomareh_factor AS shomareh_factor, f.kod_kharidar AS kod_froshandeh
    FROM dbo.frosh f
    WHERE f.bayegani = @sal
      AND NOT EXISTS (SELECT 1 FROM dbo.tabdili t WHERE t.kod_tabdili = f.kod_kala AND t.bayegani = @sal)
    UNION ALL
    SELECT f.id, f.bayegani, f.tarikh_frosh, f.frosh_shomareh_factor, ISNULL(t.kod_anbar, f.kod_anbar), t.kod_kala,
           f.tedad * t.tedad / NULLIF(t.tedad_tabdil, 0), 0, 0,
           f.arzesh_kol * ISNULL(NULLIF(t.sahm_ril, 0), 1), f.kod_kharidar, f.tarikh_bargasht, f.noe_frosh, f.ayar_tala, 0,
           f.ghimat_tamam_shodeh_frosh * ISNULL(NULLIF(t.sahm_ril, 0), 1),
           f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kharidar
    FROM dbo.frosh f
    JOIN dbo.tabdili t ON t.kod_tabdili = f.kod_kala AND t.bayegani = @sal
    WHERE f.bayegani = @sal
GO
-- Signed movements (in +, out -) of a year; returned lines (tarikh_bargasht set) do not move stock.
IF OBJECT_ID(N'dbo.gardesh_kala', N'IF') IS NOT NULL DROP FUNCTION dbo.gardesh_kala
GO
CREATE FUNCTION dbo.gardesh_kala (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT 1 AS jahat, id, tarikh, shomareh_factor, CONVERT(nvarchar(20), kod_anbar) AS kod_anbar, kod_kala,
           ISNULL(tedad, 0) AS tedad, ISNULL(vazn, 0) AS vazn, ISNULL(arzesh_kol, 0) AS ril, kod_froshandeh AS kod_hesab,
           TRY_CONVERT(int, kod_noe_kharid) AS noe, ayar_tala, ISNULL(standard_vazn, 0) AS standard_vazn,
           ISNULL(TRY_CONVERT(int, mojodi_aval_doreh), 0) AS aval_doreh, CONVERT(money, 0) AS ghimat_tamam_shodeh
    FROM dbo.kharid_tabdil(@sal) WHERE ISNULL(tarikh_bargasht, N'') = N''
    UNION ALL
    SELECT -1, id, tarikh_frosh, frosh_shomareh_factor, CONVERT(nvarchar(20), kod_anbar), kod_kala,
           -ISNULL(tedad, 0), -ISNULL(vazn, 0), ISNULL(arzesh_kol, 0), kod_kharidar,
           TRY_CONVERT(int, noe_frosh), ayar_tala, -ISNULL(standard_vazn, 0), 0, ISNULL(ghimat_tamam_shodeh_frosh, 0)
    FROM dbo.frosh_tabdil(@sal) WHERE ISNULL(tarikh_bargasht, N'') = N''
GO
-- Quantity in stock of an item in a warehouse ('' or 0 = all warehouses) in a year.
IF OBJECT_ID(N'dbo.mojodi_kala', N'FN') IS NOT NULL DROP FUNCTION dbo.mojodi_kala
GO
CREATE FUNCTION dbo.mojodi_kala (@kod_kala nvarchar(50), @kod_anbar nvarchar(20), @sal nvarchar(4))
RETURNS float
AS
BEGIN
    RETURN ISNULL((SELECT SUM(tedad) FROM dbo.gardesh_kala(@sal)
                   WHERE kod_kala = @kod_kala AND (ISNULL(@kod_anbar, N'') IN (N'', N'0') OR kod_anbar = @kod_anbar)), 0)
END
GO
-- Quantity in stock of an item (all warehouses) up to and including a date.
IF OBJECT_ID(N'dbo.mandeh_kala_ta_tarikh', N'FN') IS NOT NULL DROP FUNCTION dbo.mandeh_kala_ta_tarikh
GO
CREATE FUNCTION dbo.mandeh_kala_ta_tarikh (@sal nvarchar(4), @kod_kala nvarchar(50), @tarikh nvarchar(10))
RETURNS float
AS
BEGIN
    RETURN ISNULL((SELECT SUM(tedad) FROM dbo.gardesh_kala(@sal) WHERE kod_kala = @kod_kala AND tarikh <= @tarikh), 0)
END
GO
-- Stock gauge of the sale screens. @noe = 1: quantity left up to @tarikh in the warehouse.
-- @noe = 0: what is left after selling @tedad more, as a percent of what came in (0-100;
-- the gauge turns red at <= 0 or > 100).
IF OBJECT_ID(N'dbo.darsad_frosh_rozaneh', N'FN') IS NOT NULL DROP FUNCTION dbo.darsad_frosh_rozaneh
GO
CREATE FUNCTION dbo.darsad_frosh_rozaneh (@kod_kala nvarchar(50), @kod_anbar nvarchar(20), @sal nvarchar(4),
                                          @tarikh nvarchar(10), @tedad float, @noe int)
RETURNS float
AS
BEGIN
    DECLARE @vared float, @mandeh float
    SELECT @vared = SUM(CASE WHEN tedad > 0 THEN tedad ELSE 0 END), @mandeh = SUM(tedad)
    FROM dbo.gardesh_kala(@sal)
    WHERE kod_kala = @kod_kala AND (ISNULL(@kod_anbar, N'') IN (N'', N'0') OR kod_anbar = @kod_anbar)
      AND (ISNULL(@tarikh, N'') = N'' OR tarikh <= @tarikh)
    IF @noe = 1 RETURN ISNULL(@mandeh, 0)
    IF ISNULL(@vared, 0) = 0 RETURN 0
    RETURN ROUND((ISNULL(@mandeh, 0) - ISNULL(@tedad, 0)) * 100.0 / @vared, 2)
END
GO
-- Gold weight in stock of an item with a given purity.
IF OBJECT_ID(N'dbo.mojodi_kala_tala_ayar', N'FN') IS NOT NULL DROP FUNCTION dbo.mojodi_kala_tala_ayar
GO
CREATE FUNCTION dbo.mojodi_kala_tala_ayar (@kod_kala nvarchar(50), @ayar float, @kod_anbar nvarchar(20), @sal nvarchar(4))
RETURNS float
AS
BEGIN
    RETURN ISNULL((SELECT SUM(vazn) FROM dbo.gardesh_kala(@sal)
                   WHERE kod_kala = @kod_kala AND ISNULL(ayar_tala, 0) = ISNULL(@ayar, 0)
                     AND (ISNULL(@kod_anbar, N'') IN (N'', N'0') OR kod_anbar = @kod_anbar)), 0)
END
GO
-- Last purchase unit price of an item.
IF OBJECT_ID(N'dbo.fi_vahed_kharid', N'FN') IS NOT NULL DROP FUNCTION dbo.fi_vahed_kharid
GO
CREATE FUNCTION dbo.fi_vahed_kharid (@kod_kala nvarchar(50))
RETURNS money
AS
BEGIN
    RETURN ISNULL((SELECT TOP (1) CONVERT(money, arzesh_kol / tedad) FROM dbo.kharid
                   WHERE kod_kala = @kod_kala AND ISNULL(tedad, 0) > 0 AND ISNULL(arzesh_kol, 0) > 0
                     AND ISNULL(tarikh_bargasht, N'') = N'' AND ISNULL(kod_noe_kharid, 0) NOT IN (333)
                   ORDER BY tarikh DESC, id DESC), 0)
END
GO
-- Average purchase cost of an item up to a date in its fiscal year: in the warehouse given, else in
-- any warehouse, else the last purchase price (fi_vahed_kharid). Gold rows without a value count at
-- weight x the day's gold rate.
IF OBJECT_ID(N'dbo.fi_miangin_kharid', N'FN') IS NOT NULL DROP FUNCTION dbo.fi_miangin_kharid
GO
CREATE FUNCTION dbo.fi_miangin_kharid (@kod_kala nvarchar(50), @kod_anbar nvarchar(20), @tarikh nvarchar(10))
RETURNS money
AS
BEGIN
    DECLARE @sal nvarchar(4) = dbo.sal_mali(@tarikh), @fi money, @i int = 0
    WHILE @i < 2 AND @fi IS NULL
    BEGIN
        SELECT @fi = CONVERT(money, SUM(CASE WHEN ISNULL(arzesh_kol, 0) <> 0 THEN arzesh_kol
                                             ELSE ISNULL(NULLIF(standard_vazn, 0), ISNULL(vazn, 0)) * ISNULL(arzesh_roz_tala, 0) END)
                                    / NULLIF(SUM(CASE WHEN ISNULL(standard_vazn, 0) > 0 THEN standard_vazn
                                                      WHEN ISNULL(vazn, 0) > 0 THEN vazn ELSE ISNULL(tedad, 0) END), 0))
        FROM dbo.kharid
        WHERE kod_kala = @kod_kala AND bayegani = @sal AND tarikh <= @tarikh AND ISNULL(tarikh_bargasht, N'') = N''
          AND ISNULL(kod_noe_kharid, 0) NOT IN (30, 333)
          AND (@i = 1 OR ISNULL(@kod_anbar, N'') IN (N'', N'0') OR CONVERT(nvarchar(20), kod_anbar) = @kod_anbar)
        SET @i = @i + 1
    END
    IF @fi IS NULL SET @fi = dbo.fi_vahed_kharid(@kod_kala)
    RETURN @fi
END
GO
-- Sale unit price: the item's list price, else the default sale price of its last
-- purchase, else the last purchase price plus the item's (or general) margin.
IF OBJECT_ID(N'dbo.fi_vahed_frosh_new', N'FN') IS NOT NULL DROP FUNCTION dbo.fi_vahed_frosh_new
GO
CREATE FUNCTION dbo.fi_vahed_frosh_new (@kod_kala nvarchar(50))
RETURNS money
AS
BEGIN
    DECLARE @ril money, @sood float
    SELECT TOP (1) @ril = ril, @sood = darsad_sood FROM dbo.kala WHERE full_kod = @kod_kala
    IF ISNULL(@ril, 0) > 0 RETURN @ril
    SET @ril = (SELECT TOP (1) pish_farz_1_frosh FROM dbo.kharid
                WHERE kod_kala = @kod_kala AND ISNULL(pish_farz_1_frosh, 0) > 0 ORDER BY tarikh DESC, id DESC)
    IF ISNULL(@ril, 0) > 0 RETURN @ril
    IF ISNULL(@sood, 0) = 0 SET @sood = ISNULL((SELECT TOP (1) darsad_sood_omomi FROM dbo.options), 0)
    IF @sood > 1 SET @sood = @sood / 100.0
    RETURN dbo.round_adad_sql(dbo.fi_vahed_kharid(@kod_kala) * (1 + @sood))
END
GO
-- Unit price before the line discount (darsad_takhfif is a percent). The line total is
-- (fi * tedad - fi * raygan) * (1 - darsad_takhfif / 100): the free units (raygan) are not paid.
IF OBJECT_ID(N'dbo.fi_ghabl_az_takhfif', N'FN') IS NOT NULL DROP FUNCTION dbo.fi_ghabl_az_takhfif
GO
CREATE FUNCTION dbo.fi_ghabl_az_takhfif (@arzesh_kol float, @darsad_takhfif float, @raygan float, @tedad float)
RETURNS float
AS
BEGIN
    IF ISNULL(@tedad, 0) = 0 OR ISNULL(@tedad, 0) = ISNULL(@raygan, 0) RETURN 0
    IF ISNULL(@darsad_takhfif, 0) >= 100 RETURN 0
    RETURN ISNULL(@arzesh_kol, 0) / (1 - ISNULL(@darsad_takhfif, 0) / 100.0) / (@tedad - ISNULL(@raygan, 0))
END
GO
-- Line total before the discount; NULL for a zero total so callers may divide by it.
IF OBJECT_ID(N'dbo.jam_ghabl_az_takhfif', N'FN') IS NOT NULL DROP FUNCTION dbo.jam_ghabl_az_takhfif
GO
CREATE FUNCTION dbo.jam_ghabl_az_takhfif (@arzesh_kol float, @darsad_takhfif float, @raygan float, @tedad float)
RETURNS float
AS
BEGIN
    RETURN NULLIF(dbo.fi_ghabl_az_takhfif(@arzesh_kol, @darsad_takhfif, @raygan, @tedad) * ISNULL(@tedad, 0), 0)
END
GO
-- Average cost of an item's stock up to a date (purchases and production of the year).
IF OBJECT_ID(N'dbo.fi_vahed_mavad_masrafi', N'FN') IS NOT NULL DROP FUNCTION dbo.fi_vahed_mavad_masrafi
GO
CREATE FUNCTION dbo.fi_vahed_mavad_masrafi (@sal nvarchar(4), @tarikh nvarchar(10), @kod_kala nvarchar(50))
RETURNS money
AS
BEGIN
    DECLARE @fi money = (SELECT CONVERT(money, SUM(arzesh_kol) / NULLIF(SUM(tedad), 0)) FROM dbo.kharid
                         WHERE bayegani = @sal AND kod_kala = @kod_kala AND tarikh <= @tarikh AND ISNULL(tedad, 0) > 0
                           AND ISNULL(tarikh_bargasht, N'') = N'' AND ISNULL(kod_noe_kharid, 0) NOT IN (333))
    RETURN ISNULL(@fi, dbo.fi_vahed_kharid(@kod_kala))
END
GO
-- Unit material cost of a produced item from its bill of materials (tabdili_tolid).
IF OBJECT_ID(N'dbo.fi_vahed_mavad_masrafi_tolid', N'FN') IS NOT NULL DROP FUNCTION dbo.fi_vahed_mavad_masrafi_tolid
GO
CREATE FUNCTION dbo.fi_vahed_mavad_masrafi_tolid (@sal nvarchar(4), @tarikh nvarchar(10), @kod_kala nvarchar(50))
RETURNS money
AS
BEGIN
    RETURN ISNULL((SELECT SUM(dbo.fi_vahed_mavad_masrafi(@sal, @tarikh, t.kod_kala) * t.tedad / NULLIF(t.tedad_tabdil, 0))
                   FROM dbo.tabdili_tolid t WHERE t.kod_tabdili = @kod_kala AND t.bayegani = @sal), 0)
END
GO
-- Packs and pieces of a quantity in the item's second unit (kala_sayer) or main unit.
IF OBJECT_ID(N'dbo.tedad_kala_kol', N'FN') IS NOT NULL DROP FUNCTION dbo.tedad_kala_kol
GO
CREATE FUNCTION dbo.tedad_kala_kol (@tedad float, @kod_kala nvarchar(50))
RETURNS float
AS
BEGIN
    DECLARE @n float = (SELECT TOP (1) v.tedad_kol FROM dbo.kala k
                        LEFT JOIN dbo.kala_sayer s ON s.full_kod = k.full_kod
                        JOIN dbo.vahed_meghdari v ON v.id = ISNULL(s.vahed_meghdari, k.vahed_meghdari)
                        WHERE k.full_kod = @kod_kala)
    IF ISNULL(@n, 0) = 0 RETURN 0
    RETURN FLOOR(ISNULL(@tedad, 0) / @n)
END
GO
IF OBJECT_ID(N'dbo.tedad_kala_joz', N'FN') IS NOT NULL DROP FUNCTION dbo.tedad_kala_joz
GO
CREATE FUNCTION dbo.tedad_kala_joz (@tedad float, @kod_kala nvarchar(50))
RETURNS float
AS
BEGIN
    DECLARE @n float = (SELECT TOP (1) v.tedad_kol FROM dbo.kala k
                        LEFT JOIN dbo.kala_sayer s ON s.full_kod = k.full_kod
                        JOIN dbo.vahed_meghdari v ON v.id = ISNULL(s.vahed_meghdari, k.vahed_meghdari)
                        WHERE k.full_kod = @kod_kala)
    IF ISNULL(@n, 0) = 0 RETURN ISNULL(@tedad, 0)
    RETURN ISNULL(@tedad, 0) - FLOOR(ISNULL(@tedad, 0) / @n) * @n
END
GO
IF OBJECT_ID(N'dbo.tedad_kala_kol_joz', N'FN') IS NOT NULL DROP FUNCTION dbo.tedad_kala_kol_joz
GO
CREATE FUNCTION dbo.tedad_kala_kol_joz (@tedad float, @kod_kala nvarchar(50))
RETURNS nvarchar(100)
AS
BEGIN
    DECLARE @name nvarchar(50), @name_kol nvarchar(50), @n float
    SELECT TOP (1) @name = v.name, @name_kol = v.name_kol, @n = v.tedad_kol FROM dbo.kala k
    LEFT JOIN dbo.kala_sayer s ON s.full_kod = k.full_kod
    JOIN dbo.vahed_meghdari v ON v.id = ISNULL(s.vahed_meghdari, k.vahed_meghdari)
    WHERE k.full_kod = @kod_kala
    IF ISNULL(@n, 0) <= 1 OR ISNULL(@tedad, 0) = 0 RETURN N''
    RETURN dbo.format_number(dbo.tedad_kala_kol(@tedad, @kod_kala)) + N' ' + ISNULL(@name_kol, N'')
         + N' و ' + dbo.format_number(dbo.tedad_kala_joz(@tedad, @kod_kala)) + N' ' + ISNULL(@name, N'')
END
GO
-- Weight in grams of a quantity of an item (unit factor zarib_tabdil_vazn_to_garam).
IF OBJECT_ID(N'dbo.vazn_kala', N'FN') IS NOT NULL DROP FUNCTION dbo.vazn_kala
GO
CREATE FUNCTION dbo.vazn_kala (@kod_kala nvarchar(50), @tedad float)
RETURNS float
AS
BEGIN
    RETURN ISNULL(@tedad, 0) * ISNULL((SELECT TOP (1) v.zarib_tabdil_vazn_to_garam FROM dbo.kala k
                                       JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari WHERE k.full_kod = @kod_kala), 1)
END
GO
-- Weight of one unit of an item (by name) from this year's purchases.
IF OBJECT_ID(N'dbo.vazn', N'FN') IS NOT NULL DROP FUNCTION dbo.vazn
GO
CREATE FUNCTION dbo.vazn (@sal nvarchar(4), @name_kala nvarchar(200))
RETURNS float
AS
BEGIN
    RETURN ISNULL((SELECT SUM(h.vazn) / NULLIF(SUM(h.tedad), 0) FROM dbo.kharid h
                   JOIN dbo.kala k ON k.full_kod = h.kod_kala
                   WHERE h.bayegani = @sal AND k.name = @name_kala AND ISNULL(h.tarikh_bargasht, N'') = N''), 0)
END
GO
-- 1 when the item came in as a made piece of jewellery (javaher), 2 when bought against gold, else 0.
IF OBJECT_ID(N'dbo.javaher_or_tala_inkharid', N'FN') IS NOT NULL DROP FUNCTION dbo.javaher_or_tala_inkharid
GO
CREATE FUNCTION dbo.javaher_or_tala_inkharid (@kod_kala nvarchar(50), @sal nvarchar(4))
RETURNS int
AS
BEGIN
    IF EXISTS (SELECT 1 FROM dbo.javaher WHERE kod_javaher = @kod_kala AND bayegani <= @sal) RETURN 1
    IF EXISTS (SELECT 1 FROM dbo.kharid WHERE kod_kala = @kod_kala AND bayegani <= @sal
               AND (ISNULL(arzesh_roz_tala, 0) > 0 OR kharid_ba_tala = 1)) RETURN 2
    RETURN 0
END
GO
-- Active items for the search combos (name, code, barcode).
IF OBJECT_ID(N'dbo.kala_search', N'IF') IS NOT NULL DROP FUNCTION dbo.kala_search
GO
CREATE FUNCTION dbo.kala_search ()
RETURNS TABLE
AS
RETURN
    SELECT k.id, k.full_kod, k.name, ISNULL(k.barcode, N'') AS barcode, k.ril, k.vahed_meghdari, k.groh_kala_id, k.dasteh_kala_id
    FROM dbo.kala k
    WHERE ISNULL(k.kala_active, 1) <> 0
    UNION ALL
    -- second barcodes of an item find it too
    SELECT k.id, k.full_kod, k.name, b.barcode, ISNULL(NULLIF(b.ril, 0), k.ril), k.vahed_meghdari, k.groh_kala_id, k.dasteh_kala_id
    FROM dbo.kala_new_barcode b JOIN dbo.kala k ON k.full_kod = b.full_kod
    WHERE ISNULL(k.kala_active, 1) <> 0 AND ISNULL(b.barcode, N'') <> N''
GO
-- Lines of one sale invoice (number, date) with item, unit, warehouse and people names.
-- A service line (item code 999...) keeps its worker in kod_bed_bes_va_raygan, and a consumption or
-- production line (noe_frosh 7) its project or cost centre: neither has free units.
IF OBJECT_ID(N'dbo.frosh_faktor', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_faktor
GO
CREATE FUNCTION dbo.frosh_faktor (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT ROW_NUMBER() OVER (ORDER BY f.id) AS radif,
           f.id, f.noe_frosh, f.tarikh_frosh, f.kod_kharidar, f.frosh_shomareh_factor, f.vaziat_tasvieh, f.shomareh_sanad,
           f.sabt_hesabdari, f.bayegani, f.kod_anbardar, f.kod_sandoghdar, f.kod_hesabdar, f.tarikh_eslah, f.kod_eslah_konandeh,
           f.kod_kala, f.sharh_kala_dar_in_kharid, f.vazn, f.tedad, f.ayar_tala, f.standard_vazn, f.ojrat_ril, f.ojrat_darsad_tala,
           f.arzesh_roz_tala, f.arzesh_kol, f.javaher_ril, f.darsad_arzesh_amani, f.darsad_takhfif, f.frosh_ba_tala,
           f.tarikh_bargasht, f.ghimat_tamam_shodeh_frosh, f.noe_ashkhas, f.kod_anbar, f.frosh_time AS time_sabt,
           f.kod_bed_bes_va_raygan, f.kod_bed_bes_va_raygan AS raygan, f.kod_bed_bes_va_raygan AS kod_bes,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, CASE WHEN LEFT(f.kod_kala, 3) = N'999' OR f.noe_frosh = 7 THEN 0 ELSE f.kod_bed_bes_va_raygan END, f.tedad)) AS fi_frosh,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, CASE WHEN LEFT(f.kod_kala, 3) = N'999' OR f.noe_frosh = 7 THEN 0 ELSE f.kod_bed_bes_va_raygan END, f.tedad)) AS fi_ghabl_takhfif,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, CASE WHEN LEFT(f.kod_kala, 3) = N'999' OR f.noe_frosh = 7 THEN 0 ELSE f.kod_bed_bes_va_raygan END, f.tedad)) AS fi,
           CONVERT(money, ISNULL(dbo.jam_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, CASE WHEN LEFT(f.kod_kala, 3) = N'999' OR f.noe_frosh = 7 THEN 0 ELSE f.kod_bed_bes_va_raygan END, f.tedad), 0)) AS jam_ghabl_az_takhfif,
           a.name AS anbar_name, u1.acc_user_name AS anbarer_name, u2.acc_user_name AS hesaber_name, u3.acc_user_name AS bill_editor_name,
           ISNULL(p.name, t.name) AS kharidar_name,
           k.full_kod, k.barcode, k.name AS kala_name, k.name AS name_kala, k.moshakhasat, k.sharh, k.vahed_meghdari, k.ril, k.darsad_sood, k.kala_active,
           k.maliat, k.image_kod, k.fi_karkhaneh, v.name AS vahed_name, v.name AS weight_name,
           g.name AS groh_kala_name, d.name AS dasteh_kala_name
    FROM dbo.frosh f
    LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    LEFT JOIN dbo.tafzil g ON g.id = k.groh_kala_id
    LEFT JOIN dbo.tafzil d ON d.id = k.dasteh_kala_id
    LEFT JOIN dbo.anbar a ON a.id = f.kod_anbar
    LEFT JOIN dbo.acc_user u1 ON u1.id = f.kod_anbardar
    LEFT JOIN dbo.acc_user u2 ON u2.id = f.kod_hesabdar
    LEFT JOIN dbo.acc_user u3 ON u3.id = f.kod_eslah_konandeh
    LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
    LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
    WHERE f.frosh_shomareh_factor = @shomareh AND f.tarikh_frosh = @tarikh
GO
-- Lines of one purchase invoice (number, date). @noe = 1: every line; otherwise only
-- bought goods (types 0-3).
IF OBJECT_ID(N'dbo.kharid_faktor', N'IF') IS NOT NULL DROP FUNCTION dbo.kharid_faktor
GO
CREATE FUNCTION dbo.kharid_faktor (@shomareh bigint, @tarikh nvarchar(10), @noe int)
RETURNS TABLE
AS
RETURN
    SELECT ROW_NUMBER() OVER (ORDER BY h.id) AS radif,
           h.id, h.kod_noe_kharid, h.tarikh, h.shomareh_factor, h.shomareh_factor_froshandeh, h.barcode_froshandeh, h.barcode_kala,
           h.kod_anbardar, h.kod_anbar, h.kod_kala, h.sharh_kala_dar_in_kharid, h.vazn, h.tedad, h.ayar_tala, h.standard_vazn,
           h.ojrat_ril, h.ojrat_darsad_tala, h.arzesh_kol, h.arzesh_roz_tala, h.kod_froshandeh, h.darsad_arzesh_amani,
           h.mojodi_aval_doreh, h.kharid_ba_tala, h.bayegani, h.kod_sandoghdar, h.kod_hesabdar, h.darsad_takhfif, h.darsad_sood,
           h.pish_farz_1_frosh, h.nahveh_tasvieh, h.tarikh_bargasht, h.arzesh_bargashti, h.sabt_hesabdari, h.shomareh_sanad,
           h.tolidi, h.kodjavaher, h.kod_javaher, h.kod_bed_bes_va_raygan AS raygan, h.tarikh_eslah, h.kod_eslah_konandeh, h.noe_ashkhas,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(h.arzesh_kol, h.darsad_takhfif, h.kod_bed_bes_va_raygan, h.tedad)) AS fi_kharid,
           CONVERT(money, ISNULL(dbo.jam_ghabl_az_takhfif(h.arzesh_kol, h.darsad_takhfif, h.kod_bed_bes_va_raygan, h.tedad), 0)) AS jam_ghabl_az_takhfif,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(h.arzesh_kol, h.darsad_takhfif, h.kod_bed_bes_va_raygan, h.tedad)) AS fi, h.arzesh_kol AS arzesh,
           a.name AS anbar_name, u1.acc_user_name AS anbarer_name, ISNULL(p.name, t.name) AS frosher_name, ISNULL(p.name, t.name) AS kharidar_name,
           k.full_kod, k.barcode, k.name, k.name AS name_kala, k.sharh, k.vahed_meghdari, k.ril, k.maliat, k.image_kod,
           v.name AS vahed_name, v.name AS weight_name, g.name AS groh_kala_name, d.name AS dasteh_kala_name
    FROM dbo.kharid h
    LEFT JOIN dbo.kala k ON k.full_kod = h.kod_kala
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    LEFT JOIN dbo.tafzil g ON g.id = k.groh_kala_id
    LEFT JOIN dbo.tafzil d ON d.id = k.dasteh_kala_id
    LEFT JOIN dbo.anbar a ON a.id = h.kod_anbar
    LEFT JOIN dbo.acc_user u1 ON u1.id = h.kod_anbardar
    LEFT JOIN dbo.ashkhas p ON p.id = h.kod_froshandeh
    LEFT JOIN dbo.tafzil t ON t.id = h.kod_froshandeh
    WHERE h.shomareh_factor = @shomareh AND h.tarikh = @tarikh
      AND (@noe = 1 OR ISNULL(h.kod_noe_kharid, 0) IN (0, 1, 2, 3))
GO
-- Purchase invoices of a supplier in a year with the payments settled against them (tasvihe):
-- ril_pardakht = the payment, ril_manzor_shodeh = its part set against this invoice,
-- ezafeh_kasr_manzori = what of the payment is not yet set against any invoice,
-- mandeh_factor = what of the invoice is unpaid, on its first row only (0 on its other payments' rows),
-- so that its sum per invoice is the remainder and a list of rows with a remainder names the invoice once.
IF OBJECT_ID(N'dbo.tasvieh_kharid', N'IF') IS NOT NULL DROP FUNCTION dbo.tasvieh_kharid
GO
CREATE FUNCTION dbo.tasvieh_kharid (@kod_froshandeh nvarchar(20), @sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT fa.shomareh_factor, fa.shomareh_factor_froshandeh, fa.tarikh, fa.ril_factor,
           ts.id_pardakht, pd.mablagh AS ril_pardakht, ts.ril AS ril_manzor_shodeh, pd.shomareh AS shomareh_pardakht, pd.tarikh AS tarikh_pardakht,
           CONVERT(money, ISNULL(pd.mablagh, 0) - ISNULL((SELECT SUM(y.ril) FROM dbo.tasvihe y WHERE y.id_pardakht = ts.id_pardakht), 0)) AS ezafeh_kasr_manzori,
           CASE WHEN ROW_NUMBER() OVER (PARTITION BY fa.shomareh_factor ORDER BY ts.id) = 1
                THEN fa.ril_factor - ISNULL((SELECT SUM(x.ril) FROM dbo.tasvihe x
                                             WHERE x.bayegani = @sal AND x.shomareh_froshandeh = fa.shomareh_factor), 0)
                ELSE 0 END AS mandeh_factor
    FROM (SELECT shomareh_factor, MAX(shomareh_factor_froshandeh) AS shomareh_factor_froshandeh, MIN(tarikh) AS tarikh,
                 SUM(ISNULL(arzesh_kol, 0)) AS ril_factor
          FROM dbo.kharid
          WHERE bayegani = @sal AND CONVERT(nvarchar(20), kod_froshandeh) = @kod_froshandeh
            AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3) AND ISNULL(tarikh_bargasht, N'') = N''
          GROUP BY shomareh_factor) fa
    LEFT JOIN dbo.tasvihe ts ON ts.bayegani = @sal AND ts.shomareh_froshandeh = fa.shomareh_factor
    LEFT JOIN dbo.pardakht pd ON pd.id = ts.id_pardakht
GO
-- Customer orders of a year (sefaresh), with the customer, item and repairer names.
-- @vaziat: 0 the open orders, 1 the delivered ones (tahvil set when the sale is issued).
IF OBJECT_ID(N'dbo.sefareshat', N'IF') IS NOT NULL DROP FUNCTION dbo.sefareshat
GO
CREATE FUNCTION dbo.sefareshat (@sal nvarchar(4), @vaziat int)
RETURNS TABLE
AS
RETURN
    SELECT s.id, s.id AS id_sefaresh, s.sefaresh_shomareh, s.tarikh_sefaresh, s.sefaresh_time,
           s.tahvil, s.tarikh_tahvil,
           s.noe_sefaresh, s.kod_sefareshdahandeh, ISNULL(p.name, t.name) AS name_sefaresh_dahandeh,
           CASE WHEN ISNULL(s.kod_tamirkar, 0) = 0 THEN N'فروشگاه' ELSE t2.name END AS name_tamirkar, s.kod_kala, k.name AS name_kala, v.name AS vahed, s.tedad,
           CONVERT(money, s.arzesh_kol / NULLIF(s.tedad, 0)) AS fi, s.arzesh_kol,
           0 AS takhfif, 0 AS raygan, s.sharh_kala_dar_in_kharid, s.shomareh_frosh, s.tarikh_frosh,
           s.kod_anbar, s.kod_anbardar, s.vazn, k.image_kod, s.kod_tamirkar
    FROM dbo.sefaresh s
    LEFT JOIN dbo.kala k ON k.full_kod = s.kod_kala
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    LEFT JOIN dbo.ashkhas p ON p.id = s.kod_sefareshdahandeh
    LEFT JOIN dbo.tafzil t ON t.id = s.kod_sefareshdahandeh
    LEFT JOIN dbo.ashkhas t2 ON t2.id = s.kod_tamirkar
    WHERE s.bayegani = @sal
      AND ((@vaziat = 0 AND ISNULL(s.tahvil, 0) = 0) OR (@vaziat = 1 AND ISNULL(s.tahvil, 0) <> 0))
GO
-- Stock card of an item in a warehouse up to a date, with running balances.
-- @noe_hesabdari = 0 (gold): weights too; otherwise quantities and values.
IF OBJECT_ID(N'dbo.kart_anbar_table', N'IF') IS NOT NULL DROP FUNCTION dbo.kart_anbar_table
GO
CREATE FUNCTION dbo.kart_anbar_table (@kod_kala nvarchar(50), @kod_anbar nvarchar(20), @tarikh nvarchar(10), @noe_hesabdari int)
RETURNS TABLE
AS
RETURN
    SELECT ROW_NUMBER() OVER (ORDER BY g.tarikh, g.jahat DESC, g.shomareh_factor, g.id) AS row,
           g.id, g.tarikh, g.shomareh_factor AS shomareh, g.noe, g.kod_hesab, n.name,
           CASE WHEN g.tedad > 0 THEN g.tedad ELSE 0 END AS tedad_vared,
           CASE WHEN g.tedad < 0 THEN -g.tedad ELSE 0 END AS tedad_sader,
           CASE WHEN @noe_hesabdari = 0 AND g.vazn > 0 THEN g.vazn ELSE 0 END AS garam_vared,
           CASE WHEN @noe_hesabdari = 0 AND g.vazn < 0 THEN -g.vazn ELSE 0 END AS garam_sader,
           CASE WHEN g.jahat = 1 THEN g.ril ELSE 0 END AS ril_vared,
           CASE WHEN g.jahat = -1 THEN g.ril ELSE 0 END AS ril_frosh,
           SUM(g.tedad) OVER (ORDER BY g.tarikh, g.jahat DESC, g.shomareh_factor, g.id ROWS UNBOUNDED PRECEDING) AS tedad_mandeh,
           SUM(CASE WHEN @noe_hesabdari = 0 THEN g.vazn ELSE 0 END) OVER (ORDER BY g.tarikh, g.jahat DESC, g.shomareh_factor, g.id ROWS UNBOUNDED PRECEDING) AS garam_mandeh
    FROM dbo.gardesh_kala(dbo.sal_mali(@tarikh)) g
    LEFT JOIN dbo.tafzil n ON n.id = g.kod_hesab
    WHERE g.kod_kala = @kod_kala AND (ISNULL(@kod_anbar, N'') IN (N'', N'0') OR g.kod_anbar = @kod_anbar) AND g.tarikh <= @tarikh
GO
-- Detailed stock card with moving-average cost: value in, cost out, sale value, profit.
-- noe = 1 in, 2 out; the year's opening stock comes first as the *_aval columns.
IF OBJECT_ID(N'dbo.kart_anbar_table_riz', N'TF') IS NOT NULL DROP FUNCTION dbo.kart_anbar_table_riz
GO
CREATE FUNCTION dbo.kart_anbar_table_riz (@kod_kala nvarchar(50), @kod_anbar nvarchar(20), @tarikh nvarchar(10), @noe_hesabdari int)
RETURNS @t TABLE (row int, noe int, id bigint, tarikh nvarchar(10), shomareh bigint, kod_hesab bigint,
                  tedad_aval float, garam_aval float, ril_aval money,
                  tedad_vared float, garam_vared float, ril_vared money,
                  tedad_sader float, garam_sader float, ril_sader money, ril_frosh money,
                  tedad_mandeh float, garam_mandeh float, ril_mandeh money, sood_zian money,
                  bargasht nvarchar(10), tarikh_asli nvarchar(10), ayar float)
AS
BEGIN
    DECLARE @g TABLE (n int IDENTITY(1, 1), jahat int, id bigint, tarikh nvarchar(10), shomareh bigint, kod_hesab bigint,
                      tedad float, vazn float, ril money, aval int, ayar float)
    INSERT @g (jahat, id, tarikh, shomareh, kod_hesab, tedad, vazn, ril, aval, ayar)
    SELECT jahat, id, tarikh, shomareh_factor, TRY_CONVERT(bigint, kod_hesab), tedad, vazn, ril, aval_doreh, ayar_tala
    FROM dbo.gardesh_kala(dbo.sal_mali(@tarikh))
    WHERE kod_kala = @kod_kala AND (ISNULL(@kod_anbar, N'') IN (N'', N'0') OR kod_anbar = @kod_anbar) AND tarikh <= @tarikh
    ORDER BY aval_doreh DESC, tarikh, jahat DESC, shomareh_factor, id

    DECLARE @i int = 1, @max int = (SELECT COUNT(*) FROM @g)
    DECLARE @q float = 0, @w float = 0, @v money = 0, @fi money, @cost money
    DECLARE @jahat int, @tedad float, @vazn float, @ril money, @aval int
    WHILE @i <= @max
    BEGIN
        SELECT @jahat = jahat, @tedad = tedad, @vazn = vazn, @ril = ril, @aval = aval FROM @g WHERE n = @i
        SET @fi = CASE WHEN @q > 0 THEN @v / @q ELSE 0 END
        IF @jahat = 1
        BEGIN
            SELECT @q = @q + @tedad, @w = @w + CASE WHEN @noe_hesabdari = 0 THEN @vazn ELSE 0 END, @v = @v + @ril
            INSERT @t
            SELECT @i, 1, id, tarikh, shomareh, kod_hesab,
                   CASE WHEN @aval = 1 THEN tedad ELSE 0 END, CASE WHEN @aval = 1 AND @noe_hesabdari = 0 THEN vazn ELSE 0 END, CASE WHEN @aval = 1 THEN ril ELSE 0 END,
                   CASE WHEN @aval = 1 THEN 0 ELSE tedad END, CASE WHEN @aval = 0 AND @noe_hesabdari = 0 THEN vazn ELSE 0 END, CASE WHEN @aval = 1 THEN 0 ELSE ril END,
                   0, 0, 0, 0, @q, @w, @v, 0, N'', tarikh, ayar
            FROM @g WHERE n = @i
        END
        ELSE
        BEGIN
            SET @cost = @fi * (-@tedad)
            SELECT @q = @q + @tedad, @w = @w + CASE WHEN @noe_hesabdari = 0 THEN @vazn ELSE 0 END, @v = @v - @cost
            INSERT @t
            SELECT @i, 2, id, tarikh, shomareh, kod_hesab, 0, 0, 0, 0, 0, 0,
                   -tedad, CASE WHEN @noe_hesabdari = 0 THEN -vazn ELSE 0 END, @cost, ril, @q, @w, @v, ril - @cost, N'', tarikh, ayar
            FROM @g WHERE n = @i
        END
        SET @i = @i + 1
    END
    RETURN
END
GO
-- Stock per warehouse and item up to a date, valued at average purchase cost.
IF OBJECT_ID(N'dbo.mohasebat_anbar_new_roz', N'IF') IS NOT NULL DROP FUNCTION dbo.mohasebat_anbar_new_roz
GO
CREATE FUNCTION dbo.mohasebat_anbar_new_roz (@sal nvarchar(4), @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT m.kod_anbar, a.name AS anbar_name, m.kod_kala, k.full_kod, k.name, k.barcode, g.name AS groh_kala_name,
           v.name AS weight_name, m.tedad_vared, m.tedad_sader, m.tedad_mandeh, m.tedad_mandeh AS mandeh_tedad,
           m.mandeh_vazn, m.fi, CONVERT(money, m.fi * m.tedad_mandeh) AS ril_mandeh
    FROM (SELECT kod_anbar, kod_kala,
                 SUM(CASE WHEN jahat = 1 THEN tedad ELSE 0 END) AS tedad_vared,
                 SUM(CASE WHEN jahat = -1 THEN -tedad ELSE 0 END) AS tedad_sader,
                 SUM(tedad) AS tedad_mandeh, SUM(vazn) AS mandeh_vazn,
                 CONVERT(money, SUM(CASE WHEN jahat = 1 THEN ril ELSE 0 END) / NULLIF(SUM(CASE WHEN jahat = 1 THEN tedad ELSE 0 END), 0)) AS fi
          FROM dbo.gardesh_kala(@sal)
          WHERE ISNULL(@tarikh, N'') = N'' OR tarikh <= @tarikh
          GROUP BY kod_anbar, kod_kala) m
    LEFT JOIN dbo.kala k ON k.full_kod = m.kod_kala
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    LEFT JOIN dbo.tafzil g ON g.id = k.groh_kala_id
    LEFT JOIN dbo.anbar a ON CONVERT(nvarchar(20), a.id) = m.kod_anbar
GO
-- Stock per item over all warehouses for the year.
IF OBJECT_ID(N'dbo.mohasebat_anbar_new', N'IF') IS NOT NULL DROP FUNCTION dbo.mohasebat_anbar_new
GO
CREATE FUNCTION dbo.mohasebat_anbar_new (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT m.kod_kala, k.name, m.mandeh_tedad, m.mandeh_vazn, m.ril_mandeh
    FROM (SELECT kod_kala, SUM(tedad_mandeh) AS mandeh_tedad, SUM(mandeh_vazn) AS mandeh_vazn, SUM(ril_mandeh) AS ril_mandeh
          FROM dbo.mohasebat_anbar_new_roz(@sal, N'') GROUP BY kod_kala) m
    LEFT JOIN dbo.kala k ON k.full_kod = m.kod_kala
GO
-- Stock per warehouse and item for the stock count sheet (_anbar_gardani).
IF OBJECT_ID(N'dbo.mojodi_anbar_tedadi', N'IF') IS NOT NULL DROP FUNCTION dbo.mojodi_anbar_tedadi
GO
CREATE FUNCTION dbo.mojodi_anbar_tedadi (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT kod_anbar, anbar_name, kod_kala, name, name AS name_kala, barcode, groh_kala_name, weight_name,
           tedad_mandeh, tedad_mandeh AS mandeh_tedad, mandeh_vazn, ISNULL(fi, 0) AS ril
    FROM dbo.mohasebat_anbar_new_roz(@sal, N'')
GO
-- Gold stock per warehouse, item and purity.
IF OBJECT_ID(N'dbo.mohasebat_anbar_ayar', N'IF') IS NOT NULL DROP FUNCTION dbo.mohasebat_anbar_ayar
GO
CREATE FUNCTION dbo.mohasebat_anbar_ayar (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT m.kod_anbar, a.name AS anbar_name, m.kod_kala, k.full_kod, k.name, m.ayar_tala, m.tedad_mandeh, m.mandeh_vazn, m.standard_vazn,
           m.mandeh_vazn * ISNULL(m.ayar_tala, 750) / 750.0 AS vazn_750
    FROM (SELECT kod_anbar, kod_kala, ayar_tala, SUM(tedad) AS tedad_mandeh, SUM(vazn) AS mandeh_vazn, SUM(standard_vazn) AS standard_vazn
          FROM dbo.gardesh_kala(@sal) GROUP BY kod_anbar, kod_kala, ayar_tala) m
    LEFT JOIN dbo.kala k ON k.full_kod = m.kod_kala
    LEFT JOIN dbo.anbar a ON CONVERT(nvarchar(20), a.id) = m.kod_anbar
GO
-- motalebat_ril_ashkhas(_ta_emroz), mandeh_sorat_hesab_new, maneh_hesab_daryaft_pardakht_bargashti and
-- gozaresh_sandogh are in bazsazi_bank13, estehlak in bazsazi_amval (later in the chain).

-- ===================== invoices, prices and documents (second part) =====================

-- Lines of a deleted sale invoice (frosh_del), for the deleted-invoices screen.
IF OBJECT_ID(N'dbo.frosh_del_faktor', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_del_faktor
GO
CREATE FUNCTION dbo.frosh_del_faktor (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT ROW_NUMBER() OVER (ORDER BY f.id) AS radif,
           f.id, f.noe_frosh, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kharidar, f.kod_anbar, f.kod_anbardar, f.kod_kala,
           f.sharh_kala_dar_in_kharid, f.tedad, f.vazn, f.ayar_tala, f.standard_vazn, f.ojrat_ril, f.ojrat_darsad_tala,
           f.arzesh_roz_tala, f.arzesh_kol, f.javaher_ril, f.darsad_takhfif, f.bayegani, f.time_hazf,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad)) AS fi_frosh,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad)) AS pish_farz_frosh_vahed,
           SUM(ISNULL(f.arzesh_kol, 0)) OVER () AS sum_seton,
           k.name AS kala_name, a.name AS anbar_name, ISNULL(p.name, t.name) AS kharidar_name
    FROM dbo.frosh_del f
    LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
    LEFT JOIN dbo.anbar a ON a.id = f.kod_anbar
    LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
    LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
    WHERE f.frosh_shomareh_factor = @shomareh AND f.tarikh_frosh = @tarikh
GO
-- Sale invoice in the tax office's layout: gross, discount, net, VAT (options.daraei_maliat +
-- daraei_avarez, default 6 % + 3 %) on taxable items (kala.maliat <> 0), total; buyer's details.
IF OBJECT_ID(N'dbo.frosh_faktor_daraei', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_faktor_daraei
GO
CREATE FUNCTION dbo.frosh_faktor_daraei (@shomareh bigint, @tarikh nvarchar(10), @sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT x.id, x.tarikh_frosh, x.frosh_shomareh_factor, x.kod_kala, x.nam_kala, x.tedad, x.vahed, x.fi,
           x.arzesh_kol, x.takhdif, x.ril_khales, x.maliat, x.ril_khales + x.maliat AS ril_kol,
           x.nam_kharidar, x.address, x.tel, x.kod_posti, x.sh_eghtesadi, x.sh_sabt_meli, x.shahr, x.ostan
    FROM (SELECT f.id, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kala, k.name AS nam_kala, f.tedad, v.name AS vahed,
                 CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad)) AS fi,
                 CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad) * ISNULL(f.tedad, 0)) AS arzesh_kol,
                 CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad) * ISNULL(f.tedad, 0) - ISNULL(f.arzesh_kol, 0)) AS takhdif,
                 CONVERT(money, ISNULL(f.arzesh_kol, 0)) AS ril_khales,
                 CONVERT(money, CASE WHEN ISNULL(k.maliat, 0) <> 0
                                     THEN ISNULL(f.arzesh_kol, 0) * (ISNULL(o.daraei_maliat, 0.06) + ISNULL(o.daraei_avarez, 0.03)) ELSE 0 END) AS maliat,
                 ISNULL(p.name, t.name) AS nam_kharidar, p.address, ISNULL(p.tel, p.mobile_1) AS tel, p.kod_posti, p.sh_eghtesadi, p.sh_sabt_meli,
                 c.city AS shahr, pr.provincename AS ostan
          FROM dbo.frosh f
          LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
          LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
          LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
          LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
          LEFT JOIN dbo.city c ON c.cityid = p.adress_shahr
          LEFT JOIN dbo.province pr ON pr.provinceid = c.provinceid
          OUTER APPLY (SELECT TOP (1) daraei_maliat, daraei_avarez FROM dbo.options) o
          WHERE f.frosh_shomareh_factor = @shomareh AND f.tarikh_frosh = @tarikh AND f.bayegani = @sal
            AND ISNULL(f.tarikh_bargasht, N'') = N'' AND ISNULL(f.noe_frosh, 0) NOT IN (333)) x
GO
-- The same for a gold invoice: VAT is due on the making charge (ojrat_ril) only.
IF OBJECT_ID(N'dbo.frosh_faktor_daraei_tala', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_faktor_daraei_tala
GO
CREATE FUNCTION dbo.frosh_faktor_daraei_tala (@shomareh bigint, @tarikh nvarchar(10), @sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT x.id, x.tarikh_frosh, x.frosh_shomareh_factor, x.kod_kala, x.nam_kala, x.tedad, x.vazn, x.ayar_tala, x.vahed, x.fi,
           x.arzesh_kol, x.ojrat_ril, x.takhdif, x.ril_khales, x.maliat, x.ril_khales + x.maliat AS ril_kol,
           x.nam_kharidar, x.address, x.tel, x.kod_posti, x.sh_eghtesadi, x.sh_sabt_meli, x.shahr, x.ostan
    FROM (SELECT f.id, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kala, k.name AS nam_kala, f.tedad, f.vazn, f.ayar_tala, v.name AS vahed,
                 CONVERT(money, ISNULL(f.arzesh_roz_tala, 0)) AS fi,
                 CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad) * ISNULL(f.tedad, 0)) AS arzesh_kol,
                 CONVERT(money, ISNULL(f.ojrat_ril, 0)) AS ojrat_ril,
                 CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad) * ISNULL(f.tedad, 0) - ISNULL(f.arzesh_kol, 0)) AS takhdif,
                 CONVERT(money, ISNULL(f.arzesh_kol, 0)) AS ril_khales,
                 CONVERT(money, ISNULL(f.ojrat_ril, 0) * (ISNULL(o.daraei_maliat, 0.06) + ISNULL(o.daraei_avarez, 0.03))) AS maliat,
                 ISNULL(p.name, t.name) AS nam_kharidar, p.address, ISNULL(p.tel, p.mobile_1) AS tel, p.kod_posti, p.sh_eghtesadi, p.sh_sabt_meli,
                 c.city AS shahr, pr.provincename AS ostan
          FROM dbo.frosh f
          LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
          LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
          LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
          LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
          LEFT JOIN dbo.city c ON c.cityid = p.adress_shahr
          LEFT JOIN dbo.province pr ON pr.provinceid = c.provinceid
          OUTER APPLY (SELECT TOP (1) daraei_maliat, daraei_avarez FROM dbo.options) o
          WHERE f.frosh_shomareh_factor = @shomareh AND f.tarikh_frosh = @tarikh AND f.bayegani = @sal
            AND ISNULL(f.tarikh_bargasht, N'') = N'' AND ISNULL(f.noe_frosh, 0) NOT IN (333)) x
GO
-- Printed gold invoice: weights (vazn_sot in milligrams), stones of the piece (javaher_sang),
-- gold value at the day's price, making charge and total; buyer's details.
IF OBJECT_ID(N'dbo.print_factor_tala', N'IF') IS NOT NULL DROP FUNCTION dbo.print_factor_tala
GO
CREATE FUNCTION dbo.print_factor_tala (@sal nvarchar(4), @tarikh nvarchar(10), @shomareh bigint)
RETURNS TABLE
AS
RETURN
    SELECT ROW_NUMBER() OVER (ORDER BY f.id) AS row,
           f.id, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kala, k.name, f.ayar_tala AS ayar, f.tedad,
           ISNULL(f.vazn, 0) AS vazn_asli, ISNULL(f.vazn, 0) - ISNULL(s.vazn_sang, 0) AS vazn,
           (ISNULL(f.vazn, 0) - ISNULL(s.vazn_sang, 0)) * 1000 AS vazn_sot,
           ISNULL(s.vazn_sang, 0) AS vazn_sang, CONVERT(money, ISNULL(f.javaher_ril, 0)) AS ril_sang,
           CONVERT(money, (ISNULL(f.vazn, 0) - ISNULL(s.vazn_sang, 0)) * ISNULL(f.arzesh_roz_tala, 0)) AS arzesh_tala,
           CONVERT(money, ISNULL(f.ojrat_ril, 0)) AS ojrat_khales, CONVERT(money, ISNULL(f.arzesh_kol, 0)) AS jam_kol,
           f.arzesh_roz_tala, CONVERT(nvarchar(5), f.frosh_time, 108) AS saat,
           ISNULL(p.name, t.name) AS name_kharidar, p.address, ISNULL(p.tel, p.mobile_1) AS tel, p.kod_posti, p.sh_eghtesadi, p.sh_sabt_meli
    FROM dbo.frosh f
    LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
    LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
    LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
    OUTER APPLY (SELECT SUM(ISNULL(js.vazn, 0) * ISNULL(vm.zarib_tabdil_vazn_to_garam, 1)) AS vazn_sang
                 FROM dbo.javaher_sang js
                 LEFT JOIN dbo.kala ks ON ks.name = js.name_sang
                 LEFT JOIN dbo.vahed_meghdari vm ON vm.id = ks.vahed_meghdari
                 WHERE js.id_javaher = f.kod_kala AND ISNULL(js.noe, 1) = 1) s
    WHERE f.bayegani = @sal AND f.tarikh_frosh = @tarikh AND f.frosh_shomareh_factor = @shomareh
      AND ISNULL(f.tarikh_bargasht, N'') = N''
GO
-- Sale lines of a year whose cost (ghimat_tamam_shodeh_frosh) is still missing, e.g. sold before
-- their purchase was entered; the screen recomputes and re-posts them.
IF OBJECT_ID(N'dbo.frosh_sabt_mojadad', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_sabt_mojadad
GO
CREATE FUNCTION dbo.frosh_sabt_mojadad (@sal nvarchar(4))
RETURNS TABLE
AS
RETURN
    SELECT f.id, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kala, k.name AS kala_name, f.kod_anbar, f.tedad,
           f.arzesh_kol, ISNULL(f.ghimat_tamam_shodeh_frosh, 0) AS ghimat_tamam_shodeh_frosh, ISNULL(p.name, t.name) AS kharidar_name
    FROM dbo.frosh f
    LEFT JOIN dbo.kala k ON k.full_kod = f.kod_kala
    LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
    LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
    WHERE f.bayegani = @sal AND ISNULL(f.ghimat_tamam_shodeh_frosh, 0) = 0 AND ISNULL(f.tedad, 0) > 0
      AND ISNULL(f.noe_frosh, 0) NOT IN (333) AND ISNULL(f.tarikh_bargasht, N'') = N''
GO
-- Every sale of one item, latest first in the screen (ojrat_ril carries the quantity there).
IF OBJECT_ID(N'dbo.frosh_kala_khas', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_kala_khas
GO
CREATE FUNCTION dbo.frosh_kala_khas (@kod_kala nvarchar(50))
RETURNS TABLE
AS
RETURN
    SELECT f.id, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kala, ISNULL(p.name, t.name) AS kharidar_name,
           f.tedad, f.vazn, CONVERT(money, dbo.fi_ghabl_az_takhfif(f.arzesh_kol, f.darsad_takhfif, 0, f.tedad)) AS fi_frosh,
           f.darsad_takhfif, f.arzesh_kol, f.ojrat_ril, f.bayegani
    FROM dbo.frosh f
    LEFT JOIN dbo.ashkhas p ON p.id = f.kod_kharidar
    LEFT JOIN dbo.tafzil t ON t.id = f.kod_kharidar
    WHERE f.kod_kala = @kod_kala AND ISNULL(f.noe_frosh, 0) NOT IN (333) AND ISNULL(f.tarikh_bargasht, N'') = N''
GO
-- Every purchase of one item.
IF OBJECT_ID(N'dbo.kharid_kala_khas', N'IF') IS NOT NULL DROP FUNCTION dbo.kharid_kala_khas
GO
CREATE FUNCTION dbo.kharid_kala_khas (@kod_kala nvarchar(50))
RETURNS TABLE
AS
RETURN
    SELECT h.id, h.tarikh AS tarikh_kharid, h.shomareh_factor AS kharid_shomareh_factor, h.kod_kala,
           ISNULL(p.name, t.name) AS frosher_name, h.tedad, h.vazn,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(h.arzesh_kol, h.darsad_takhfif, 0, h.tedad)) AS fi_kharid,
           h.darsad_takhfif, h.arzesh_kol, h.ojrat_ril, h.pish_farz_1_frosh, h.bayegani
    FROM dbo.kharid h
    LEFT JOIN dbo.ashkhas p ON p.id = h.kod_froshandeh
    LEFT JOIN dbo.tafzil t ON t.id = h.kod_froshandeh
    WHERE h.kod_kala = @kod_kala AND ISNULL(h.kod_noe_kharid, 0) NOT IN (333) AND ISNULL(h.tarikh_bargasht, N'') = N''
      AND ISNULL(h.mojodi_aval_doreh, 0) = 0
GO
-- Sale prices of an item up to a date: last to this customer, last to anyone, lowest,
-- highest, average, and the list price.
IF OBJECT_ID(N'dbo.frosh_fi_min_max', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_fi_min_max
GO
CREATE FUNCTION dbo.frosh_fi_min_max (@kod_kala nvarchar(50), @kod_ashkhas nvarchar(20), @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT (SELECT TOP (1) CONVERT(money, arzesh_kol / tedad) FROM dbo.frosh
            WHERE kod_kala = @kod_kala AND CONVERT(nvarchar(20), kod_kharidar) = @kod_ashkhas AND tarikh_frosh <= @tarikh AND tedad > 0
              AND ISNULL(tarikh_bargasht, N'') = N'' ORDER BY tarikh_frosh DESC, id DESC) AS fi_akharin_ashkhas,
           (SELECT TOP (1) tarikh_frosh FROM dbo.frosh
            WHERE kod_kala = @kod_kala AND CONVERT(nvarchar(20), kod_kharidar) = @kod_ashkhas AND tarikh_frosh <= @tarikh AND tedad > 0
              AND ISNULL(tarikh_bargasht, N'') = N'' ORDER BY tarikh_frosh DESC, id DESC) AS tarikh_akharin_ashkhas,
           (SELECT TOP (1) CONVERT(money, arzesh_kol / tedad) FROM dbo.frosh
            WHERE kod_kala = @kod_kala AND tarikh_frosh <= @tarikh AND tedad > 0 AND ISNULL(tarikh_bargasht, N'') = N''
            ORDER BY tarikh_frosh DESC, id DESC) AS fi_akharin,
           m.fi_min, m.fi_max, m.fi_miangin, dbo.fi_vahed_frosh_new(@kod_kala) AS fi_list
    FROM (SELECT CONVERT(money, MIN(arzesh_kol / tedad)) AS fi_min, CONVERT(money, MAX(arzesh_kol / tedad)) AS fi_max,
                 CONVERT(money, SUM(arzesh_kol) / NULLIF(SUM(tedad), 0)) AS fi_miangin
          FROM dbo.frosh
          WHERE kod_kala = @kod_kala AND tarikh_frosh <= @tarikh AND tedad > 0 AND ISNULL(tarikh_bargasht, N'') = N''
            AND ISNULL(noe_frosh, 0) NOT IN (333)) m
GO
-- Purchase prices of an item up to a date: last from this supplier, last from anyone, lowest,
-- highest, average.
IF OBJECT_ID(N'dbo.kharid_fi_min_max', N'IF') IS NOT NULL DROP FUNCTION dbo.kharid_fi_min_max
GO
CREATE FUNCTION dbo.kharid_fi_min_max (@kod_kala nvarchar(50), @kod_ashkhas nvarchar(20), @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT (SELECT TOP (1) CONVERT(money, arzesh_kol / tedad) FROM dbo.kharid
            WHERE kod_kala = @kod_kala AND CONVERT(nvarchar(20), kod_froshandeh) = @kod_ashkhas AND tarikh <= @tarikh AND tedad > 0
              AND ISNULL(tarikh_bargasht, N'') = N'' ORDER BY tarikh DESC, id DESC) AS fi_akharin_ashkhas,
           (SELECT TOP (1) tarikh FROM dbo.kharid
            WHERE kod_kala = @kod_kala AND CONVERT(nvarchar(20), kod_froshandeh) = @kod_ashkhas AND tarikh <= @tarikh AND tedad > 0
              AND ISNULL(tarikh_bargasht, N'') = N'' ORDER BY tarikh DESC, id DESC) AS tarikh_akharin_ashkhas,
           (SELECT TOP (1) CONVERT(money, arzesh_kol / tedad) FROM dbo.kharid
            WHERE kod_kala = @kod_kala AND tarikh <= @tarikh AND tedad > 0 AND ISNULL(tarikh_bargasht, N'') = N''
            ORDER BY tarikh DESC, id DESC) AS fi_akharin,
           m.fi_min, m.fi_max, m.fi_miangin
    FROM (SELECT CONVERT(money, MIN(arzesh_kol / tedad)) AS fi_min, CONVERT(money, MAX(arzesh_kol / tedad)) AS fi_max,
                 CONVERT(money, SUM(arzesh_kol) / NULLIF(SUM(tedad), 0)) AS fi_miangin
          FROM dbo.kharid
          WHERE kod_kala = @kod_kala AND tarikh <= @tarikh AND tedad > 0 AND ISNULL(tarikh_bargasht, N'') = N''
            AND ISNULL(kod_noe_kharid, 0) NOT IN (333) AND ISNULL(mojodi_aval_doreh, 0) = 0) m
GO
-- What is left of an item in a warehouse this year (quantity, weight, making charge) and its
-- sale unit price; the sale screens divide by tedad for the per-piece defaults.
IF OBJECT_ID(N'dbo.frosh_ght_kala', N'IF') IS NOT NULL DROP FUNCTION dbo.frosh_ght_kala
GO
CREATE FUNCTION dbo.frosh_ght_kala (@kod_kala nvarchar(50), @kod_anbar nvarchar(20))
RETURNS TABLE
AS
RETURN
    SELECT k.full_kod AS kod_kala, k.name AS kala_name, @kod_anbar AS kod_anbar,
           ISNULL(g.tedad, 0) AS tedad, ISNULL(g.vazn, 0) AS vazn, ISNULL(g.ojrat_ril, 0) AS ojrat_ril,
           dbo.fi_vahed_frosh_new(k.full_kod) AS pish_farz_frosh_vahed
    FROM dbo.kala k
    OUTER APPLY (SELECT SUM(x.tedad) AS tedad, SUM(x.vazn) AS vazn,
                        SUM(CASE WHEN x.jahat = 1 THEN ISNULL(h.ojrat_ril, 0) ELSE -ISNULL(f.ojrat_ril, 0) END) AS ojrat_ril
                 FROM dbo.gardesh_kala(dbo.sal_jari_user()) x
                 LEFT JOIN dbo.kharid h ON x.jahat = 1 AND h.id = x.id
                 LEFT JOIN dbo.frosh f ON x.jahat = -1 AND f.id = x.id
                 WHERE x.kod_kala = k.full_kod AND (ISNULL(@kod_anbar, N'') IN (N'', N'0') OR x.kod_anbar = @kod_anbar)) g
    WHERE k.full_kod = @kod_kala
GO
-- Price list of the items in stock this year (kala_book reads the first ten columns by position):
-- name, group names, code, image, stock weight, stock value at the sale price, details, unit; stock quantity.
IF OBJECT_ID(N'dbo.list_ghimat_ha', N'IF') IS NOT NULL DROP FUNCTION dbo.list_ghimat_ha
GO
CREATE FUNCTION dbo.list_ghimat_ha ()
RETURNS TABLE
AS
RETURN
    SELECT ISNULL(k.name, N'') AS name, ISNULL(d.name, N'') AS dasteh_kala_name, ISNULL(g.name, N'') AS groh_kala_name,
           k.full_kod AS kod_kala, ISNULL(k.image_kod, N'') AS image_kod, ISNULL(m.vazn, 0) AS vazn,
           CONVERT(money, ISNULL(dbo.fi_vahed_frosh_new(k.full_kod), 0) * m.tedad) AS ril,
           ISNULL(k.moshakhasat, N'') AS moshakhasat, ISNULL(k.sharh, N'') AS sharh, ISNULL(v.name, N'') AS weight_name,
           m.tedad
    FROM (SELECT kod_kala, SUM(tedad) AS tedad, SUM(vazn) AS vazn FROM dbo.gardesh_kala(dbo.sal_jari_user()) GROUP BY kod_kala) m
    JOIN dbo.kala k ON k.full_kod = m.kod_kala
    LEFT JOIN dbo.tafzil g ON g.id = k.groh_kala_id
    LEFT JOIN dbo.tafzil d ON d.id = k.dasteh_kala_id
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    WHERE m.tedad > 0 AND ISNULL(k.kala_active, 1) <> 0
GO
-- Items' second barcodes (kala_new_barcode) as item rows; with @ril_jadid true the barcode's own
-- prices replace the item's where set.
IF OBJECT_ID(N'dbo.kala_2_barcode', N'IF') IS NOT NULL DROP FUNCTION dbo.kala_2_barcode
GO
CREATE FUNCTION dbo.kala_2_barcode (@ril_jadid nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT k.id, k.full_kod, b.barcode, k.groh_kala_id, k.dasteh_kala_id, k.name, k.vahed_meghdari, k.darsad_sood, k.image_kod,
           CASE WHEN @ril_jadid IN (N'1', N'True', N'true') AND ISNULL(b.ril, 0) > 0 THEN b.ril ELSE k.ril END AS ril,
           CASE WHEN @ril_jadid IN (N'1', N'True', N'true') AND ISNULL(b.fi_hamkar, 0) > 0 THEN b.fi_hamkar ELSE k.fi_hamkar END AS fi_hamkar,
           CASE WHEN @ril_jadid IN (N'1', N'True', N'true') AND ISNULL(b.fi_karkhaneh, 0) > 0 THEN b.fi_karkhaneh ELSE k.fi_karkhaneh END AS fi_karkhaneh
    FROM dbo.kala_new_barcode b
    JOIN dbo.kala k ON k.full_kod = b.full_kod
    WHERE ISNULL(b.barcode, N'') <> N''
GO
-- Pricing sheet: the last purchase line of each item bought since last fiscal year (23 columns
-- in the order form_kharid_fi's UNION ALL repeats). @kod_kala '' = every item; @noe <> 0 = only
-- this year's purchases.
IF OBJECT_ID(N'dbo.ghimat_gozari_kalaha', N'IF') IS NOT NULL DROP FUNCTION dbo.ghimat_gozari_kalaha
GO
CREATE FUNCTION dbo.ghimat_gozari_kalaha (@kod_kala nvarchar(50), @noe int)
RETURNS TABLE
AS
RETURN
    SELECT h.id, h.tarikh, h.shomareh_factor, ISNULL(ISNULL(p.name, t.name), N'') AS frosher_name,
           ISNULL(h.shomareh_factor_froshandeh, N'') AS shomareh_factor_froshandeh, h.tedad, h.arzesh_kol, k.full_kod AS kod_kala,
           ISNULL(h.barcode_froshandeh, N'') AS barcode_froshandeh, k.barcode AS barcode_kala, d.name AS dasteh_kala_name,
           g.name AS groh_kala_name, k.name, v.name AS vahed_name, k.darsad_sood, k.ril AS pish_farz_1_frosh,
           CONVERT(money, dbo.fi_ghabl_az_takhfif(h.arzesh_kol, h.darsad_takhfif, 0, h.tedad)) AS fi_kharid, k.image_kod,
           dbo.mojodi_kala(k.full_kod, N'', h.bayegani) AS mojodi, h.vazn,
           CONVERT(money, ISNULL(k.ril, 0) - dbo.fi_ghabl_az_takhfif(h.arzesh_kol, h.darsad_takhfif, 0, h.tedad)) AS sood,
           ISNULL(k.fi_hamkar, 0) AS fi_hamkar, ISNULL(k.fi_karkhaneh, 0) AS fi_karkhaneh
    FROM (SELECT x.*, ROW_NUMBER() OVER (PARTITION BY x.kod_kala ORDER BY x.tarikh DESC, x.id DESC) AS rn
          FROM dbo.kharid x
          WHERE (ISNULL(@kod_kala, N'') = N'' OR x.kod_kala = @kod_kala) AND ISNULL(x.tedad, 0) > 0
            AND ISNULL(x.kod_noe_kharid, 0) NOT IN (333) AND ISNULL(x.tarikh_bargasht, N'') = N''
            AND x.bayegani >= CASE WHEN ISNULL(@noe, 0) <> 0 THEN dbo.sal_jari_user()
                                   ELSE CONVERT(nvarchar(4), CONVERT(int, dbo.sal_jari_user()) - 1) END) h
    JOIN dbo.kala k ON k.full_kod = h.kod_kala
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    LEFT JOIN dbo.tafzil g ON g.id = k.groh_kala_id
    LEFT JOIN dbo.tafzil d ON d.id = k.dasteh_kala_id
    LEFT JOIN dbo.ashkhas p ON p.id = h.kod_froshandeh
    LEFT JOIN dbo.tafzil t ON t.id = h.kod_froshandeh
    WHERE h.rn = 1
GO
-- Unpaid part of each sale invoice of the working year: invoice total (arzesh_kol), settled
-- against it (daryaft.ril of the receipts with its shomareh_frosh / tarikh) and the rest.
-- @tarikh '' = every invoice; otherwise the invoices of that day.
IF OBJECT_ID(N'dbo.daryaft_mandeh', N'IF') IS NOT NULL DROP FUNCTION dbo.daryaft_mandeh
GO
CREATE FUNCTION dbo.daryaft_mandeh (@tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kharidar, f.arzesh_kol, f.sharh_kala_dar_in_kharid,
           ISNULL(d.daryafti, 0) AS daryafti, f.arzesh_kol - ISNULL(d.daryafti, 0) AS mandeh
    FROM (SELECT tarikh_frosh, frosh_shomareh_factor, MAX(kod_kharidar) AS kod_kharidar, SUM(ISNULL(arzesh_kol, 0)) AS arzesh_kol,
                 MAX(ISNULL(sharh_kala_dar_in_kharid, N'')) AS sharh_kala_dar_in_kharid
          FROM dbo.frosh
          WHERE bayegani = dbo.sal_jari_user() AND (ISNULL(@tarikh, N'') = N'' OR tarikh_frosh = @tarikh)
            AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333) AND ISNULL(noe_ashkhas, 0) <> 71 AND ISNULL(tarikh_bargasht, N'') = N''
          GROUP BY tarikh_frosh, frosh_shomareh_factor) f
    OUTER APPLY (SELECT SUM(ISNULL(x.ril, 0)) AS daryafti FROM dbo.daryaft x
                 WHERE x.shomareh_frosh = f.frosh_shomareh_factor AND x.tarikh = f.tarikh_frosh) d
GO
-- Lines of one receipt (number, date) with the payer's name; ril is the amount settled, ril_daryafti the
-- money received (ril + ril_taffikh_ezafeh_kasri), which the receipt screen puts back in its amount field.
IF OBJECT_ID(N'dbo.daryaft_shomareh', N'IF') IS NOT NULL DROP FUNCTION dbo.daryaft_shomareh
GO
CREATE FUNCTION dbo.daryaft_shomareh (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT d.id, d.shomareh_ghabz_daryaft, d.tarikh_ghabz_daryaft, d.kod_pardakht_konandeh, d.noe_daryaft, d.tarikh, d.shomareh_frosh,
           d.sharh, d.sabt, d.ril, ISNULL(d.ril, 0) + ISNULL(d.ril_taffikh_ezafeh_kasri, 0) AS ril_daryafti, d.ril_taffikh_ezafeh_kasri, d.shomareh_chek, d.shomareh_jari, d.tarikh_chek,
           d.bank_name, d.serial_chek, d.kod_daryaf_konandeh, d.kod_sandoghdar, d.kod_bank_vagozari, d.tarikh_vagozari,
           d.tarikh_vosul_vagozari, d.noe_ashkhas, d.bayegani,
           ISNULL(p.name, t.name) AS pardakht_konandeh_name, t2.name AS daryaft_konandeh_name
    FROM dbo.daryaft d
    LEFT JOIN dbo.ashkhas p ON p.id = d.kod_pardakht_konandeh
    LEFT JOIN dbo.tafzil t ON t.id = d.kod_pardakht_konandeh
    LEFT JOIN dbo.tafzil t2 ON t2.id = d.kod_daryaf_konandeh
    WHERE d.shomareh_ghabz_daryaft = @shomareh AND d.tarikh_ghabz_daryaft = @tarikh
GO
-- Lines of one payment (number, date) with the payee's and the paying account's names.
IF OBJECT_ID(N'dbo.pardakht_shomareh', N'IF') IS NOT NULL DROP FUNCTION dbo.pardakht_shomareh
GO
CREATE FUNCTION dbo.pardakht_shomareh (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT d.id, d.shomareh, d.tarikh, d.kod_daryaft_konandeh, d.noe_pardakht, d.pardakht_date, d.sharh, d.sabt, d.mablagh,
           d.shomareh_chek, d.shomareh_jari, d.tarikh_chek, d.namebank, d.kod_pardakht_konandeh, d.kod_sandoghdar, d.tarikh_pass_chek,
           d.vajhe_bargashti, d.noe_ashkhas, d.bayegani,
           ISNULL(p.name, t.name) AS name_daryaftkonandeh, t2.name AS pardakht_konandeh_name
    FROM dbo.pardakht d
    LEFT JOIN dbo.ashkhas p ON p.id = d.kod_daryaft_konandeh
    LEFT JOIN dbo.tafzil t ON t.id = d.kod_daryaft_konandeh
    LEFT JOIN dbo.tafzil t2 ON t2.id = d.kod_pardakht_konandeh
    WHERE d.shomareh = @shomareh AND d.tarikh = @tarikh
GO
-- Purchase order proposal from this year's stock. @noe 1: stock at or below @adad;
-- 2: stock at or below @adad percent of what came in; 3: stock lasting less than @adad days
-- at this year's sale rate. pishnahad = quantity to bring stock back to the year's average monthly sale (at least 1).
IF OBJECT_ID(N'dbo.sefaresh_kharid_data', N'IF') IS NOT NULL DROP FUNCTION dbo.sefaresh_kharid_data
GO
CREATE FUNCTION dbo.sefaresh_kharid_data (@adad float, @noe int)
RETURNS TABLE
AS
RETURN
    SELECT k.full_kod AS kod_kala, k.name, k.barcode, g.name AS groh_kala_name, v.name AS vahed_name,
           m.vared, m.sader, m.mojodi, CONVERT(money, dbo.fi_vahed_kharid(k.full_kod)) AS fi_kharid,
           CASE WHEN m.sader / 12.0 - m.mojodi > 1 THEN CEILING(m.sader / 12.0 - m.mojodi) ELSE 1 END AS pishnahad
    FROM (SELECT kod_kala, SUM(CASE WHEN jahat = 1 THEN tedad ELSE 0 END) AS vared,
                 SUM(CASE WHEN jahat = -1 THEN -tedad ELSE 0 END) AS sader, SUM(tedad) AS mojodi,
                 DATEDIFF(day, dbo.engdate(dbo.shoroe_sal_mali(dbo.sal_jari_user())), GETDATE()) + 1 AS rozha
          FROM dbo.gardesh_kala(dbo.sal_jari_user()) GROUP BY kod_kala) m
    JOIN dbo.kala k ON k.full_kod = m.kod_kala
    LEFT JOIN dbo.tafzil g ON g.id = k.groh_kala_id
    LEFT JOIN dbo.vahed_meghdari v ON v.id = k.vahed_meghdari
    WHERE ISNULL(k.kala_active, 1) <> 0
      AND ((ISNULL(@noe, 1) NOT IN (2, 3) AND m.mojodi <= ISNULL(@adad, 0))
        OR (@noe = 2 AND m.vared > 0 AND m.mojodi * 100.0 / m.vared <= ISNULL(@adad, 0))
        OR (@noe = 3 AND m.sader > 0 AND m.mojodi / (m.sader / NULLIF(m.rozha, 0)) < ISNULL(@adad, 0)))
GO
-- Lines of a production receipt (purchase rows made in house, kharid.tolidi).
IF OBJECT_ID(N'dbo.tolid_faktor', N'IF') IS NOT NULL DROP FUNCTION dbo.tolid_faktor
GO
CREATE FUNCTION dbo.tolid_faktor (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT * FROM dbo.kharid_faktor(@shomareh, @tarikh, 1) WHERE ISNULL(tolidi, 0) = 1
GO
-- Lines of a materials-consumption invoice (frosh rows written by mavad_masrafi_insert).
IF OBJECT_ID(N'dbo.tolid_masraf_faktor', N'IF') IS NOT NULL DROP FUNCTION dbo.tolid_masraf_faktor
GO
CREATE FUNCTION dbo.tolid_masraf_faktor (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT * FROM dbo.frosh_faktor(@shomareh, @tarikh)
GO
-- Pieces of a jewellery-making invoice: one row per piece (kod_javaher) with its parts added up
-- (31 gold, 32/35 stones, 33 labour), the purchase row made from it (id_kharid) and kod_kharid,
-- the purchase type the piece is posted with (30 = made piece); ril_ghabel_pardakht = the parts
-- not settled in gold; barcode_froshandeh = the delivered weight, which form_sakht_javaher keeps on the gold line.
IF OBJECT_ID(N'dbo.javaher_sakht_kol', N'IF') IS NOT NULL DROP FUNCTION dbo.javaher_sakht_kol
GO
CREATE FUNCTION dbo.javaher_sakht_kol (@shomareh bigint, @tarikh nvarchar(10))
RETURNS TABLE
AS
RETURN
    SELECT j.kod_javaher AS id, j.kod_javaher, MAX(k.name) AS name_javaher, 30 AS kod_kharid,
           MAX(j.id_kharid) AS id_kharid, CONVERT(bit, MIN(CONVERT(int, ISNULL(j.sabt, 0)))) AS sabt,
           MAX(CASE WHEN j.kod_noe_kharid = 31 THEN j.barcode_froshandeh END) AS barcode_froshandeh,
           j.tarikh, j.shomareh_factor, MAX(j.kod_anbar) AS kod_anbar, MAX(j.kod_anbardar) AS kod_anbardar,
           MAX(j.kod_mekhrajkar) AS kod_mekhrajkar, MAX(ISNULL(p.name, t.name)) AS name_froshandeh,
           SUM(CASE WHEN j.kod_noe_kharid = 31 THEN ISNULL(j.vazn, 0) ELSE 0 END) AS vazn,
           SUM(CASE WHEN j.kod_noe_kharid = 31 THEN ISNULL(j.standard_vazn, 0) ELSE 0 END) AS standard_vazn,
           SUM(CASE WHEN j.kod_noe_kharid = 31 THEN ISNULL(j.standard_vazn, 0) ELSE 0 END) AS vazn_payeh,
           MAX(ISNULL(j.tedad, 1)) AS tedad,
           SUM(CASE WHEN j.kod_noe_kharid IN (33, 35) THEN ISNULL(j.ril, 0) ELSE 0 END) AS ojrat_ril,
           SUM(CASE WHEN j.kod_noe_kharid IN (32, 35) THEN ISNULL(j.ril, 0) ELSE 0 END) AS kharid_sang_ril,
           SUM(CASE WHEN j.kod_noe_kharid IN (32, 33, 35) THEN ISNULL(j.ril, 0) ELSE 0 END) AS jam_sang_ojrat,
           SUM(ISNULL(j.ril, 0)) AS ril,
           SUM(CASE WHEN j.kod_noe_kharid = 31 THEN ISNULL(j.ril, 0) ELSE 0 END) AS arzesh_payeh,
           SUM(CASE WHEN j.kod_noe_kharid IN (32, 35) THEN ISNULL(j.ril, 0) ELSE 0 END) AS arzesh_sang,
           SUM(CASE WHEN j.kod_noe_kharid = 33 THEN ISNULL(j.ril, 0) ELSE 0 END) AS ojrat_abkari_mekhraj_sayer,
           SUM(CASE WHEN ISNULL(j.kharid_ba_tala, 0) = 0 THEN ISNULL(j.ril, 0) ELSE 0 END) AS ril_ghabel_pardakht,
           SUM(ISNULL(j.ril, 0)) AS arzesh_kol, MAX(j.kod_sandoghdar) AS kod_sandoghdar
    FROM dbo.javaher j
    LEFT JOIN dbo.kala k ON k.full_kod = j.kod_javaher
    LEFT JOIN dbo.ashkhas p ON p.id = j.kod_mekhrajkar
    LEFT JOIN dbo.tafzil t ON t.id = j.kod_mekhrajkar
    WHERE j.shomareh_factor = @shomareh AND j.tarikh = @tarikh AND j.kod_noe_kharid IN (31, 32, 33, 35)
    GROUP BY j.kod_javaher, j.tarikh, j.shomareh_factor
GO
-- The parts of one piece on a jewellery-making invoice (31 gold, 32/35 stones, 33 labour), as the
-- parts grid of form_sakht_javaher reads them; vazn_garam = the part's standard weight in grams by
-- the unit of its item (kod_payeh_ojrat), which the screen adds up for the piece's weight; a gold
-- part (31) is weighed in grams already.
IF OBJECT_ID(N'dbo.javaher_sakht', N'IF') IS NOT NULL DROP FUNCTION dbo.javaher_sakht
GO
CREATE FUNCTION dbo.javaher_sakht (@shomareh bigint, @tarikh nvarchar(10), @kod_javaher nvarchar(16))
RETURNS TABLE
AS
RETURN
    SELECT j.id, j.tarikh, j.shomareh_factor, j.kod_noe_kharid, j.kod_javaher, k.name AS name_javaher,
           j.barcode_froshandeh, j.shomareh_factor_froshandeh, j.kod_anbar, j.vazn, j.standard_vazn, j.ayar_tala,
           j.tedad, j.ril, j.ojrat_ril, j.ojrat_darsad_tala, j.arzesh_roz_tala, j.kod_mekhrajkar,
           COALESCE(p.name, t.name) AS name_froshandeh, j.kod_payeh_ojrat, kp.name AS name_payeh_sang_ojrat,
           j.kharid_ba_tala, j.sabt, j.id_kharid,
           ISNULL(j.standard_vazn, 0) * CASE WHEN j.kod_noe_kharid = 31 THEN 1 ELSE ISNULL(v.zarib_tabdil_vazn_to_garam, 1) END AS vazn_garam
    FROM dbo.javaher j
    LEFT JOIN dbo.kala k ON k.full_kod = j.kod_javaher
    LEFT JOIN dbo.kala kp ON kp.full_kod = j.kod_payeh_ojrat
    LEFT JOIN dbo.vahed_meghdari v ON v.id = kp.vahed_meghdari
    LEFT JOIN dbo.ashkhas p ON p.id = j.kod_mekhrajkar
    LEFT JOIN dbo.tafzil t ON t.id = j.kod_mekhrajkar
    WHERE j.shomareh_factor = @shomareh AND j.tarikh = @tarikh AND j.kod_javaher = @kod_javaher
      AND j.kod_noe_kharid IN (31, 32, 33, 35)
GO
