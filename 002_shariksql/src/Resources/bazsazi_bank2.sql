-- bazsazi_bank2: views over the tables of bazsazi_bank (tables only, no user functions).
-- Names the code calls with parentheses (view_frosh('date','no'), view_kharid(), view_javaher(),
-- view_daryaft(), view_pardakht()) are inline table-valued functions built from tables alone.
-- Detail-account codes: tafzil ids (1..1000) and ashkhas ids (from 1001) share one code space.
-- tafzil.tepe: 1 bank, 2 company, 3 income, 4 project, 5 expense, 6 item group, 7 warehouse/store,
-- 8 item category, 11 cost centre, 12 other.

-- a view may not replace a table of the same name left by an older database
IF OBJECT_ID(N'dbo.anbar', N'V') IS NOT NULL DROP VIEW dbo.anbar;
GO
IF OBJECT_ID(N'dbo.anbar') IS NULL EXEC (N'
CREATE VIEW dbo.anbar AS
SELECT id, name FROM dbo.tafzil WHERE tepe = 7');
GO
IF OBJECT_ID(N'dbo.View_anbarha', N'V') IS NOT NULL DROP VIEW dbo.View_anbarha;
GO
CREATE VIEW dbo.View_anbarha AS
SELECT id, name FROM dbo.tafzil WHERE tepe = 7;
GO
-- every detail account: tafzil rows and persons (persons carry tepe 0)
IF OBJECT_ID(N'dbo.tafzil_hesab', N'V') IS NOT NULL DROP VIEW dbo.tafzil_hesab;
GO
IF OBJECT_ID(N'dbo.tafzil_hesab') IS NULL EXEC (N'
CREATE VIEW dbo.tafzil_hesab AS
SELECT id, name, tepe FROM dbo.tafzil
UNION ALL
SELECT a.id, a.name, 0 AS tepe FROM dbo.ashkhas a
WHERE NOT EXISTS (SELECT 1 FROM dbo.tafzil t WHERE t.id = a.id)');
GO
IF OBJECT_ID(N'dbo.View_hesab_tafzili', N'V') IS NOT NULL DROP VIEW dbo.View_hesab_tafzili;
GO
CREATE VIEW dbo.View_hesab_tafzili AS
SELECT id, name, tepe FROM dbo.tafzil
UNION ALL
SELECT a.id, a.name, 0 AS tepe FROM dbo.ashkhas a
WHERE NOT EXISTS (SELECT 1 FROM dbo.tafzil t WHERE t.id = a.id);
GO
-- operator accounts: tafzil codes 1..100 (frosh_form reads their tepe as the user kind)
IF OBJECT_ID(N'dbo.tafzil_oprator', N'V') IS NOT NULL DROP VIEW dbo.tafzil_oprator;
GO
IF OBJECT_ID(N'dbo.tafzil_oprator') IS NULL EXEC (N'
CREATE VIEW dbo.tafzil_oprator AS
SELECT id, name, tepe FROM dbo.tafzil WHERE id BETWEEN 1 AND 100');
GO
-- accounts by kind: (id_tafzil, noe_tafzil) = (tafzil.id, tafzil.tepe)
IF OBJECT_ID(N'dbo.tafzil_no', N'V') IS NOT NULL DROP VIEW dbo.tafzil_no;
GO
IF OBJECT_ID(N'dbo.tafzil_no') IS NULL EXEC (N'
CREATE VIEW dbo.tafzil_no AS
SELECT id, id AS id_tafzil, tepe AS noe_tafzil FROM dbo.tafzil');
GO
-- deleted sale lines, one updatable view (frosh_del_form deletes through it)
IF OBJECT_ID(N'dbo.frosh_kol', N'V') IS NOT NULL DROP VIEW dbo.frosh_kol;
GO
IF OBJECT_ID(N'dbo.frosh_kol') IS NULL EXEC (N'
CREATE VIEW dbo.frosh_kol AS
SELECT * FROM dbo.frosh_del');
GO
-- item groups; form_sharik's lookup shows [نام]
IF OBJECT_ID(N'dbo.View_tafzil_group', N'V') IS NOT NULL DROP VIEW dbo.View_tafzil_group;
GO
CREATE VIEW dbo.View_tafzil_group AS
SELECT id, name, noe_tala, name AS [نام] FROM dbo.tafzil WHERE tepe = 6;
GO
-- item categories; the screens read the Persian column names
IF OBJECT_ID(N'dbo.View_dasteh_kala', N'V') IS NOT NULL DROP VIEW dbo.View_dasteh_kala;
GO
CREATE VIEW dbo.View_dasteh_kala AS
SELECT id AS [کد], name AS [نام], id, name FROM dbo.tafzil WHERE tepe = 8;
GO
IF OBJECT_ID(N'dbo.View_vahed_andazegiri', N'V') IS NOT NULL DROP VIEW dbo.View_vahed_andazegiri;
GO
CREATE VIEW dbo.View_vahed_andazegiri AS
SELECT id, name, zarib_tabdil_vazn_to_garam, name_kol, tedad_kol FROM dbo.vahed_meghdari;
GO
IF OBJECT_ID(N'dbo.View_ashkhas', N'V') IS NOT NULL DROP VIEW dbo.View_ashkhas;
GO
CREATE VIEW dbo.View_ashkhas AS
SELECT id, name, address, mobile_1, mobile_2, tel, fax, email, noe, image_kod, noe_ashkhas,
       adress_shahr, kod_posti, sh_eghtesadi, sh_sabt_meli, kontrol_kod_daraei, ril_etebar
FROM dbo.ashkhas;
GO
-- persons with city and province names; grid edits write back to ashkhas by column name
IF OBJECT_ID(N'dbo.View_ashkhas_shahr', N'V') IS NOT NULL DROP VIEW dbo.View_ashkhas_shahr;
GO
CREATE VIEW dbo.View_ashkhas_shahr AS
SELECT a.id, a.name, a.address, a.mobile_1, a.mobile_2, a.tel, a.fax, a.email, a.noe, a.image_kod,
       a.noe_ashkhas, a.adress_shahr, a.kod_posti, a.sh_eghtesadi, a.sh_sabt_meli,
       a.kontrol_kod_daraei, a.ril_etebar, c.city AS shahr, p.provincename AS ostan
FROM dbo.ashkhas a
LEFT OUTER JOIN dbo.city c ON a.adress_shahr = c.cityid
LEFT OUTER JOIN dbo.province p ON c.provinceid = p.provinceid;
GO
IF OBJECT_ID(N'dbo.View_kala', N'V') IS NOT NULL DROP VIEW dbo.View_kala;
GO
CREATE VIEW dbo.View_kala AS
SELECT k.id, k.groh_kala_id, k.dasteh_kala_id, k.kala_id, k.full_kod, k.barcode, k.name, k.moshakhasat,
       k.sharh, k.image_kod, k.vahed_meghdari, k.maliat, k.kala_active, k.darsad_sood, k.ril,
       k.fi_hamkar, k.fi_karkhaneh, k.fi_standard, k.darsad_standard,
       g.name AS groh_kala_name, d.name AS dasteh_kala_name, v.name AS weight_name
FROM dbo.kala k
LEFT OUTER JOIN dbo.tafzil g ON k.groh_kala_id = g.id
LEFT OUTER JOIN dbo.tafzil d ON k.dasteh_kala_id = d.id
LEFT OUTER JOIN dbo.vahed_meghdari v ON k.vahed_meghdari = v.id;
GO
-- items with the second unit (kala_sayer) for the item screen
IF OBJECT_ID(N'dbo.view_kala_2', N'V') IS NOT NULL DROP VIEW dbo.view_kala_2;
GO
CREATE VIEW dbo.view_kala_2 AS
SELECT k.id, k.groh_kala_id, k.dasteh_kala_id, k.kala_id, k.full_kod, k.barcode, k.name, k.moshakhasat,
       k.sharh, k.image_kod, k.vahed_meghdari, k.maliat, k.kala_active, k.darsad_sood, k.ril,
       k.fi_hamkar, k.fi_karkhaneh, k.fi_standard, k.darsad_standard,
       g.name AS groh_kala_name, d.name AS dasteh_kala_name, v.name AS weight_name,
       s.vahed_meghdari AS vahed_farei, v2.name AS vahed_farei_name
FROM dbo.kala k
LEFT OUTER JOIN dbo.tafzil g ON k.groh_kala_id = g.id
LEFT OUTER JOIN dbo.tafzil d ON k.dasteh_kala_id = d.id
LEFT OUTER JOIN dbo.vahed_meghdari v ON k.vahed_meghdari = v.id
LEFT OUTER JOIN dbo.kala_sayer s ON k.full_kod = s.full_kod
LEFT OUTER JOIN dbo.vahed_meghdari v2 ON s.vahed_meghdari = v2.id;
GO
-- general ledger accounts: id = group (2 digits) + account (2 digits)
IF OBJECT_ID(N'dbo.View_koding_groh_kol', N'V') IS NOT NULL DROP VIEW dbo.View_koding_groh_kol;
GO
CREATE VIEW dbo.View_koding_groh_kol AS
SELECT k.id, LEFT(CONVERT(nvarchar(12), k.id), 2) AS kod_groh, RIGHT(CONVERT(nvarchar(12), k.id), 2) AS kod_kol,
       k.kol_title, k.kol_title AS name, k.type, k.type AS noe_hesab, g.group_title
FROM dbo.hesab_kol k
LEFT OUTER JOIN dbo.hesab_groh g ON g.id = CONVERT(int, LEFT(CONVERT(nvarchar(12), k.id), 2));
GO
-- subsidiary accounts: id = general account (4 digits) + subsidiary (3 digits)
IF OBJECT_ID(N'dbo.View_koding_kol_moein', N'V') IS NOT NULL DROP VIEW dbo.View_koding_kol_moein;
GO
CREATE VIEW dbo.View_koding_kol_moein AS
SELECT m.id, LEFT(CONVERT(nvarchar(12), m.id), 4) AS kod_kol, RIGHT(CONVERT(nvarchar(12), m.id), 3) AS kod_moein,
       m.moi_title, m.moi_title AS name, m.type, m.type AS noe, m.sanad_auto, k.kol_title
FROM dbo.hesab_moi m
LEFT OUTER JOIN dbo.hesab_kol k ON k.id = CONVERT(int, LEFT(CONVERT(nvarchar(12), m.id), 4));
GO
IF OBJECT_ID(N'dbo.View_afzodani_kharid_frosh', N'V') IS NOT NULL DROP VIEW dbo.View_afzodani_kharid_frosh;
GO
CREATE VIEW dbo.View_afzodani_kharid_frosh AS
SELECT a.id, a.full_kod, a.kod_as, a.kod_ta, a.sharh, a.where_ril_as, a.where_ril_to, a.ril_fix,
       a.darsadi_faktor, a.noe_form, a.kod_moein, a.tarikh_ejra_az, a.tarikh_ejra_ta,
       a.kahesh_afzayesh, a.kod_tafzili, a.active, k.name, m.moi_title
FROM dbo.afzodani_kharid_frosh a
LEFT OUTER JOIN dbo.kala k ON a.full_kod = k.full_kod
LEFT OUTER JOIN dbo.hesab_moi m ON a.kod_moein = m.id;
GO
-- partner profit shares by item group and store; the screen reads [نام] (group) and name (store)
IF OBJECT_ID(N'dbo.View_sharik_sood_bar_asas_kok_kala', N'V') IS NOT NULL DROP VIEW dbo.View_sharik_sood_bar_asas_kok_kala;
GO
CREATE VIEW dbo.View_sharik_sood_bar_asas_kok_kala AS
SELECT s.id, s.shomareh_gharadad, s.kod_anbar, s.az_tarikh, s.to_tarikh, s.darsah_sahm, s.shomareh_jadval,
       s.kod_groh, g.name AS [نام], a.name
FROM dbo.sharik_sood_bar_asas_kod_kala s
LEFT OUTER JOIN dbo.tafzil g ON s.kod_groh = g.id
LEFT OUTER JOIN dbo.tafzil a ON s.kod_anbar = a.id AND a.tepe = 7;
GO
IF OBJECT_ID(N'dbo.View_shark_jadval', N'V') IS NOT NULL DROP VIEW dbo.View_shark_jadval;
GO
CREATE VIEW dbo.View_shark_jadval AS
SELECT j.id, j.sharh_jadval, j.shomareh, j.kod_sahamdar, j.sahm_sahamdar, a.name
FROM dbo.sharik_jadval j
LEFT OUTER JOIN dbo.ashkhas a ON j.kod_sahamdar = a.id;
GO
-- deleted / edited sale lines
IF OBJECT_ID(N'dbo.view_frosh_del', N'V') IS NOT NULL DROP VIEW dbo.view_frosh_del;
GO
CREATE VIEW dbo.view_frosh_del AS
SELECT f.id, f.noe_frosh, f.tarikh_frosh, f.frosh_shomareh_factor, f.kod_kharidar, f.kod_kala, f.bayegani,
       f.vazn, f.tedad, f.ayar_tala, f.standard_vazn, f.ojrat_ril, f.ojrat_darsad_tala, f.arzesh_roz_tala,
       f.arzesh_kol, CASE WHEN ISNULL(f.tedad, 0) = 0 THEN f.arzesh_kol ELSE f.arzesh_kol / f.tedad END AS fi_frosh,
       f.time_hazf, k.name AS kala_name, COALESCE(t.name, p.name) AS kharidar_name
FROM dbo.frosh_del f
LEFT OUTER JOIN dbo.kala k ON f.kod_kala = k.full_kod
LEFT OUTER JOIN dbo.tafzil t ON f.kod_kharidar = t.id
LEFT OUTER JOIN dbo.ashkhas p ON f.kod_kharidar = p.id;
GO
-- lines of one sale invoice (date, number) with names, for the invoice prints
IF OBJECT_ID(N'dbo.view_frosh', N'V') IS NOT NULL DROP VIEW dbo.view_frosh;
IF OBJECT_ID(N'dbo.view_frosh') IS NOT NULL DROP FUNCTION dbo.view_frosh;
GO
CREATE FUNCTION dbo.view_frosh (@tarikh nvarchar(10), @shomareh nvarchar(20))
RETURNS TABLE
AS RETURN
SELECT f.id, f.noe_frosh, f.tarikh_frosh, f.kod_kharidar, f.frosh_shomareh_factor, f.vaziat_tasvieh,
       f.shomareh_sanad, f.sabt_hesabdari, f.bayegani, f.kod_anbardar, f.kod_sandoghdar, f.kod_hesabdar,
       f.tarikh_eslah, f.kod_anbar, f.kod_kala, f.sharh_kala_dar_in_kharid, f.vazn, f.tedad, f.ayar_tala,
       f.standard_vazn, f.ojrat_ril, f.ojrat_darsad_tala, f.arzesh_roz_tala, f.arzesh_kol, f.javaher_ril,
       f.frosh_ba_tala, f.tarikh_bargasht, f.darsad_arzesh_amani, f.darsad_takhfif,
       f.ghimat_tamam_shodeh_frosh, f.kod_bed_bes_va_raygan AS raygan, f.noe_ashkhas,
       -- unit price before the line discount and the free units, as dbo.fi_ghabl_az_takhfif gives it
       -- (on a service line, item code 999..., kod_bed_bes_va_raygan holds the worker, and on a
       -- consumption or production line, noe_frosh 7, the project or cost centre, not free units)
       CASE WHEN ISNULL(f.tedad, 0) = 0 THEN f.arzesh_kol
            ELSE f.arzesh_kol / NULLIF(1 - ISNULL(f.darsad_takhfif, 0) / 100.0, 0)
                 / NULLIF(f.tedad - CASE WHEN LEFT(f.kod_kala, 3) = N'999' OR f.noe_frosh = 7 THEN 0 ELSE ISNULL(f.kod_bed_bes_va_raygan, 0) END, 0) END AS fi_frosh,
       k.full_kod, k.barcode, k.name AS kala_name, k.sharh, k.vahed_meghdari, k.ril, k.darsad_sood,
       k.kala_active, k.maliat, k.image_kod, v.name AS vahed_name, v.name AS weight_name,
       g.name AS groh_kala_name, d.name AS dasteh_kala_name, an.name AS anbar_name,
       ua.acc_user_name AS anbarer_name, uh.acc_user_name AS hesaber_name,
       COALESCE(t.name, p.name) AS kharidar_name
FROM dbo.frosh f
LEFT OUTER JOIN dbo.kala k ON f.kod_kala = k.full_kod
LEFT OUTER JOIN dbo.vahed_meghdari v ON k.vahed_meghdari = v.id
LEFT OUTER JOIN dbo.tafzil g ON k.groh_kala_id = g.id
LEFT OUTER JOIN dbo.tafzil d ON k.dasteh_kala_id = d.id
LEFT OUTER JOIN dbo.tafzil an ON f.kod_anbar = an.id
LEFT OUTER JOIN dbo.acc_user ua ON f.kod_anbardar = ua.id
LEFT OUTER JOIN dbo.acc_user uh ON f.kod_hesabdar = uh.id
LEFT OUTER JOIN dbo.tafzil t ON f.kod_kharidar = t.id
LEFT OUTER JOIN dbo.ashkhas p ON f.kod_kharidar = p.id AND t.id IS NULL
WHERE f.tarikh_frosh = @tarikh AND f.frosh_shomareh_factor = TRY_CONVERT(int, @shomareh);
GO
-- purchase lines with item and seller names (search screens, opening stock)
IF OBJECT_ID(N'dbo.view_kharid', N'V') IS NOT NULL DROP VIEW dbo.view_kharid;
IF OBJECT_ID(N'dbo.view_kharid') IS NOT NULL DROP FUNCTION dbo.view_kharid;
GO
CREATE FUNCTION dbo.view_kharid ()
RETURNS TABLE
AS RETURN
SELECT h.id, h.kod_noe_kharid, h.tarikh, h.shomareh_factor, h.kod_froshandeh, h.shomareh_factor_froshandeh,
       h.bayegani, h.mojodi_aval_doreh, h.kod_anbar, h.kod_kala, h.sharh_kala_dar_in_kharid, h.vazn, h.tedad,
       h.ayar_tala, h.standard_vazn, h.ojrat_ril, h.ojrat_darsad_tala, h.arzesh_roz_tala, h.arzesh_kol,
       h.kod_javaher, h.darsad_sood, h.pish_farz_1_frosh, h.kharid_ba_tala, h.tarikh_bargasht, h.sabt_hesabdari,
       h.barcode_kala, CASE WHEN ISNULL(h.tedad, 0) = 0 THEN h.arzesh_kol ELSE h.arzesh_kol / h.tedad END AS fi_kharid,
       k.name, k.full_kod, k.barcode, k.image_kod, v.name AS vahed_name, an.name AS anbar_name,
       COALESCE(t.name, p.name) AS frosher_name
FROM dbo.kharid h
LEFT OUTER JOIN dbo.kala k ON h.kod_kala = k.full_kod
LEFT OUTER JOIN dbo.vahed_meghdari v ON k.vahed_meghdari = v.id
LEFT OUTER JOIN dbo.tafzil an ON h.kod_anbar = an.id
LEFT OUTER JOIN dbo.tafzil t ON h.kod_froshandeh = t.id
LEFT OUTER JOIN dbo.ashkhas p ON h.kod_froshandeh = p.id AND t.id IS NULL;
GO
-- jewellery made from purchases, with the jewel (item) name
IF OBJECT_ID(N'dbo.view_javaher', N'V') IS NOT NULL DROP VIEW dbo.view_javaher;
IF OBJECT_ID(N'dbo.view_javaher') IS NOT NULL DROP FUNCTION dbo.view_javaher;
GO
CREATE FUNCTION dbo.view_javaher ()
RETURNS TABLE
AS RETURN
SELECT j.id, j.tarikh, j.shomareh_factor, j.shomareh_factor_froshandeh, j.barcode_froshandeh, j.kod_noe_kharid,
       j.kod_javaher, j.kod_anbar, j.kod_payeh_ojrat, j.vazn, j.ayar_tala, j.standard_vazn, j.ojrat_ril,
       j.ojrat_darsad_tala, j.ril, j.tedad, j.kod_mekhrajkar, j.kharid_ba_tala, j.arzesh_roz_tala,
       j.kod_anbardar, j.kod_sandoghdar, j.sabt, j.mojodi_aval_doreh, j.bayegani, j.id_kharid, j.darsad_arzesh_amani,
       k.name AS name_javaher, COALESCE(t.name, p.name) AS mekhrajkar_name
FROM dbo.javaher j
LEFT OUTER JOIN dbo.kala k ON j.kod_javaher = k.full_kod
LEFT OUTER JOIN dbo.tafzil t ON j.kod_mekhrajkar = t.id
LEFT OUTER JOIN dbo.ashkhas p ON j.kod_mekhrajkar = p.id AND t.id IS NULL;
GO
-- receipts with the payer's name
IF OBJECT_ID(N'dbo.view_daryaft', N'V') IS NOT NULL DROP VIEW dbo.view_daryaft;
IF OBJECT_ID(N'dbo.view_daryaft') IS NOT NULL DROP FUNCTION dbo.view_daryaft;
GO
CREATE FUNCTION dbo.view_daryaft ()
RETURNS TABLE
AS RETURN
SELECT d.id, d.shomareh_ghabz_daryaft, d.tarikh_ghabz_daryaft, d.kod_pardakht_konandeh, d.noe_daryaft, d.tarikh,
       d.shomareh_frosh, d.sharh, d.sabt, d.ril, d.ril_taffikh_ezafeh_kasri, d.shomareh_chek, d.shomareh_jari,
       d.tarikh_chek, d.bank_name, d.serial_chek, d.kod_daryaf_konandeh, d.kod_sandoghdar, d.kod_bank_vagozari,
       d.tarikh_vagozari, d.tarikh_vosul_vagozari, d.noe_ashkhas, d.bayegani,
       COALESCE(t.name, p.name) AS pardakht_konandeh_name
FROM dbo.daryaft d
LEFT OUTER JOIN dbo.tafzil t ON d.kod_pardakht_konandeh = t.id
LEFT OUTER JOIN dbo.ashkhas p ON d.kod_pardakht_konandeh = p.id AND t.id IS NULL;
GO
-- payments with the receiver's name
IF OBJECT_ID(N'dbo.view_pardakht', N'V') IS NOT NULL DROP VIEW dbo.view_pardakht;
IF OBJECT_ID(N'dbo.view_pardakht') IS NOT NULL DROP FUNCTION dbo.view_pardakht;
GO
CREATE FUNCTION dbo.view_pardakht ()
RETURNS TABLE
AS RETURN
SELECT d.id, d.shomareh, d.tarikh, d.kod_daryaft_konandeh, d.noe_pardakht, d.pardakht_date, d.sharh, d.sabt,
       d.mablagh, d.shomareh_chek, d.shomareh_jari, d.tarikh_chek, d.namebank, d.kod_pardakht_konandeh,
       d.kod_sandoghdar, d.tarikh_pass_chek, d.vajhe_bargashti, d.noe_ashkhas, d.bayegani,
       COALESCE(t.name, p.name) AS name_daryaftkonandeh
FROM dbo.pardakht d
LEFT OUTER JOIN dbo.tafzil t ON d.kod_daryaft_konandeh = t.id
LEFT OUTER JOIN dbo.ashkhas p ON d.kod_daryaft_konandeh = p.id AND t.id IS NULL;
GO
