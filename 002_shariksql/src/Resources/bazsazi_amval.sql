-- bazsazi_amval: fixed assets. Depreciation of an asset for the part of a fiscal year it was held.

-- Day number of a Persian 'yyyy/mm/dd' date (365-day years; months 1-6 of 31 days, 7-12 of 30),
-- enough to measure the share of a year between two dates.
IF OBJECT_ID(N'dbo.amval_roz_shomar') IS NOT NULL DROP FUNCTION dbo.amval_roz_shomar
GO
CREATE FUNCTION dbo.amval_roz_shomar(@tarikh nvarchar(10))
RETURNS int
AS
BEGIN
    IF @tarikh IS NULL OR LEN(@tarikh) < 10 OR TRY_CONVERT(int, LEFT(@tarikh, 4)) IS NULL RETURN NULL
    DECLARE @y int = CONVERT(int, LEFT(@tarikh, 4)), @m int = TRY_CONVERT(int, SUBSTRING(@tarikh, 6, 2)), @d int = TRY_CONVERT(int, RIGHT(@tarikh, 2))
    IF @m IS NULL OR @d IS NULL RETURN NULL
    RETURN @y * 365 + CASE WHEN @m <= 6 THEN (@m - 1) * 31 ELSE 186 + (@m - 7) * 30 END + @d
END
GO

-- Depreciation of the current year for an asset of value @arzesh with @anbashteh already
-- depreciated, in use from @tarikh_shoroe until @tarikh_ta (sale date or the voucher date),
-- within the fiscal year @shoroe_sal..@payan_sal. The method comes from amval_nerkh of the
-- asset's account @kod_daraei: rate <= 1 is declining balance at that yearly rate, rate > 1 is
-- straight line over that many years down to the salvage value @esghat.
IF OBJECT_ID(N'dbo.estehlak') IS NOT NULL DROP FUNCTION dbo.estehlak
GO
CREATE FUNCTION dbo.estehlak(@arzesh float, @anbashteh float, @tarikh_shoroe nvarchar(10), @tarikh_ta nvarchar(10),
                             @shoroe_sal nvarchar(10), @payan_sal nvarchar(10), @kod_daraei bigint, @esghat float)
RETURNS float
AS
BEGIN
    DECLARE @nerkh float = (SELECT TOP (1) estehlak_nerkh FROM dbo.amval_nerkh WHERE kod_daraei = @kod_daraei ORDER BY id)
    DECLARE @az nvarchar(10) = CASE WHEN ISNULL(@tarikh_shoroe, N'') > ISNULL(@shoroe_sal, N'') THEN @tarikh_shoroe ELSE @shoroe_sal END
    DECLARE @ta nvarchar(10) = CASE WHEN ISNULL(@tarikh_ta, N'') > N'' AND @tarikh_ta < ISNULL(@payan_sal, N'9999/99/99') THEN @tarikh_ta ELSE @payan_sal END
    DECLARE @roz int = dbo.amval_roz_shomar(@ta) - dbo.amval_roz_shomar(@az) + 1
    DECLARE @baghi float = ISNULL(@arzesh, 0) - ISNULL(@anbashteh, 0) - ISNULL(@esghat, 0)
    IF ISNULL(@nerkh, 0) <= 0 OR ISNULL(@roz, 0) <= 0 OR @baghi <= 0 RETURN 0
    IF @roz > 365 SET @roz = 365
    DECLARE @mablagh float =
        CASE WHEN @nerkh <= 1 THEN (ISNULL(@arzesh, 0) - ISNULL(@anbashteh, 0)) * @nerkh * @roz / 365.0
             ELSE (ISNULL(@arzesh, 0) - ISNULL(@esghat, 0)) / @nerkh * @roz / 365.0 END
    RETURN CASE WHEN @mablagh > @baghi THEN @baghi ELSE @mablagh END
END
GO
