-- bazsazi_hoghogh: payroll procedures. The current fiscal year is dbo.sal_jari_user() (bazsazi_bank11).

-- Monthly payroll of month @mah (1..12) of year @sal into the work table _hoghogh2, one row per
-- employee with a decree (hoghogh_ahkam) in force on the month's last day and not left before
-- the month. Attendance comes from hoghogh_karkard (sal, mah, kod_karkonan: karkard_mah); loans
-- from hoghogh_vam (equal instalments from the loan's month). The employee's work group
-- (hoghogh_groh) names the settings the pay follows (kod_mohasebeh_*):
--   item_kamel  hoghogh_itemhaye_kamel: items ticked (fild1..fild15) are paid in full, the others
--               pro rata over 30 days;
--   ezafeh_kari hoghogh_itemhayeh_mashmol_ezafehkar: hourly wage = the ticked items / 220 (no
--               setting: item1 / 220); overtime and holiday work 1.4 x hourly, night work 0.35 x;
--               short hours deducted at the hourly wage;
--   bimeh       hoghogh_zarib_bimeh: the pay less the items not ticked is insured; employee's and
--               employer's share at darsad_sahm_kargar / darsad_sahm_karfarma percent (no setting:
--               no insurance);
--   maliat      hoghogh_zarib_maliat: the pay less the employee's insurance is taxed above
--               mablagh_maaf at darsad1 up to saghf1, darsad2 up to saghf2, ... darsad5 above saghf4
--               (an empty ceiling leaves its bracket open; no setting: no tax).
-- Shifts 10 % / 15 % / 22.5 % of item1 per day; mission 50 % of the daily item1.
IF OBJECT_ID(N'dbo.mohasebeh_hoghogh') IS NOT NULL DROP PROCEDURE dbo.mohasebeh_hoghogh
GO
CREATE PROCEDURE dbo.mohasebeh_hoghogh @sal nvarchar(10), @mah int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @rozha int = CASE WHEN @mah <= 6 THEN 31 WHEN @mah <= 11 THEN 30 ELSE 29 END
    DECLARE @shoroe nvarchar(10) = @sal + N'/' + RIGHT(N'0' + CONVERT(nvarchar(2), @mah), 2) + N'/01'
    DECLARE @payan nvarchar(10) = @sal + N'/' + RIGHT(N'0' + CONVERT(nvarchar(2), @mah), 2) + N'/' + CONVERT(nvarchar(2), @rozha)
    DECLARE @mah_kol int = CONVERT(int, @sal) * 12 + @mah

    -- attendance of the month
    SELECT kod_karkonan AS kod, SUM(ISNULL(roz_kar, 0)) AS roz_kar, SUM(ISNULL(roz_ghibat, 0)) AS roz_ghibat,
        SUM(ISNULL(roz_morakhsi_bedon_hoghogh, 0)) AS roz_morakhsi_bedon_hoghogh, SUM(ISNULL(roz_estehlaji, 0)) AS roz_estehlaji,
        SUM(ISNULL(roz_2_shift, 0)) AS roz_2_shift, SUM(ISNULL(roz_3_shift, 0)) AS roz_3_shift,
        SUM(ISNULL(roz_shift_khas, 0)) AS roz_shift_khas, SUM(ISNULL(roz_mamoriat, 0)) AS roz_mamoriat,
        SUM(ISNULL(saat_ezafehkari, 0)) AS saat_ezafehkari, SUM(ISNULL(saat_tatilkari, 0)) AS saat_tatilkari,
        SUM(ISNULL(shab_kari, 0)) AS shab_kari, SUM(ISNULL(saat_kasr_kar, 0)) AS saat_kasr_kar,
        SUM(ISNULL(mosaedeh, 0)) AS mosaedeh, SUM(ISNULL(padash_modirat, 0)) AS padash_modirat,
        SUM(ISNULL(sayer_kosorat, 0)) AS sayer_kosorat, SUM(ISNULL(bedehi, 0)) AS bedehi, SUM(ISNULL(mandeh_az_ghabl, 0)) AS mandeh_az_ghabl
    INTO #k
    FROM dbo.hoghogh_karkard
    WHERE CONVERT(nvarchar(10), sal) = @sal AND CONVERT(int, mah) = @mah AND kod_karkonan IS NOT NULL
    GROUP BY kod_karkonan

    IF OBJECT_ID(N'dbo._hoghogh2', N'U') IS NOT NULL DROP TABLE dbo._hoghogh2

    ;WITH hokm AS (
        SELECT h.*, ROW_NUMBER() OVER (PARTITION BY h.id_ashkhas ORDER BY h.tarikh_shoroe DESC, h.id DESC) AS rn
        FROM dbo.hoghogh_ahkam h
        WHERE h.id_ashkhas IS NOT NULL AND ISNULL(h.tarikh_shoroe, N'') <= @payan
    ), p AS (
        SELECT h.*, CASE WHEN h.tarikh_shoroe > @shoroe THEN h.tarikh_shoroe ELSE @shoroe END AS az,
               CASE WHEN k.kod IS NOT NULL AND ISNULL(k.roz_kar, 0) > 0 THEN k.roz_kar
                    ELSE 30.0 - CASE WHEN h.tarikh_shoroe > @shoroe THEN CONVERT(int, RIGHT(h.tarikh_shoroe, 2)) - 1 ELSE 0 END
                         - ISNULL(k.roz_ghibat, 0) - ISNULL(k.roz_morakhsi_bedon_hoghogh, 0) END AS roz,
               g.kod_mohasebeh_bimeh AS groh_bimeh, g.kod_mohasebeh_maliat AS groh_maliat,
               g.kod_mohasebeh_ezafeh_kari AS groh_ezafeh, g.kod_mohasebeh_item_kamel AS groh_kamel,
               k.roz_kar, k.roz_ghibat, k.roz_morakhsi_bedon_hoghogh, k.roz_estehlaji,
               k.roz_2_shift, k.roz_3_shift, k.roz_shift_khas, k.roz_mamoriat, k.saat_ezafehkari, k.saat_tatilkari,
               k.shab_kari, k.saat_kasr_kar, k.mosaedeh, k.padash_modirat, k.sayer_kosorat, k.bedehi, k.mandeh_az_ghabl,
               (SELECT SUM(CASE WHEN ISNULL(v.tedad_ghest, 0) > 0 THEN v.ril_vam / v.tedad_ghest ELSE 0 END)
                FROM dbo.hoghogh_vam v
                WHERE v.id_ashkhas = h.id_ashkhas AND LEN(v.tarikh_vam) >= 7
                  AND @mah_kol - (CONVERT(int, LEFT(v.tarikh_vam, 4)) * 12 + CONVERT(int, SUBSTRING(v.tarikh_vam, 6, 2))) BETWEEN 0 AND ISNULL(v.tedad_ghest, 0) - 1) AS vam
        FROM hokm h LEFT OUTER JOIN #k k ON k.kod = h.id_ashkhas LEFT OUTER JOIN dbo.hoghogh_groh g ON g.id_groh = h.kod_groh
        WHERE h.rn = 1 AND (ISNULL(h.tarikh_tark_kar, N'') = N'' OR h.tarikh_tark_kar >= @shoroe)
    ), r AS (
        SELECT p.*, CASE WHEN p.roz < 0 THEN 0 ELSE p.roz END / 30.0 AS nesbat,
               CASE WHEN ze.id IS NULL THEN ISNULL(p.item1, 0) ELSE ISNULL(x.paye, 0) END / 220.0 AS saati
        FROM p LEFT OUTER JOIN dbo.hoghogh_itemhayeh_mashmol_ezafehkar ze ON ze.id = p.groh_ezafeh
        OUTER APPLY (SELECT SUM(ISNULL(v.a, 0)) AS paye FROM (VALUES
                         (p.item1, ze.fild1), (p.item2, ze.fild2), (p.item3, ze.fild3), (p.item4, ze.fild4), (p.item5, ze.fild5),
                         (p.item6, ze.fild6), (p.item7, ze.fild7), (p.item8, ze.fild8), (p.item9, ze.fild9), (p.item10, ze.fild10),
                         (p.item11, ze.fild11), (p.item12, ze.fild12), (p.item13, ze.fild13), (p.item14, ze.fild14), (p.item15, ze.fild15)) v (a, f)
                     WHERE v.f = 1) x
    ), m AS (
        SELECT r.*,
            ISNULL(r.item1, 0) * CASE WHEN zk.fild1 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i1,
            ISNULL(r.item2, 0) * CASE WHEN zk.fild2 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i2,
            ISNULL(r.item3, 0) * CASE WHEN zk.fild3 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i3,
            ISNULL(r.item4, 0) * CASE WHEN zk.fild4 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i4,
            ISNULL(r.item5, 0) * CASE WHEN zk.fild5 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i5,
            ISNULL(r.item6, 0) * CASE WHEN zk.fild6 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i6,
            ISNULL(r.item7, 0) * CASE WHEN zk.fild7 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i7,
            ISNULL(r.item8, 0) * CASE WHEN zk.fild8 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i8,
            ISNULL(r.item9, 0) * CASE WHEN zk.fild9 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i9,
            ISNULL(r.item10, 0) * CASE WHEN zk.fild10 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i10,
            ISNULL(r.item11, 0) * CASE WHEN zk.fild11 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i11,
            ISNULL(r.item12, 0) * CASE WHEN zk.fild12 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i12,
            ISNULL(r.item13, 0) * CASE WHEN zk.fild13 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i13,
            ISNULL(r.item14, 0) * CASE WHEN zk.fild14 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i14,
            ISNULL(r.item15, 0) * CASE WHEN zk.fild15 = 1 THEN SIGN(nesbat) ELSE nesbat END AS i15,
            ISNULL(r.saat_ezafehkari, 0) * r.saati * 1.4 AS ezafeh, ISNULL(r.saat_tatilkari, 0) * r.saati * 1.4 AS tatil,
            ISNULL(r.shab_kari, 0) * r.saati * 0.35 AS shab,
            ISNULL(r.roz_2_shift, 0) * ISNULL(r.item1, 0) / 30.0 * 0.10 AS shift2,
            ISNULL(r.roz_3_shift, 0) * ISNULL(r.item1, 0) / 30.0 * 0.15 AS shift3,
            ISNULL(r.roz_shift_khas, 0) * ISNULL(r.item1, 0) / 30.0 * 0.225 AS shiftk,
            ISNULL(r.roz_mamoriat, 0) * ISNULL(r.item1, 0) / 30.0 * 0.5 AS mamoriat,
            ISNULL(r.saat_kasr_kar, 0) * r.saati AS kasri
        FROM r LEFT OUTER JOIN dbo.hoghogh_itemhaye_kamel zk ON zk.id = r.groh_kamel
    ), jm AS (
        SELECT m.*, i1 + i2 + i3 + i4 + i5 + i6 + i7 + i8 + i9 + i10 + i11 + i12 + i13 + i14 + i15
                    + ezafeh + tatil + shab + shift2 + shift3 + shiftk + mamoriat + ISNULL(m.padash_modirat, 0) AS jam
        FROM m
    ), b AS (
        SELECT jm.*, CASE WHEN zb.id IS NULL THEN 0 ELSE jm.jam - ISNULL(x.kharej, 0) END AS mashmol_bimeh,
               ISNULL(zb.darsad_sahm_kargar, 0) / 100.0 AS nerkh_kargar, ISNULL(zb.darsad_sahm_karfarma, 0) / 100.0 AS nerkh_karfarma
        FROM jm LEFT OUTER JOIN dbo.hoghogh_zarib_bimeh zb ON zb.id = jm.groh_bimeh
        OUTER APPLY (SELECT SUM(v.a) AS kharej FROM (VALUES
                         (jm.i1, zb.fild1), (jm.i2, zb.fild2), (jm.i3, zb.fild3), (jm.i4, zb.fild4), (jm.i5, zb.fild5),
                         (jm.i6, zb.fild6), (jm.i7, zb.fild7), (jm.i8, zb.fild8), (jm.i9, zb.fild9), (jm.i10, zb.fild10),
                         (jm.i11, zb.fild11), (jm.i12, zb.fild12), (jm.i13, zb.fild13), (jm.i14, zb.fild14), (jm.i15, zb.fild15)) v (a, f)
                     WHERE ISNULL(v.f, 0) = 0) x
    ), t AS (
        SELECT b.*, b.mashmol_bimeh * b.nerkh_kargar AS bimeh_kargar, b.mashmol_bimeh * b.nerkh_karfarma AS bimeh_karfarma,
               b.jam - b.mashmol_bimeh * b.nerkh_kargar AS mashmol_maliat
        FROM b
    ), j AS (
        SELECT t.*, ISNULL(x.maliat, 0) AS maliat
        FROM t LEFT OUTER JOIN dbo.hoghogh_zarib_maliat zm ON zm.id = t.groh_maliat
        OUTER APPLY (SELECT SUM(CASE WHEN v.az IS NULL OR t.mashmol_maliat <= v.az THEN 0
                                     ELSE (CASE WHEN v.ta < t.mashmol_maliat THEN v.ta ELSE t.mashmol_maliat END - v.az) * ISNULL(v.d, 0) / 100.0 END) AS maliat
                     FROM (VALUES (ISNULL(zm.mablagh_maaf, 0), NULLIF(zm.saghf1, 0), zm.darsad1), (NULLIF(zm.saghf1, 0), NULLIF(zm.saghf2, 0), zm.darsad2),
                                  (NULLIF(zm.saghf2, 0), NULLIF(zm.saghf3, 0), zm.darsad3), (NULLIF(zm.saghf3, 0), NULLIF(zm.saghf4, 0), zm.darsad4),
                                  (NULLIF(zm.saghf4, 0), NULL, zm.darsad5)) v (az, ta, d)
                     WHERE zm.id IS NOT NULL) x
    )
    SELECT @mah AS mah, j.id_ashkhas, j.az AS tarikh_shoroe, @payan AS payan, j.roz AS tedad_roz,
           ISNULL(j.tarikh_tark_kar, N'') AS tarikh_tark_kar, j.kod_groh, j.kod_shobeh_daraei, j.kod_bank, j.shomareh_hesab,
           j.i1 AS ril_item1, j.i2 AS ril_item2, j.i3 AS ril_item3, j.i4 AS ril_item4, j.i5 AS ril_item5,
           j.i6 AS ril_item6, j.i7 AS ril_item7, j.i8 AS ril_item8, j.i9 AS ril_item9, j.i10 AS ril_item10,
           j.i11 AS ril_item11, j.i12 AS ril_item12, j.i13 AS ril_item13, j.i14 AS ril_item14, j.i15 AS ril_item15,
           j.mamoriat AS ril_mamoriat, j.ezafeh AS ril_ezafehkari, j.tatil AS ril_tatilkari,
           j.shift2 AS ril_2shift, j.shift3 AS ril_3shift, j.shiftk AS ril_shift_khas, j.shab AS ril_shabkari,
           ISNULL(j.mandeh_az_ghabl, 0) AS mandeh_az_ghabl, ISNULL(j.padash_modirat, 0) AS padash_modirat,
           j.kasri AS ril_kasri_kar, j.bimeh_kargar AS ril_bimeh_kargar,
           j.maliat AS ril_maliat, ISNULL(j.vam, 0) AS vam, ISNULL(j.mosaedeh, 0) AS mosaedeh,
           ISNULL(j.sayer_kosorat, 0) AS sayer_kosorat, ISNULL(j.bedehi, 0) AS bedehi, j.bimeh_karfarma AS ril_bimeh_karfarma,
           @sal AS sal, 1 AS _mah, ISNULL(j.roz_kar, j.roz) AS roz_kar, ISNULL(j.roz_ghibat, 0) AS roz_ghibat,
           ISNULL(j.roz_morakhsi_bedon_hoghogh, 0) AS roz_morakhsi_bedon_hoghogh, ISNULL(j.roz_estehlaji, 0) AS roz_estehlaji,
           ISNULL(j.roz_2_shift, 0) AS roz_2_shift, ISNULL(j.roz_3_shift, 0) AS roz_3_shift, ISNULL(j.roz_shift_khas, 0) AS roz_shift_khas,
           ISNULL(j.roz_mamoriat, 0) AS roz_mamoriat, ISNULL(j.saat_ezafehkari, 0) AS saat_ezafehkari,
           ISNULL(j.saat_tatilkari, 0) AS saat_tatilkari, ISNULL(j.shab_kari, 0) AS shab_kari, ISNULL(j.saat_kasr_kar, 0) AS saat_kasr_kar,
           j.mashmol_maliat AS daramad_mashmol_maliat, j.mashmol_bimeh AS daramad_mashmol_bimeh, j.jam AS jam_hoghogh,
           j.bimeh_kargar + j.maliat + ISNULL(j.vam, 0) + ISNULL(j.mosaedeh, 0)
             + ISNULL(j.sayer_kosorat, 0) + ISNULL(j.bedehi, 0) + j.kasri AS jam_kosorat,
           j.jam + ISNULL(j.mandeh_az_ghabl, 0)
             - (j.bimeh_kargar + j.maliat + ISNULL(j.vam, 0) + ISNULL(j.mosaedeh, 0)
                + ISNULL(j.sayer_kosorat, 0) + ISNULL(j.bedehi, 0) + j.kasri) AS jam_pardakht
    INTO dbo._hoghogh2
    FROM j
END
GO

-- Yearly payroll: the twelve months of @sal added up per employee into _hoghogh_sal (mah 0,
-- _mah = number of months paid, period from the first month's start to the last month's end).
IF OBJECT_ID(N'dbo.mohasebeh_hoghogh_sal') IS NOT NULL DROP PROCEDURE dbo.mohasebeh_hoghogh_sal
GO
CREATE PROCEDURE dbo.mohasebeh_hoghogh_sal @sal nvarchar(10)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @mah int = 1
    IF OBJECT_ID('tempdb..#s') IS NOT NULL DROP TABLE #s
    WHILE @mah <= 12
    BEGIN
        EXEC dbo.mohasebeh_hoghogh @sal, @mah
        IF OBJECT_ID('tempdb..#s') IS NULL
            SELECT * INTO #s FROM dbo._hoghogh2
        ELSE
            INSERT INTO #s SELECT * FROM dbo._hoghogh2
        SET @mah = @mah + 1
    END
    IF OBJECT_ID(N'dbo._hoghogh_sal', N'U') IS NOT NULL DROP TABLE dbo._hoghogh_sal
    SELECT 0 AS mah, id_ashkhas, MIN(tarikh_shoroe) AS tarikh_shoroe, MAX(payan) AS payan, SUM(tedad_roz) AS tedad_roz,
           MAX(tarikh_tark_kar) AS tarikh_tark_kar, MAX(kod_groh) AS kod_groh, MAX(kod_shobeh_daraei) AS kod_shobeh_daraei,
           MAX(kod_bank) AS kod_bank, MAX(shomareh_hesab) AS shomareh_hesab,
           SUM(ril_item1) AS ril_item1, SUM(ril_item2) AS ril_item2, SUM(ril_item3) AS ril_item3, SUM(ril_item4) AS ril_item4,
           SUM(ril_item5) AS ril_item5, SUM(ril_item6) AS ril_item6, SUM(ril_item7) AS ril_item7, SUM(ril_item8) AS ril_item8,
           SUM(ril_item9) AS ril_item9, SUM(ril_item10) AS ril_item10, SUM(ril_item11) AS ril_item11, SUM(ril_item12) AS ril_item12,
           SUM(ril_item13) AS ril_item13, SUM(ril_item14) AS ril_item14, SUM(ril_item15) AS ril_item15,
           SUM(ril_mamoriat) AS ril_mamoriat, SUM(ril_ezafehkari) AS ril_ezafehkari, SUM(ril_tatilkari) AS ril_tatilkari,
           SUM(ril_2shift) AS ril_2shift, SUM(ril_3shift) AS ril_3shift, SUM(ril_shift_khas) AS ril_shift_khas,
           SUM(ril_shabkari) AS ril_shabkari, SUM(mandeh_az_ghabl) AS mandeh_az_ghabl, SUM(padash_modirat) AS padash_modirat,
           SUM(ril_kasri_kar) AS ril_kasri_kar, SUM(ril_bimeh_kargar) AS ril_bimeh_kargar, SUM(ril_maliat) AS ril_maliat,
           SUM(vam) AS vam, SUM(mosaedeh) AS mosaedeh, SUM(sayer_kosorat) AS sayer_kosorat, SUM(bedehi) AS bedehi,
           SUM(ril_bimeh_karfarma) AS ril_bimeh_karfarma, @sal AS sal, COUNT(*) AS _mah,
           SUM(roz_kar) AS roz_kar, SUM(roz_ghibat) AS roz_ghibat, SUM(roz_morakhsi_bedon_hoghogh) AS roz_morakhsi_bedon_hoghogh,
           SUM(roz_estehlaji) AS roz_estehlaji, SUM(roz_2_shift) AS roz_2_shift, SUM(roz_3_shift) AS roz_3_shift,
           SUM(roz_shift_khas) AS roz_shift_khas, SUM(roz_mamoriat) AS roz_mamoriat, SUM(saat_ezafehkari) AS saat_ezafehkari,
           SUM(saat_tatilkari) AS saat_tatilkari, SUM(shab_kari) AS shab_kari, SUM(saat_kasr_kar) AS saat_kasr_kar,
           SUM(daramad_mashmol_maliat) AS daramad_mashmol_maliat, SUM(daramad_mashmol_bimeh) AS daramad_mashmol_bimeh,
           SUM(jam_hoghogh) AS jam_hoghogh, SUM(jam_kosorat) AS jam_kosorat, SUM(jam_pardakht) AS jam_pardakht
    INTO dbo._hoghogh_sal
    FROM #s
    GROUP BY id_ashkhas
END
GO
