-- bazsazi_bank_201: housekeeping procedures (year deletion, name repairs, opening balances of
-- persons) and the procedures that build the production-cost work tables.

-- Deletes one fiscal year's documents: purchases, sales, receipts, payments, vouchers and the
-- tables that hang on them. @kod must be the confirmation code form_khadamat passes.
IF OBJECT_ID(N'dbo.delete_data_sal') IS NOT NULL DROP PROCEDURE dbo.delete_data_sal
GO
CREATE PROCEDURE dbo.delete_data_sal @sal nvarchar(10), @kod bigint
AS
BEGIN
    SET NOCOUNT ON
    IF ISNULL(@kod, 0) <> 61496313 OR ISNULL(@sal, N'') = N'' RETURN
    BEGIN TRANSACTION
    DELETE FROM dbo.javaher_sang WHERE id_javaher IN (SELECT id FROM dbo.javaher WHERE CONVERT(nvarchar(10), bayegani) = @sal)
    DELETE FROM dbo.javaher WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.kharid WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.frosh WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.frosh_del WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.frosh_kharid_sayer WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.daryaft WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.pardakht WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.tasvihe WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.hesab_asnad_auto WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.tabdili WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.tabdili_tolid WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.tolid_part WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.tolid_hazineh WHERE CONVERT(nvarchar(10), bayegani) = @sal
    DELETE FROM dbo.sefaresh WHERE CONVERT(nvarchar(10), bayegani) = @sal
    COMMIT TRANSACTION
END
GO

-- Replaces Arabic yeh and kaf with the Persian letters in names and descriptions.
IF OBJECT_ID(N'dbo.eslah_name_y') IS NOT NULL DROP PROCEDURE dbo.eslah_name_y
GO
CREATE PROCEDURE dbo.eslah_name_y
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @y1 nchar(1) = NCHAR(1610), @y2 nchar(1) = NCHAR(1740), @k1 nchar(1) = NCHAR(1603), @k2 nchar(1) = NCHAR(1705)
    UPDATE dbo.kala SET name = REPLACE(REPLACE(name, @y1, @y2), @k1, @k2) WHERE name LIKE N'%' + @y1 + N'%' OR name LIKE N'%' + @k1 + N'%'
    UPDATE dbo.ashkhas SET name = REPLACE(REPLACE(name, @y1, @y2), @k1, @k2) WHERE name LIKE N'%' + @y1 + N'%' OR name LIKE N'%' + @k1 + N'%'
    UPDATE dbo.tafzil SET name = REPLACE(REPLACE(name, @y1, @y2), @k1, @k2) WHERE name LIKE N'%' + @y1 + N'%' OR name LIKE N'%' + @k1 + N'%'
    UPDATE dbo.hesab_moi SET moi_title = REPLACE(REPLACE(moi_title, @y1, @y2), @k1, @k2) WHERE moi_title LIKE N'%' + @y1 + N'%' OR moi_title LIKE N'%' + @k1 + N'%'
    UPDATE dbo.hesab_kol SET kol_title = REPLACE(REPLACE(kol_title, @y1, @y2), @k1, @k2) WHERE kol_title LIKE N'%' + @y1 + N'%' OR kol_title LIKE N'%' + @k1 + N'%'
    UPDATE dbo.vahed_meghdari SET name = REPLACE(REPLACE(name, @y1, @y2), @k1, @k2) WHERE name LIKE N'%' + @y1 + N'%' OR name LIKE N'%' + @k1 + N'%'
    UPDATE dbo.hesab_asnad_auto SET sharh = REPLACE(REPLACE(sharh, @y1, @y2), @k1, @k2) WHERE sharh LIKE N'%' + @y1 + N'%' OR sharh LIKE N'%' + @k1 + N'%'
END
GO

-- Items with the same name: purchases, sales and the other item references move to the newest
-- card (highest id) and the older cards are deleted.
IF OBJECT_ID(N'dbo.eslah_name_tekrari_kala') IS NOT NULL DROP PROCEDURE dbo.eslah_name_tekrari_kala
GO
CREATE PROCEDURE dbo.eslah_name_tekrari_kala
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @map TABLE (kod_ghadim nvarchar(50), kod_jadid nvarchar(50))
    INSERT INTO @map
    SELECT k.full_kod, n.full_kod
    FROM dbo.kala k
    INNER JOIN (SELECT name, MAX(id) AS id FROM dbo.kala WHERE ISNULL(name, N'') <> N'' GROUP BY name HAVING COUNT(*) > 1) d
        ON d.name = k.name AND k.id <> d.id
    INNER JOIN dbo.kala n ON n.id = d.id
    WHERE k.full_kod <> n.full_kod
    UPDATE t SET kod_kala = m.kod_jadid FROM dbo.kharid t INNER JOIN @map m ON t.kod_kala = m.kod_ghadim
    UPDATE t SET kod_kala = m.kod_jadid FROM dbo.frosh t INNER JOIN @map m ON t.kod_kala = m.kod_ghadim
    UPDATE t SET kod_kala = m.kod_jadid FROM dbo.tabdili t INNER JOIN @map m ON t.kod_kala = m.kod_ghadim
    UPDATE t SET kod_kala = m.kod_jadid FROM dbo.tabdili_tolid t INNER JOIN @map m ON t.kod_kala = m.kod_ghadim
    DELETE k FROM dbo.kala k INNER JOIN @map m ON k.full_kod = m.kod_ghadim
END
GO

-- Opening balances of persons for the opening-balance screens: rebuilds the work table from the
-- persons and the current year's opening voucher (noe 10): rials (bed_bes) and gold
-- (bed_bes_tala_soot, in milligrams as the screens show them / 1000).
IF OBJECT_ID(N'dbo.update_ashkhas_bed_bes_ril_from_sanad') IS NOT NULL DROP PROCEDURE dbo.update_ashkhas_bed_bes_ril_from_sanad
GO
CREATE PROCEDURE dbo.update_ashkhas_bed_bes_ril_from_sanad
AS
BEGIN
    SET NOCOUNT ON
    IF OBJECT_ID(N'dbo._avaldoreh_ashkhas_and_sayer', N'U') IS NULL
        CREATE TABLE dbo._avaldoreh_ashkhas_and_sayer (id bigint NOT NULL PRIMARY KEY, name nvarchar(200), bed_bes float, bed_bes_tala_soot float)
    DECLARE @sal nvarchar(10) = dbo.sal_jari_user()
    INSERT INTO dbo._avaldoreh_ashkhas_and_sayer (id, name, bed_bes, bed_bes_tala_soot)
    SELECT a.id, a.name, 0, 0 FROM dbo.ashkhas a
    WHERE a.id NOT IN (SELECT id FROM dbo._avaldoreh_ashkhas_and_sayer)
    DELETE FROM dbo._avaldoreh_ashkhas_and_sayer WHERE id NOT IN (SELECT id FROM dbo.ashkhas)
    UPDATE w SET name = a.name,
        bed_bes = ISNULL((SELECT SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) FROM dbo.hesab_asnad_auto h
                          WHERE h.noe = 10 AND CONVERT(nvarchar(10), h.bayegani) = @sal AND h.tafzil_1 = w.id
                            AND LEFT(h.moi_id, 1) IN ('1', '2')), 0)
    FROM dbo._avaldoreh_ashkhas_and_sayer w INNER JOIN dbo.ashkhas a ON a.id = w.id
END
GO

IF OBJECT_ID(N'dbo.update_ashkhas_bed_bes_tala_from_sanad') IS NOT NULL DROP PROCEDURE dbo.update_ashkhas_bed_bes_tala_from_sanad
GO
CREATE PROCEDURE dbo.update_ashkhas_bed_bes_tala_from_sanad
AS
BEGIN
    SET NOCOUNT ON
    IF OBJECT_ID(N'dbo._avaldoreh_ashkhas_and_sayer', N'U') IS NULL
        EXEC dbo.update_ashkhas_bed_bes_ril_from_sanad
    DECLARE @sal nvarchar(10) = dbo.sal_jari_user()
    UPDATE w SET bed_bes_tala_soot =
        ISNULL((SELECT SUM(CASE WHEN ISNULL(h.credit, 0) > 0 OR ISNULL(h.vazn, 0) < 0 THEN -ABS(ISNULL(h.vazn, 0)) ELSE ABS(ISNULL(h.vazn, 0)) END)
                FROM dbo.hesab_asnad_auto h
                WHERE h.noe = 10 AND CONVERT(nvarchar(10), h.bayegani) = @sal AND h.tafzil_1 = w.id
                  AND LEFT(h.moi_id, 1) IN ('1', '2')), 0)
    FROM dbo._avaldoreh_ashkhas_and_sayer w
END
GO

-- Posts the persons' opening balances of the work table as lines of the opening voucher (noe 10,
-- first day of the year): debtors on the receivables account, creditors on the payables account
-- (the moein accounts of classes 1 and 2 most used with persons; the gold account of
-- options.kod_bes_bed_tala for gold). The balancing line is made by update_asnad_avaldoreh_bank.
IF OBJECT_ID(N'dbo.aval_doreh_insert_sayer_mandehha') IS NOT NULL DROP PROCEDURE dbo.aval_doreh_insert_sayer_mandehha
GO
CREATE PROCEDURE dbo.aval_doreh_insert_sayer_mandehha
AS
BEGIN
    SET NOCOUNT ON
    IF OBJECT_ID(N'dbo._avaldoreh_ashkhas_and_sayer', N'U') IS NULL RETURN
    DECLARE @sal nvarchar(10) = dbo.sal_jari_user()
    DECLARE @tarikh nvarchar(10) = (SELECT MIN(tarikh) FROM dbo.hesab_asnad_auto WHERE noe = 10 AND CONVERT(nvarchar(10), bayegani) = @sal)
    IF @tarikh IS NULL SET @tarikh = @sal + N'/' + ISNULL((SELECT TOP (1) sal_shoroe FROM dbo.options), N'01/01')
    DECLARE @moi_bed nvarchar(20), @moi_bes nvarchar(20), @moi_tala nvarchar(20)
    SELECT TOP (1) @moi_bed = h.moi_id FROM dbo.hesab_asnad_auto h INNER JOIN dbo.ashkhas a ON a.id = h.tafzil_1
    WHERE LEFT(h.moi_id, 1) = '1' GROUP BY h.moi_id ORDER BY COUNT(*) DESC
    SELECT TOP (1) @moi_bes = h.moi_id FROM dbo.hesab_asnad_auto h INNER JOIN dbo.ashkhas a ON a.id = h.tafzil_1
    WHERE LEFT(h.moi_id, 1) = '2' GROUP BY h.moi_id ORDER BY COUNT(*) DESC
    IF @moi_bed IS NULL SELECT TOP (1) @moi_bed = id FROM dbo.hesab_moi WHERE LEFT(id, 1) = '1' ORDER BY id
    IF @moi_bes IS NULL SELECT TOP (1) @moi_bes = id FROM dbo.hesab_moi WHERE LEFT(id, 1) = '2' ORDER BY id
    SELECT TOP (1) @moi_tala = id FROM dbo.hesab_moi
    WHERE sanad_auto = ISNULL((SELECT TOP (1) kod_bes_bed_tala FROM dbo.options), 339)

    -- earlier lines of persons in the opening voucher are replaced
    DELETE FROM dbo.hesab_asnad_auto
    WHERE noe = 10 AND CONVERT(nvarchar(10), bayegani) = @sal AND ISNULL(atf, 0) = 10
      AND tafzil_1 IN (SELECT id FROM dbo._avaldoreh_ashkhas_and_sayer)

    INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, sharh, debit, credit, vazn, bayegani, sabt, atf)
    SELECT @tarikh, 1, N'1', CASE WHEN w.bed_bes > 0 THEN @moi_bed ELSE @moi_bes END, w.id, 0, 0, 10,
           N'مانده اول دوره ' + ISNULL(w.name, N''),
           CASE WHEN w.bed_bes > 0 THEN w.bed_bes ELSE 0 END, CASE WHEN w.bed_bes < 0 THEN -w.bed_bes ELSE 0 END,
           0, @sal, 1, 10
    FROM dbo._avaldoreh_ashkhas_and_sayer w
    WHERE ISNULL(w.bed_bes, 0) <> 0

    IF @moi_tala IS NOT NULL
        INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, sharh, debit, credit, vazn, bayegani, sabt, atf)
        SELECT @tarikh, 1, N'1', @moi_tala, w.id, 0, 0, 10, N'مانده طلائی اول دوره ' + ISNULL(w.name, N''),
               0, 0, w.bed_bes_tala_soot, @sal, 1, 10
        FROM dbo._avaldoreh_ashkhas_and_sayer w
        WHERE ISNULL(w.bed_bes_tala_soot, 0) <> 0
END
GO

-- Production cost work tables of a year:
-- __temp_tolid_hazineh: production overhead lines (moein with sanad_auto 700) by cost code
--   (tafzil_1) and target (tafzil_2): noe 2 one product, 3 a product group (tafzil tepe 6), 4 all.
-- __temp_tolid_hazineh_kol: cost shares (zarib_hazineh_in_kala) per product batch with the
--   batch's date range from tolid_part.
IF OBJECT_ID(N'dbo.sakht_table_mohasebat_tolid_ght') IS NOT NULL DROP PROCEDURE dbo.sakht_table_mohasebat_tolid_ght
GO
CREATE PROCEDURE dbo.sakht_table_mohasebat_tolid_ght @sal nvarchar(10), @noe int = 0
AS
BEGIN
    SET NOCOUNT ON
    IF OBJECT_ID(N'dbo.__temp_tolid_hazineh', N'U') IS NOT NULL DROP TABLE dbo.__temp_tolid_hazineh
    IF OBJECT_ID(N'dbo.__temp_tolid_hazineh_kol', N'U') IS NOT NULL DROP TABLE dbo.__temp_tolid_hazineh_kol
    DECLARE @moi nvarchar(20) = (SELECT TOP (1) id FROM dbo.hesab_moi WHERE sanad_auto = 700)

    SELECT h.tarikh, h.tafzil_1, CONVERT(nvarchar(50), h.tafzil_2) AS full_kod,
           CASE WHEN CONVERT(nvarchar(50), h.tafzil_2) = N'3' THEN 4
                WHEN h.tafzil_2 IN (SELECT id FROM dbo.tafzil WHERE tepe = 6) THEN 3
                ELSE 2 END AS noe,
           SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) AS ril
    INTO dbo.__temp_tolid_hazineh
    FROM dbo.hesab_asnad_auto h
    WHERE CONVERT(nvarchar(10), h.bayegani) = @sal AND h.moi_id = @moi AND ISNULL(h.tafzil_1, 0) <> 3
      AND (CONVERT(nvarchar(50), h.tafzil_2) > N'777777' OR CONVERT(nvarchar(50), h.tafzil_2) = N'3'
           OR h.tafzil_2 IN (SELECT id FROM dbo.tafzil WHERE tepe = 6))
    GROUP BY h.tarikh, h.tafzil_1, h.tafzil_2

    SELECT ROW_NUMBER() OVER (ORDER BY z.kod_kala, z.party, z.kod_hazineh) AS id,
           z.kod_hazineh, z.kod_kala, z.party, p.tarikh_az, p.tarikh_ta,
           CASE WHEN ISNULL(z.zarib_hazineh, 0) = 99999 THEN 0 ELSE ISNULL(z.zarib_hazineh, 0) END AS zarib_hazineh
    INTO dbo.__temp_tolid_hazineh_kol
    FROM dbo.zarib_hazineh_in_kala z
    INNER JOIN dbo.tolid_part p ON p.kod_kala_tolidi = z.kod_kala AND ISNULL(p.name_party, N'') = ISNULL(z.party, N'')
                               AND CONVERT(nvarchar(10), p.bayegani) = @sal
    WHERE CONVERT(nvarchar(10), z.bayegani) = @sal
      AND (ISNULL(@noe, 0) = 0 OR ISNULL(p.tolid_id, 0) = 0)
END
GO

-- Pivot of production batches by cost (columns named after the cost codes' names, tafzil tepe 5):
-- @ril 1 = the rial share of each cost, 0 = the share factors as entered.
IF OBJECT_ID(N'dbo.sakht_table_hazineh_in_kala') IS NOT NULL DROP PROCEDURE dbo.sakht_table_hazineh_in_kala
GO
CREATE PROCEDURE dbo.sakht_table_hazineh_in_kala @sal nvarchar(10), @ril int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @jadval sysname = CASE WHEN @ril = 1 THEN N'_temp_ril_hazineh_in_kala' ELSE N'_temp_zarib_hazineh_in_kala' END
    DECLARE @sql nvarchar(max), @cols nvarchar(max)
    IF OBJECT_ID(N'dbo.' + @jadval, N'U') IS NOT NULL
    BEGIN
        SET @sql = N'DROP TABLE dbo.' + QUOTENAME(@jadval)
        EXEC sp_executesql @sql
    END
    IF @ril = 1 EXEC dbo.sakht_table_mohasebat_tolid_ght @sal, 0

    -- values: factor, or the cost's rial amount split by the factors of the batches it reaches
    CREATE TABLE #v (kod_kala nvarchar(50), party nvarchar(100), name_hazineh nvarchar(200), meghdar float)
    IF @ril = 1
        INSERT INTO #v
        SELECT k.kod_kala, k.party, MAX(t.name),
               SUM(CASE WHEN j.jam_zarib > 0 THEN h.ril * k.zarib_hazineh / j.jam_zarib ELSE 0 END)
        FROM dbo.__temp_tolid_hazineh_kol k
        INNER JOIN dbo.__temp_tolid_hazineh h ON h.tafzil_1 = k.kod_hazineh
              AND h.tarikh BETWEEN ISNULL(k.tarikh_az, N'') AND ISNULL(NULLIF(k.tarikh_ta, N''), N'9999/99/99')
              AND (h.noe = 4 OR (h.noe = 2 AND h.full_kod = k.kod_kala) OR (h.noe = 3 AND LEFT(k.kod_kala, 3) = LEFT(h.full_kod, 3)))
        CROSS APPLY (SELECT SUM(k2.zarib_hazineh) AS jam_zarib FROM dbo.__temp_tolid_hazineh_kol k2
                     WHERE k2.kod_hazineh = k.kod_hazineh
                       AND h.tarikh BETWEEN ISNULL(k2.tarikh_az, N'') AND ISNULL(NULLIF(k2.tarikh_ta, N''), N'9999/99/99')
                       AND (h.noe = 4 OR (h.noe = 2 AND h.full_kod = k2.kod_kala) OR (h.noe = 3 AND LEFT(k2.kod_kala, 3) = LEFT(h.full_kod, 3)))) j
        LEFT OUTER JOIN dbo.tafzil t ON t.id = k.kod_hazineh
        GROUP BY k.kod_kala, k.party, k.kod_hazineh
    ELSE
        INSERT INTO #v
        SELECT z.kod_kala, z.party, MAX(t.name), SUM(CASE WHEN ISNULL(z.zarib_hazineh, 0) = 99999 THEN 0 ELSE ISNULL(z.zarib_hazineh, 0) END)
        FROM dbo.zarib_hazineh_in_kala z LEFT OUTER JOIN dbo.tafzil t ON t.id = z.kod_hazineh
        WHERE CONVERT(nvarchar(10), z.bayegani) = @sal
        GROUP BY z.kod_kala, z.party, z.kod_hazineh

    DELETE FROM #v WHERE name_hazineh IS NULL
    SELECT @cols = STUFF((SELECT N',' + QUOTENAME(name_hazineh)
                          FROM (SELECT DISTINCT name_hazineh FROM #v) c ORDER BY name_hazineh
                          FOR XML PATH(''), TYPE).value('.', 'nvarchar(max)'), 1, 1, N'')

    IF @cols IS NULL
        SET @sql = N'SELECT p.kod_kala_tolidi AS kod_kala, k.name AS [نام کالای تولیدی], p.name_party AS [پارتی / سری تولید]
                     INTO dbo.' + QUOTENAME(@jadval) + N' FROM dbo.tolid_part p LEFT OUTER JOIN dbo.kala k ON k.full_kod = p.kod_kala_tolidi
                     WHERE CONVERT(nvarchar(10), p.bayegani) = @sal'
    ELSE
        SET @sql = N'SELECT pv.kod_kala, k.name AS [نام کالای تولیدی], pv.party AS [پارتی / سری تولید], ' + @cols + N'
                     INTO dbo.' + QUOTENAME(@jadval) + N'
                     FROM (SELECT kod_kala, party, name_hazineh, meghdar FROM #v) s
                     PIVOT (SUM(meghdar) FOR name_hazineh IN (' + @cols + N')) pv
                     LEFT OUTER JOIN dbo.kala k ON k.full_kod = pv.kod_kala'
    EXEC sp_executesql @sql, N'@sal nvarchar(10)', @sal = @sal
END
GO

IF OBJECT_ID(N'dbo.sakht_table_ril_hazineh_in_kala') IS NOT NULL DROP PROCEDURE dbo.sakht_table_ril_hazineh_in_kala
GO
CREATE PROCEDURE dbo.sakht_table_ril_hazineh_in_kala @sal nvarchar(10)
AS
    EXEC dbo.sakht_table_hazineh_in_kala @sal, 1
GO

IF OBJECT_ID(N'dbo.sakht_table_zarib_hazineh_in_kala') IS NOT NULL DROP PROCEDURE dbo.sakht_table_zarib_hazineh_in_kala
GO
CREATE PROCEDURE dbo.sakht_table_zarib_hazineh_in_kala @sal nvarchar(10)
AS
    EXEC dbo.sakht_table_hazineh_in_kala @sal, 0
GO

-- Quick-add of a person from a lookup: @id -1 takes the next free code (persons and detail
-- accounts share the code range); a name that already exists is not added again.
IF OBJECT_ID(N'dbo.tafzil_insert') IS NOT NULL DROP PROCEDURE dbo.tafzil_insert
GO
CREATE PROCEDURE dbo.tafzil_insert @id int, @name nvarchar(250), @noe int
AS
BEGIN
    SET NOCOUNT ON
    IF ISNULL(LTRIM(RTRIM(@name)), N'') = N'' OR EXISTS (SELECT 1 FROM dbo.ashkhas WHERE name = @name) RETURN
    IF ISNULL(@id, -1) <= 0
        SELECT @id = 1 + (SELECT MAX(m) FROM (SELECT ISNULL(MAX(id), 0) AS m FROM dbo.ashkhas
                                              UNION ALL SELECT ISNULL(MAX(id), 0) FROM dbo.tafzil) x)
    INSERT INTO dbo.ashkhas (id, name, noe) VALUES (@id, @name, @noe)
END
GO

-- Partners' share table @shomareh with the partners' names.
IF OBJECT_ID(N'dbo.sharik_jadval_shomareh') IS NOT NULL DROP FUNCTION dbo.sharik_jadval_shomareh
GO
CREATE FUNCTION dbo.sharik_jadval_shomareh(@shomareh nvarchar(20))
RETURNS TABLE
AS
RETURN
SELECT j.id, j.shomareh, j.kod_sahamdar, COALESCE(a.name, t.name) AS name, j.sahm_sahamdar, j.sharh_jadval
FROM dbo.sharik_jadval j
LEFT OUTER JOIN dbo.ashkhas a ON a.id = j.kod_sahamdar
LEFT OUTER JOIN dbo.tafzil t ON t.id = j.kod_sahamdar
WHERE CONVERT(nvarchar(20), j.shomareh) = @shomareh
GO
