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

-- Production cost work tables of a year (the production screen reads them):
-- __temp_tolid_hazineh: production overhead lines (moein with sanad_auto 700) by date, cost code
--   (tafzil_1) and target (full_kod = tafzil_2): noe 2 one product, 3 a product group (tafzil
--   tepe 6), 4 all.
-- __temp_tolid_hazineh_kol: one row per share factor (zarib_hazineh_in_kala) of a batch with the
--   batch's date range and quantity (tolid_part) and the cost it receives (dbo.sahm_hazineh_tolid)
--   split into direct (noe 2), group (noe 3) and general (noe 4) costs. @noe 1 = batches still
--   in production only.
IF OBJECT_ID(N'dbo.sakht_table_mohasebat_tolid_ght') IS NOT NULL DROP PROCEDURE dbo.sakht_table_mohasebat_tolid_ght
GO
CREATE PROCEDURE dbo.sakht_table_mohasebat_tolid_ght @sal nvarchar(10), @noe int = 0
AS
BEGIN
    SET NOCOUNT ON
    IF OBJECT_ID(N'dbo.__temp_tolid_hazineh', N'U') IS NOT NULL DROP TABLE dbo.__temp_tolid_hazineh
    IF OBJECT_ID(N'dbo.__temp_tolid_hazineh_kol', N'U') IS NOT NULL DROP TABLE dbo.__temp_tolid_hazineh_kol
    DECLARE @moi int = (SELECT TOP (1) id FROM dbo.hesab_moi WHERE sanad_auto = 700)

    SELECT h.tarikh, h.tafzil_1, CONVERT(nvarchar(50), h.tafzil_2) AS full_kod,
           CASE WHEN CONVERT(nvarchar(50), h.tafzil_2) = N'3' THEN 4
                WHEN h.tafzil_2 IN (SELECT id FROM dbo.tafzil WHERE tepe = 6) THEN 3
                ELSE 2 END AS noe,
           SUM(ISNULL(h.debit, 0) - ISNULL(h.credit, 0)) AS ril
    INTO dbo.__temp_tolid_hazineh
    FROM dbo.hesab_asnad_auto h
    WHERE CONVERT(nvarchar(10), h.bayegani) = @sal AND h.moi_id = @moi AND ISNULL(h.tafzil_1, 0) <> 3
      AND ISNULL(h.noe, 0) <> 10
      AND (CONVERT(nvarchar(50), h.tafzil_2) > N'777777' OR CONVERT(nvarchar(50), h.tafzil_2) = N'3'
           OR h.tafzil_2 IN (SELECT id FROM dbo.tafzil WHERE tepe = 6))
    GROUP BY h.tarikh, h.tafzil_1, h.tafzil_2

    SELECT ROW_NUMBER() OVER (ORDER BY z.kod_kala, z.party, z.kod_hazineh) AS id,
           z.kod_hazineh, z.kod_kala, z.party, p.tarikh_az, p.tarikh_ta, ISNULL(p.tedad_tolid, 0) AS tedad_tolid,
           CASE WHEN ISNULL(z.zarib_hazineh, 0) = 99999 THEN 0 ELSE ISNULL(z.zarib_hazineh, 0) END AS zarib_hazineh,
           ISNULL(s.mostaghim, 0) AS hazineh_mostaghim, ISNULL(s.takmili, 0) AS hazineh_takmili, ISNULL(s.omomi, 0) AS hazineh_omomi
    INTO dbo.__temp_tolid_hazineh_kol
    FROM dbo.zarib_hazineh_in_kala z
    INNER JOIN dbo.tolid_part p ON p.kod_kala_tolidi = z.kod_kala AND ISNULL(p.name_party, N'') = ISNULL(z.party, N'')
                               AND CONVERT(nvarchar(10), p.bayegani) = @sal
    LEFT OUTER JOIN (SELECT kod_kala, party, kod_hazineh,
                            SUM(CASE WHEN noe = 2 THEN ril_hazineh ELSE 0 END) AS mostaghim,
                            SUM(CASE WHEN noe = 3 THEN ril_hazineh ELSE 0 END) AS takmili,
                            SUM(CASE WHEN noe = 4 THEN ril_hazineh ELSE 0 END) AS omomi
                     FROM dbo.sahm_hazineh_tolid(@sal)
                     GROUP BY kod_kala, party, kod_hazineh) s
        ON s.kod_kala = z.kod_kala AND ISNULL(s.party, N'') = ISNULL(z.party, N'') AND s.kod_hazineh = z.kod_hazineh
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

-- Partners' work tables, rebuilt by the task script sharik (mohasebeh_sharik); created empty
-- here so that the partner reports open before the first calculation.
IF OBJECT_ID(N'dbo._sod_zian_kala', N'U') IS NULL
CREATE TABLE dbo._sod_zian_kala (
    row bigint NULL, id_gharardad int NULL, shomareh_jadval int NULL, darsad_sahm float NULL,
    kod_anbar int NULL, kod_kala nvarchar(16) NULL, tarikh nvarchar(10) NULL,
    ril_sader money NULL, ril_frosh money NULL, sod_nakhales money NULL, sahm_hazineh money NULL, sod_zian_khales money NULL)
GO
IF OBJECT_ID(N'dbo._gardesh_sarmayeh', N'U') IS NULL
CREATE TABLE dbo._gardesh_sarmayeh (
    tafzil_1 int NULL, tafzil_1_name nvarchar(200) NULL, tarikh nvarchar(10) NULL,
    debit money NULL, credit money NULL, roz int NULL, gardesh money NULL)
GO
IF OBJECT_ID(N'dbo._gardesh_sarmayeh_kol', N'U') IS NULL
CREATE TABLE dbo._gardesh_sarmayeh_kol (
    tafzil_1 int NULL, tafzil_1_name nvarchar(200) NULL, gardesh_sarmayeh_kol money NULL, mian_sarmayeh_doreh money NULL)
GO
IF OBJECT_ID(N'dbo._sood_zian', N'U') IS NULL
CREATE TABLE dbo._sood_zian (
    name nvarchar(200) NULL, shomareh int NULL, sharh_jadval nvarchar(200) NULL, sahm_sood money NULL, kod_sahamdar int NULL)
GO

-- Closes a production batch (product @kod_kala, batch @party) before its goods are received:
-- its current cost shares (dbo.sahm_hazineh_kalay_tolidi_dar_jarian) are stored in
-- tolid_hazineh under a new batch id, which goes to tolid_part.tolid_id, with the direct costs
-- (noe 2) as hazineh_kar and the shared ones as hazineh_sarbar. The only caller passes @noe 0.
IF OBJECT_ID(N'dbo.tolid_sahm_hazineh_kalay_tolidi') IS NOT NULL DROP PROCEDURE dbo.tolid_sahm_hazineh_kalay_tolidi
GO
CREATE PROCEDURE dbo.tolid_sahm_hazineh_kalay_tolidi @sal nvarchar(10), @noe int, @kod_kala nvarchar(50), @party nvarchar(100)
AS
BEGIN
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM dbo.tolid_part WHERE CONVERT(nvarchar(10), bayegani) = @sal AND kod_kala_tolidi = @kod_kala
                                                  AND ISNULL(name_party, N'') = ISNULL(@party, N'') AND ISNULL(tolid_id, 0) = 0)
        RETURN
    BEGIN TRANSACTION
    -- 1 is the "in progress" marker of the report, so ids start at 2
    DECLARE @id int = 1 + (SELECT MAX(m) FROM (SELECT ISNULL(MAX(tolid_id), 1) AS m FROM dbo.tolid_part
                                               UNION ALL SELECT ISNULL(MAX(id_tolid), 1) FROM dbo.tolid_hazineh) x)
    INSERT INTO dbo.tolid_hazineh (id_tolid, kod_kala, party, kod_hazineh, kod_tafzil, noe, ril_hazineh, shomareh_sanad, tarikh_sanad, bayegani)
    SELECT @id, kod_kala, party, kod_hazineh, kod_tafzil, noe, ril_hazineh, shomareh_sanad, tarikh_sanad, @sal
    FROM dbo.sahm_hazineh_kalay_tolidi_dar_jarian(@sal, @kod_kala, @party)
    WHERE ril_hazineh <> 0
    UPDATE dbo.tolid_part
    SET tolid_id = @id,
        hazineh_kar = ISNULL((SELECT SUM(ril_hazineh) FROM dbo.tolid_hazineh WHERE id_tolid = @id AND noe = 2), 0),
        hazineh_sarbar = ISNULL((SELECT SUM(ril_hazineh) FROM dbo.tolid_hazineh WHERE id_tolid = @id AND noe IN (3, 4)), 0)
    WHERE CONVERT(nvarchar(10), bayegani) = @sal AND kod_kala_tolidi = @kod_kala
      AND ISNULL(name_party, N'') = ISNULL(@party, N'') AND ISNULL(tolid_id, 0) = 0
    COMMIT TRANSACTION
END
GO

-- Investment pool valuation (bors screen): from @tarikh on, each valuation (bors.sarmayeh) is
-- compared with the investors' capital on that date (persons with noe 4: credit - debit on the
-- debtors/creditors accounts, sanad_auto 23902/339, opening vouchers left out); the difference is
-- shared among the investors by their capital and posted as an adjustment voucher (atf '9899',
-- id_other 13): investors on the creditors account, the other side on the broker @kargozar
-- (debtors account) or, without a broker, on other income (sanad_auto 629).
IF OBJECT_ID(N'dbo.bors_update') IS NOT NULL DROP PROCEDURE dbo.bors_update
GO
CREATE PROCEDURE dbo.bors_update @tarikh nvarchar(10), @kargozar nvarchar(20), @id_user int
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @moi_sarmayeh nvarchar(20) = dbo.moein_auto(339)
    DECLARE @moi_moghabel nvarchar(20) = CASE WHEN ISNULL(@kargozar, N'') <> N'' THEN dbo.moein_auto(23902) ELSE dbo.moein_auto(629) END
    DECLARE @tafzil_moghabel int = CASE WHEN ISNULL(@kargozar, N'') <> N'' THEN TRY_CONVERT(int, @kargozar) ELSE 0 END
    DELETE FROM dbo.hesab_asnad_auto WHERE atf = N'9899' AND id_other = 13 AND tarikh >= ISNULL(@tarikh, N'')
    IF @moi_sarmayeh IS NULL OR @moi_moghabel IS NULL RETURN

    DECLARE @d nvarchar(10), @sarmayeh float, @kol float, @sood float, @sal nvarchar(4), @sh int
    DECLARE cur CURSOR LOCAL FAST_FORWARD FOR
        SELECT b.tarikh, b.sarmayeh FROM dbo.bors b
        WHERE b.tarikh >= ISNULL(@tarikh, N'') AND b.id = (SELECT MAX(b2.id) FROM dbo.bors b2 WHERE b2.tarikh = b.tarikh)
        ORDER BY b.tarikh
    OPEN cur
    FETCH NEXT FROM cur INTO @d, @sarmayeh
    WHILE @@FETCH_STATUS = 0
    BEGIN
        DECLARE @m TABLE (kod int PRIMARY KEY, mandeh float)
        DELETE FROM @m
        INSERT INTO @m
        SELECT h.tafzil_1, SUM(ISNULL(h.credit, 0) - ISNULL(h.debit, 0))
        FROM dbo.hesab_asnad_auto h INNER JOIN dbo.ashkhas a ON a.id = h.tafzil_1
        WHERE a.noe = 4 AND h.tarikh <= @d AND ISNULL(h.noe, 0) <> 10
          AND h.moi_id IN (SELECT id FROM dbo.hesab_moi WHERE sanad_auto IN (23902, 339))
        GROUP BY h.tafzil_1
        HAVING SUM(ISNULL(h.credit, 0) - ISNULL(h.debit, 0)) > 0
        SET @kol = (SELECT SUM(mandeh) FROM @m)
        SET @sood = ROUND(ISNULL(@sarmayeh, 0) - ISNULL(@kol, 0), 0)
        IF ISNULL(@kol, 0) > 0 AND @sood <> 0
        BEGIN
            SET @sal = dbo.sal_mali(@d)
            SET @sh = 1 + ISNULL((SELECT MAX(shomareh) FROM dbo.hesab_asnad_auto WHERE CONVERT(nvarchar(4), bayegani) = @sal), 0)
            INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, sharh,
                                              debit, credit, bayegani, atf, id_other, kod_hesabdar, sabt)
            SELECT @d, @sh, @sh, @moi_sarmayeh, m.kod, 0, 0, 0, N'تعدیل سود و زیان سرمایه تا تاریخ ' + @d,
                   CASE WHEN @sood < 0 THEN ROUND(-@sood * m.mandeh / @kol, 0) ELSE 0 END,
                   CASE WHEN @sood > 0 THEN ROUND(@sood * m.mandeh / @kol, 0) ELSE 0 END,
                   @sal, N'9899', 13, @id_user, 1
            FROM @m m
            -- the other side takes the sum of the rounded shares so that the voucher balances
            INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, sharh,
                                              debit, credit, bayegani, atf, id_other, kod_hesabdar, sabt)
            SELECT @d, @sh, @sh, @moi_moghabel, ISNULL(@tafzil_moghabel, 0), 0, 0, 0, N'تعدیل سود و زیان سرمایه تا تاریخ ' + @d,
                   SUM(ISNULL(credit, 0)), SUM(ISNULL(debit, 0)), @sal, N'9899', 13, @id_user, 1
            FROM dbo.hesab_asnad_auto
            WHERE atf = N'9899' AND id_other = 13 AND tarikh = @d AND shomareh = @sh
        END
        FETCH NEXT FROM cur INTO @d, @sarmayeh
    END
    CLOSE cur
    DEALLOCATE cur
END
GO

-- Moves an item to another group/category (taghir_groh_dasteh_kala): the item code full_kod is
-- group (3) + category (3) + item number; the new code keeps the item number unless it is taken,
-- then takes the next free number there. Every table that holds the code follows.
IF OBJECT_ID(N'dbo.taghir_groh_dasteh') IS NOT NULL DROP PROCEDURE dbo.taghir_groh_dasteh
GO
CREATE PROCEDURE dbo.taghir_groh_dasteh @full_kod nvarchar(16), @groh nvarchar(10), @dasteh nvarchar(10)
AS
BEGIN
    SET NOCOUNT ON
    IF NOT EXISTS (SELECT 1 FROM dbo.kala WHERE full_kod = @full_kod) OR TRY_CONVERT(int, @groh) IS NULL OR TRY_CONVERT(int, @dasteh) IS NULL RETURN
    DECLARE @pish nvarchar(6) = RIGHT(N'000' + CONVERT(nvarchar(10), TRY_CONVERT(int, @groh)), 3) + RIGHT(N'000' + CONVERT(nvarchar(10), TRY_CONVERT(int, @dasteh)), 3)
    DECLARE @shomareh nvarchar(10) = SUBSTRING(@full_kod, 7, 10)
    IF LEFT(@full_kod, 6) = @pish RETURN
    DECLARE @jadid nvarchar(16) = @pish + @shomareh
    IF EXISTS (SELECT 1 FROM dbo.kala WHERE full_kod = @jadid)
    BEGIN
        SET @shomareh = RIGHT(REPLICATE(N'0', LEN(@shomareh)) + CONVERT(nvarchar(10),
                        1 + ISNULL((SELECT MAX(TRY_CONVERT(int, SUBSTRING(full_kod, 7, 10))) FROM dbo.kala WHERE LEFT(full_kod, 6) = @pish), 0)), LEN(@shomareh))
        SET @jadid = @pish + @shomareh
        IF EXISTS (SELECT 1 FROM dbo.kala WHERE full_kod = @jadid) RETURN
    END
    BEGIN TRANSACTION
    UPDATE dbo.kala SET full_kod = @jadid, groh_kala_id = TRY_CONVERT(int, @groh), dasteh_kala_id = TRY_CONVERT(int, @dasteh),
                        kala_id = ISNULL(TRY_CONVERT(int, @shomareh), kala_id)
    WHERE full_kod = @full_kod
    UPDATE dbo.kharid SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.frosh SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.tabdili SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.tabdili SET kod_tabdili = @jadid WHERE kod_tabdili = @full_kod
    UPDATE dbo.tabdili_tolid SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.tabdili_tolid SET kod_tabdili = @jadid WHERE kod_tabdili = @full_kod
    UPDATE dbo.tolid_part SET kod_kala_tolidi = @jadid WHERE kod_kala_tolidi = @full_kod
    UPDATE dbo.tolid_hazineh SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.zarib_hazineh_in_kala SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.kala_new_barcode SET full_kod = @jadid WHERE full_kod = @full_kod
    UPDATE dbo.kala_sayer SET full_kod = @jadid WHERE full_kod = @full_kod
    UPDATE dbo.kala_fehrest SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.kontrol_projeh SET kod_kala = @jadid WHERE kod_kala = @full_kod
    UPDATE dbo.afzodani_kharid_frosh SET full_kod = @jadid WHERE full_kod = @full_kod
    COMMIT TRANSACTION
END
GO

-- Moves sale invoice @shomareh of year @sal from date @tarikh_ghadim to @tarikh_jadid, with its
-- voucher lines (noe 2 and 88), the receipts recorded for it on the same day and its orders.
-- Refused (message) when that number already exists on the new date.
IF OBJECT_ID(N'dbo.taghir_tarikh_frosh') IS NOT NULL DROP PROCEDURE dbo.taghir_tarikh_frosh
GO
CREATE PROCEDURE dbo.taghir_tarikh_frosh @sal nvarchar(10), @shomareh nvarchar(20), @tarikh_ghadim nvarchar(10), @tarikh_jadid nvarchar(10)
AS
BEGIN
    SET NOCOUNT ON
    IF ISNULL(@tarikh_jadid, N'') NOT LIKE N'[1-9][0-9][0-9][0-9]/[0-1][0-9]/[0-3][0-9]' OR @tarikh_jadid = @tarikh_ghadim RETURN
    IF EXISTS (SELECT 1 FROM dbo.frosh WHERE CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh AND tarikh_frosh = @tarikh_jadid
                                         AND CONVERT(nvarchar(10), bayegani) = @sal)
    BEGIN
        RAISERROR (N'فاکتوری با این شماره در تاریخ جدید وجود دارد', 16, 1)
        RETURN
    END
    BEGIN TRANSACTION
    UPDATE dbo.frosh SET tarikh_frosh = @tarikh_jadid
    WHERE CONVERT(nvarchar(20), frosh_shomareh_factor) = @shomareh AND tarikh_frosh = @tarikh_ghadim AND CONVERT(nvarchar(10), bayegani) = @sal
    UPDATE dbo.hesab_asnad_auto SET tarikh = CASE WHEN tarikh = @tarikh_ghadim THEN @tarikh_jadid ELSE tarikh END, tarikh_factor = @tarikh_jadid
    WHERE noe IN (2, 88) AND CONVERT(nvarchar(20), shomareh_factor) = @shomareh AND tarikh_factor = @tarikh_ghadim
      AND CONVERT(nvarchar(10), bayegani) = @sal
    UPDATE dbo.daryaft SET tarikh = CASE WHEN tarikh = @tarikh_ghadim THEN @tarikh_jadid ELSE tarikh END,
                           tarikh_ghabz_daryaft = CASE WHEN tarikh_ghabz_daryaft = @tarikh_ghadim THEN @tarikh_jadid ELSE tarikh_ghabz_daryaft END
    WHERE CONVERT(nvarchar(20), shomareh_frosh) = @shomareh AND CONVERT(nvarchar(10), bayegani) = @sal
      AND (tarikh = @tarikh_ghadim OR tarikh_ghabz_daryaft = @tarikh_ghadim)
    UPDATE dbo.sefaresh SET tarikh_frosh = @tarikh_jadid
    WHERE CONVERT(nvarchar(20), shomareh_frosh) = @shomareh AND tarikh_frosh = @tarikh_ghadim AND CONVERT(nvarchar(10), bayegani) = @sal
    COMMIT TRANSACTION
    -- voucher numbers follow the dates
    EXEC dbo.asnad_shomareh_sanad_update 1
    -- the invoice keeps its number; the caller shows it
    SELECT @shomareh
END
GO

-- Costs of a purchase paid to others (commission, freight, ...; kharid_porsant_hagholamal):
-- a credit line for the payee in the purchase voucher (cash account when the payee is the
-- cash box, i.e. the user @id_user; otherwise creditors), tied to the invoice by atf; the
-- invoice's goods lines (arzesh_kol, sahm_digaran) and its stock debit lines grow by the amount
-- pro rata (the screen's delete undoes exactly this).
IF OBJECT_ID(N'dbo.kharid_porsant_ezafeh') IS NOT NULL DROP PROCEDURE dbo.kharid_porsant_ezafeh
GO
CREATE PROCEDURE dbo.kharid_porsant_ezafeh @shomareh int, @shomareh_sanad nvarchar(20), @tarikh nvarchar(10), @id_ashkhas int,
                                           @id_tarafemo int, @ril float, @sharh nvarchar(500), @id_user int
AS
BEGIN
    SET NOCOUNT ON
    IF ISNULL(@ril, 0) <= 0 RETURN
    DECLARE @sal nvarchar(4), @anbar int, @jam float
    SELECT @sal = MAX(CONVERT(nvarchar(4), bayegani)), @anbar = MAX(kod_anbar), @jam = SUM(ISNULL(arzesh_kol, 0))
    FROM dbo.kharid
    WHERE shomareh_factor = @shomareh AND tarikh = @tarikh AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3) AND ISNULL(tolidi, 0) = 0
    IF @sal IS NULL RETURN
    DECLARE @sh int = (SELECT TOP (1) shomareh_update FROM dbo.hesab_asnad_auto
                       WHERE noe = 1 AND tarikh_factor = @tarikh AND shomareh_factor = @shomareh AND CONVERT(nvarchar(4), bayegani) = @sal)
    IF @sh IS NULL SET @sh = TRY_CONVERT(int, @shomareh_sanad)
    IF @sh IS NULL EXEC dbo.shomareh_sanad_sanad_jadid @sal, @sh OUTPUT
    DECLARE @moi_anbar nvarchar(20) = dbo.moein_auto(224)
    DECLARE @moi nvarchar(20) = CASE WHEN @id_tarafemo = @id_user THEN dbo.moein_auto(240) ELSE dbo.moein_auto(339) END
    IF @moi IS NULL OR @moi_anbar IS NULL RETURN

    BEGIN TRANSACTION
    INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor,
                                      tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani, atf)
    VALUES (@tarikh, @sh, @sh, @moi, @id_tarafemo, 0, 0, 1, @shomareh, @tarikh, @id_user, 1, @sharh, 0, @ril, @sal,
            CONVERT(nvarchar(20), @shomareh))

    IF ISNULL(@jam, 0) <> 0
    BEGIN
        UPDATE dbo.kharid
        SET arzesh_kol = ROUND(ISNULL(arzesh_kol, 0) + @ril * ISNULL(arzesh_kol, 0) / @jam, 0),
            sahm_digaran = ISNULL(sahm_digaran, 0) + ROUND(@ril * ISNULL(arzesh_kol, 0) / @jam, 0),
            sabt_hesabdari = 1
        WHERE shomareh_factor = @shomareh AND tarikh = @tarikh AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3) AND ISNULL(tolidi, 0) = 0
        -- rounding remainder on one line
        UPDATE TOP (1) dbo.kharid
        SET arzesh_kol = arzesh_kol + (@jam + @ril - x.jam_now), sahm_digaran = sahm_digaran + (@jam + @ril - x.jam_now)
        FROM (SELECT SUM(ISNULL(arzesh_kol, 0)) AS jam_now FROM dbo.kharid
              WHERE shomareh_factor = @shomareh AND tarikh = @tarikh AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3) AND ISNULL(tolidi, 0) = 0) x
        WHERE shomareh_factor = @shomareh AND tarikh = @tarikh AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3) AND ISNULL(tolidi, 0) = 0
    END

    DECLARE @bed float = (SELECT SUM(ISNULL(debit, 0)) FROM dbo.hesab_asnad_auto
                          WHERE noe = 1 AND moi_id = @moi_anbar AND tarikh_factor = @tarikh AND shomareh_factor = @shomareh
                            AND CONVERT(nvarchar(4), bayegani) = @sal AND ISNULL(debit, 0) > 0)
    IF ISNULL(@bed, 0) > 0
        UPDATE dbo.hesab_asnad_auto SET debit = debit + @ril * debit / @bed
        WHERE noe = 1 AND moi_id = @moi_anbar AND tarikh_factor = @tarikh AND shomareh_factor = @shomareh
          AND CONVERT(nvarchar(4), bayegani) = @sal AND ISNULL(debit, 0) > 0
    ELSE
        INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, moi_id, tafzil_1, tafzil_2, tafzil_3, noe, shomareh_factor,
                                          tarikh_factor, kod_hesabdar, sabt, sharh, debit, credit, bayegani)
        VALUES (@tarikh, @sh, @sh, @moi_anbar, ISNULL(@anbar, 0), 0, 0, 1, @shomareh, @tarikh, @id_user, 1, @sharh, @ril, 0, @sal)
    COMMIT TRANSACTION
END
GO

-- Value-added tax and withheld tax of a transfer voucher (arzesh_afzodeh_replace). @id_sanad is
-- the voucher's expense (debit) or income (credit) line; the tax line goes in the same voucher
-- with the counterparty @id_ashkhas in tafzil_2:
--   @noe 1  VAT of an expense: debit line (id_other 21) on the purchase VAT account; the expense
--           line gives up that amount.
--   @noe 2  VAT of an income: credit line (id_other 22) on the sales VAT account; the income line
--           gives up that amount.
--   @noe 11 withheld tax: credit line (id_other 121) on the tax payable account; the payment
--           (largest credit) line gives up that amount.
--   @noe 3, 4, 13 remove the line of 1, 2, 11 and give the amount back.
-- Accounts by title: "ارزش افزوده" under class 1 (purchases) / class 2 (sales), "مالیات" under class 2.
IF OBJECT_ID(N'dbo.daraei_arzesh_afzodeh_hazineh_daramad') IS NOT NULL DROP PROCEDURE dbo.daraei_arzesh_afzodeh_hazineh_daramad
GO
CREATE PROCEDURE dbo.daraei_arzesh_afzodeh_hazineh_daramad @sal nvarchar(10), @id_sanad int, @ril float, @noe int,
                                                           @id_ashkhas nvarchar(20), @ghardad int = 0
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @tarikh nvarchar(10), @sh int
    SELECT @tarikh = tarikh, @sh = shomareh_update FROM dbo.hesab_asnad_auto WHERE id = @id_sanad AND CONVERT(nvarchar(10), bayegani) = @sal
    IF @tarikh IS NULL RETURN
    DECLARE @id_other int = CASE WHEN @noe IN (1, 3) THEN 21 WHEN @noe IN (2, 4) THEN 22 WHEN @noe IN (11, 13) THEN 121 END
    IF @id_other IS NULL RETURN
    -- the line that gives up (or gets back) the amount
    DECLARE @id_asl int = @id_sanad
    IF @id_other = 121
        SELECT TOP (1) @id_asl = id FROM dbo.hesab_asnad_auto
        WHERE tarikh = @tarikh AND shomareh_update = @sh AND CONVERT(nvarchar(10), bayegani) = @sal
          AND ISNULL(credit, 0) > 0 AND ISNULL(id_other, 0) NOT IN (21, 22, 121)
        ORDER BY credit DESC

    BEGIN TRANSACTION
    IF @noe IN (3, 4, 13)
    BEGIN
        DECLARE @bargasht float = ISNULL((SELECT SUM(ISNULL(debit, 0) + ISNULL(credit, 0)) FROM dbo.hesab_asnad_auto
                                          WHERE tarikh = @tarikh AND shomareh_update = @sh AND CONVERT(nvarchar(10), bayegani) = @sal
                                            AND id_other = @id_other), 0)
        DELETE FROM dbo.hesab_asnad_auto
        WHERE tarikh = @tarikh AND shomareh_update = @sh AND CONVERT(nvarchar(10), bayegani) = @sal AND id_other = @id_other
        UPDATE dbo.hesab_asnad_auto
        SET debit = CASE WHEN @id_other = 21 THEN ISNULL(debit, 0) + @bargasht ELSE debit END,
            credit = CASE WHEN @id_other IN (22, 121) THEN ISNULL(credit, 0) + @bargasht ELSE credit END
        WHERE id = @id_asl
    END
    ELSE IF ISNULL(@ril, 0) > 0 AND NOT EXISTS (SELECT 1 FROM dbo.hesab_asnad_auto WHERE tarikh = @tarikh AND shomareh_update = @sh
                                                   AND CONVERT(nvarchar(10), bayegani) = @sal AND id_other = @id_other)
    BEGIN
        DECLARE @moi int =
            CASE @id_other
                WHEN 21 THEN (SELECT TOP (1) id FROM dbo.hesab_moi WHERE moi_title LIKE N'%ارزش%افزوده%' ORDER BY CASE WHEN LEFT(CONVERT(nvarchar(20), id), 1) = N'1' THEN 0 ELSE 1 END, id)
                WHEN 22 THEN (SELECT TOP (1) id FROM dbo.hesab_moi WHERE moi_title LIKE N'%ارزش%افزوده%' ORDER BY CASE WHEN LEFT(CONVERT(nvarchar(20), id), 1) = N'2' THEN 0 ELSE 1 END, id)
                ELSE (SELECT TOP (1) id FROM dbo.hesab_moi WHERE moi_title LIKE N'%مالیات%' AND moi_title NOT LIKE N'%ارزش%افزوده%'
                      ORDER BY CASE WHEN LEFT(CONVERT(nvarchar(20), id), 1) = N'2' THEN 0 ELSE 1 END, id) END
        IF @moi IS NULL
        BEGIN
            ROLLBACK TRANSACTION
            RAISERROR (N'حساب معین مالیات / ارزش افزوده تعریف نشده است', 16, 1)
            RETURN
        END
        INSERT INTO dbo.hesab_asnad_auto (tarikh, shomareh, shomareh_update, shomareh_auto, moi_id, tafzil_1, tafzil_2, tafzil_3, noe,
                                          sharh, debit, credit, bayegani, atf, id_other, kod_hesabdar, sabt, modir_id)
        SELECT tarikh, shomareh, shomareh_update, shomareh_auto, @moi, 0, TRY_CONVERT(int, @id_ashkhas), 0, noe,
               CASE WHEN ISNULL(@ghardad, 0) = 1 THEN N'قرارداد - ' ELSE N'' END
                 + CASE WHEN @id_other = 121 THEN N'مالیات کسر شده ' ELSE N'ارزش افزوده ' END + ISNULL(sharh, N''),
               CASE WHEN @id_other = 21 THEN @ril ELSE 0 END, CASE WHEN @id_other IN (22, 121) THEN @ril ELSE 0 END,
               bayegani, atf, @id_other, kod_hesabdar, sabt, modir_id
        FROM dbo.hesab_asnad_auto WHERE id = @id_sanad
        UPDATE dbo.hesab_asnad_auto
        SET debit = CASE WHEN @id_other = 21 THEN ISNULL(debit, 0) - @ril ELSE debit END,
            credit = CASE WHEN @id_other IN (22, 121) THEN ISNULL(credit, 0) - @ril ELSE credit END
        WHERE id = @id_asl
    END
    COMMIT TRANSACTION
END
GO

-- Additions and deductions of an invoice by the rules of afzodani_kharid_frosh (active rules of
-- kind 1 purchase / 2 sale / 3 both, in force on the invoice date, for invoices whose total is
-- within where_ril_as..where_ril_to): amount = ril_fix + darsadi_faktor x the invoice's lines with
-- item codes within kod_as..kod_ta; kahesh_afzayesh 1 adds, 0 deducts. Each becomes one line of
-- the rule's item (full_kod) on the invoice: purchase lines kod_noe_kharid 9, sale lines
-- noe_ashkhas 71, both marked fild_baz 'afzodani'. @noe 1 purchase, 2 sale: the lines are
-- rebuilt; @noe 11, 12: the lines are removed.
IF OBJECT_ID(N'dbo.afzodanihaye_kharid_frosh') IS NOT NULL DROP PROCEDURE dbo.afzodanihaye_kharid_frosh
GO
CREATE PROCEDURE dbo.afzodanihaye_kharid_frosh @noe int, @shomareh nvarchar(20), @tarikh nvarchar(10)
AS
BEGIN
    SET NOCOUNT ON
    DECLARE @noe_faktor int = CASE WHEN @noe IN (1, 11) THEN 1 WHEN @noe IN (2, 12) THEN 2 END
    IF @noe_faktor IS NULL OR TRY_CONVERT(bigint, @shomareh) IS NULL RETURN
    DECLARE @sh bigint = TRY_CONVERT(bigint, @shomareh)

    IF @noe_faktor = 1
        DELETE FROM dbo.kharid WHERE shomareh_factor = @sh AND tarikh = @tarikh AND kod_noe_kharid = 9 AND fild_baz = N'afzodani'
    ELSE
        DELETE FROM dbo.frosh WHERE frosh_shomareh_factor = @sh AND tarikh_frosh = @tarikh AND noe_ashkhas = 71 AND fild_baz = N'afzodani'
    IF @noe > 10 RETURN

    -- the invoice's own lines
    DECLARE @satr TABLE (kod_kala nvarchar(16), ril float)
    IF @noe_faktor = 1
        INSERT INTO @satr SELECT kod_kala, ISNULL(arzesh_kol, 0) FROM dbo.kharid
        WHERE shomareh_factor = @sh AND tarikh = @tarikh AND ISNULL(tolidi, 0) = 0 AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3)
    ELSE
        INSERT INTO @satr SELECT kod_kala, ISNULL(arzesh_kol, 0) FROM dbo.frosh
        WHERE frosh_shomareh_factor = @sh AND tarikh_frosh = @tarikh AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333) AND ISNULL(noe_ashkhas, 0) <> 71
    IF NOT EXISTS (SELECT 1 FROM @satr) RETURN
    DECLARE @jam float = (SELECT SUM(ril) FROM @satr)

    DECLARE @ghavaed TABLE (full_kod nvarchar(16), sharh nvarchar(500), mablagh float)
    INSERT INTO @ghavaed
    SELECT g.full_kod, g.sharh,
           ROUND((ISNULL(g.ril_fix, 0) + ISNULL(g.darsadi_faktor, 0)
                  * ISNULL((SELECT SUM(s.ril) FROM @satr s
                            WHERE (ISNULL(g.kod_as, N'') = N'' OR s.kod_kala >= g.kod_as)
                              AND (ISNULL(g.kod_ta, N'') = N'' OR s.kod_kala <= g.kod_ta)), 0))
                 * CASE WHEN ISNULL(g.kahesh_afzayesh, 0) = 1 THEN 1 ELSE -1 END, 0)
    FROM dbo.afzodani_kharid_frosh g
    WHERE ISNULL(g.active, 0) = 1 AND ISNULL(g.full_kod, N'') <> N''
      AND ISNULL(g.noe_form, 0) IN (@noe_faktor, 3)
      AND (ISNULL(g.tarikh_ejra_az, N'') = N'' OR @tarikh >= g.tarikh_ejra_az)
      AND (ISNULL(g.tarikh_ejra_ta, N'') = N'' OR @tarikh <= g.tarikh_ejra_ta)
      AND (ISNULL(g.where_ril_as, 0) = 0 OR @jam >= g.where_ril_as)
      AND (ISNULL(g.where_ril_to, 0) = 0 OR @jam <= g.where_ril_to)
    DELETE FROM @ghavaed WHERE ISNULL(mablagh, 0) = 0
    IF NOT EXISTS (SELECT 1 FROM @ghavaed) RETURN

    IF @noe_faktor = 1
        INSERT INTO dbo.kharid (kod_noe_kharid, tarikh, shomareh_factor, kod_froshandeh, bayegani, kod_anbar, kod_anbardar, kod_sandoghdar,
                                kod_hesabdar, kod_kala, sharh_kala_dar_in_kharid, tedad, vazn, arzesh_kol, mojodi_aval_doreh, sabt_hesabdari,
                                noe_ashkhas, tolidi, nahveh_tasvieh, fild_baz)
        SELECT 9, @tarikh, @sh, h.kod_froshandeh, h.bayegani, h.kod_anbar, h.kod_anbardar, h.kod_sandoghdar, h.kod_hesabdar,
               g.full_kod, g.sharh, 1, 0, g.mablagh, 0, 0, h.noe_ashkhas, 0, h.nahveh_tasvieh, N'afzodani'
        FROM @ghavaed g
        CROSS APPLY (SELECT TOP (1) * FROM dbo.kharid WHERE shomareh_factor = @sh AND tarikh = @tarikh AND ISNULL(tolidi, 0) = 0
                                                         AND ISNULL(kod_noe_kharid, 0) IN (0, 1, 2, 3) ORDER BY id) h
    ELSE
        INSERT INTO dbo.frosh (noe_frosh, tarikh_frosh, frosh_shomareh_factor, kod_kharidar, bayegani, kod_anbar, kod_anbardar, kod_sandoghdar,
                               kod_hesabdar, kod_kala, sharh_kala_dar_in_kharid, tedad, vazn, arzesh_kol, sabt_hesabdari, frosh_ba_tala,
                               vaziat_tasvieh, noe_ashkhas, fild_baz)
        SELECT h.noe_frosh, @tarikh, @sh, h.kod_kharidar, h.bayegani, h.kod_anbar, h.kod_anbardar, h.kod_sandoghdar, h.kod_hesabdar,
               g.full_kod, g.sharh, 1, 0, g.mablagh, 0, 0, h.vaziat_tasvieh, 71, N'afzodani'
        FROM @ghavaed g
        CROSS APPLY (SELECT TOP (1) * FROM dbo.frosh WHERE frosh_shomareh_factor = @sh AND tarikh_frosh = @tarikh
                                                        AND ISNULL(noe_frosh, 0) NOT IN (7, 8, 333) AND ISNULL(noe_ashkhas, 0) <> 71 ORDER BY id) h
END
GO
