-- bazsazi_bank_jadid_1: last script of the chain (also run alone by update_bank when
-- options.virayesh > '635'): the not_* deny roles, the frosh delete log trigger and the
-- procedure insert_First_record with the rows the program needs before first use.

-- Deny roles: module_ramz.sql_user_add puts a user in the roles of its kind; each role denies
-- changes to the table its name gives.
IF DATABASE_PRINCIPAL_ID(N'not_acc_user') IS NULL CREATE ROLE [not_acc_user] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.acc_user', N'U') IS NOT NULL DENY INSERT, DELETE ON dbo.[acc_user] TO [not_acc_user];
GO
IF DATABASE_PRINCIPAL_ID(N'not_afzodani_kharid_frosh') IS NULL CREATE ROLE [not_afzodani_kharid_frosh] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.afzodani_kharid_frosh', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[afzodani_kharid_frosh] TO [not_afzodani_kharid_frosh];
GO
IF DATABASE_PRINCIPAL_ID(N'not_ashkhas_delete_update') IS NULL CREATE ROLE [not_ashkhas_delete_update] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.ashkhas', N'U') IS NOT NULL DENY UPDATE, DELETE ON dbo.[ashkhas] TO [not_ashkhas_delete_update];
GO
IF DATABASE_PRINCIPAL_ID(N'not_ashkhas_insert') IS NULL CREATE ROLE [not_ashkhas_insert] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.ashkhas', N'U') IS NOT NULL DENY INSERT ON dbo.[ashkhas] TO [not_ashkhas_insert];
GO
IF DATABASE_PRINCIPAL_ID(N'not_daryaft') IS NULL CREATE ROLE [not_daryaft] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.daryaft', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[daryaft] TO [not_daryaft];
GO
IF DATABASE_PRINCIPAL_ID(N'not_dastrasi') IS NULL CREATE ROLE [not_dastrasi] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.dastrasi_new', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[dastrasi_new] TO [not_dastrasi];
GO
IF DATABASE_PRINCIPAL_ID(N'not_frosh') IS NULL CREATE ROLE [not_frosh] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.frosh', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[frosh] TO [not_frosh];
GO
IF DATABASE_PRINCIPAL_ID(N'not_hesab_asnad') IS NULL CREATE ROLE [not_hesab_asnad] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.hesab_asnad_auto', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[hesab_asnad_auto] TO [not_hesab_asnad];
GO
IF DATABASE_PRINCIPAL_ID(N'not_hesab_groh') IS NULL CREATE ROLE [not_hesab_groh] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.hesab_groh', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[hesab_groh] TO [not_hesab_groh];
GO
IF DATABASE_PRINCIPAL_ID(N'not_hesab_kol') IS NULL CREATE ROLE [not_hesab_kol] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.hesab_kol', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[hesab_kol] TO [not_hesab_kol];
GO
IF DATABASE_PRINCIPAL_ID(N'not_hesab_moi') IS NULL CREATE ROLE [not_hesab_moi] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.hesab_moi', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[hesab_moi] TO [not_hesab_moi];
GO
IF DATABASE_PRINCIPAL_ID(N'not_javaher') IS NULL CREATE ROLE [not_javaher] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.javaher', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[javaher] TO [not_javaher];
GO
IF DATABASE_PRINCIPAL_ID(N'not_kala_delete_update') IS NULL CREATE ROLE [not_kala_delete_update] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.kala', N'U') IS NOT NULL DENY UPDATE, DELETE ON dbo.[kala] TO [not_kala_delete_update];
GO
IF DATABASE_PRINCIPAL_ID(N'not_kala_insert') IS NULL CREATE ROLE [not_kala_insert] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.kala', N'U') IS NOT NULL DENY INSERT ON dbo.[kala] TO [not_kala_insert];
GO
IF DATABASE_PRINCIPAL_ID(N'not_kharid') IS NULL CREATE ROLE [not_kharid] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.kharid', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[kharid] TO [not_kharid];
GO
IF DATABASE_PRINCIPAL_ID(N'not_options') IS NULL CREATE ROLE [not_options] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.options', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[options] TO [not_options];
GO
IF DATABASE_PRINCIPAL_ID(N'not_pardakht') IS NULL CREATE ROLE [not_pardakht] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.pardakht', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[pardakht] TO [not_pardakht];
GO
IF DATABASE_PRINCIPAL_ID(N'not_tafzil_delete_update') IS NULL CREATE ROLE [not_tafzil_delete_update] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.tafzil', N'U') IS NOT NULL DENY UPDATE, DELETE ON dbo.[tafzil] TO [not_tafzil_delete_update];
GO
IF DATABASE_PRINCIPAL_ID(N'not_tafzil_insert') IS NULL CREATE ROLE [not_tafzil_insert] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.tafzil', N'U') IS NOT NULL DENY INSERT ON dbo.[tafzil] TO [not_tafzil_insert];
GO
IF DATABASE_PRINCIPAL_ID(N'not_vahed_meghdari') IS NULL CREATE ROLE [not_vahed_meghdari] AUTHORIZATION [dbo];
GO
IF OBJECT_ID(N'dbo.vahed_meghdari', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[vahed_meghdari] TO [not_vahed_meghdari];
GO
IF OBJECT_ID(N'dbo.javaher_sang', N'U') IS NOT NULL DENY INSERT, UPDATE, DELETE ON dbo.[javaher_sang] TO [not_javaher];
GO
-- Sale lines that are deleted (also on edit, which deletes and inserts again) are kept in
-- frosh_del with the time of deletion; frosh_del_form and view_frosh_del read them.
IF OBJECT_ID(N'dbo.tr_frosh_delete', N'TR') IS NOT NULL DROP TRIGGER dbo.tr_frosh_delete;
GO
CREATE TRIGGER dbo.tr_frosh_delete ON dbo.frosh AFTER DELETE
AS
BEGIN
    SET NOCOUNT ON;
    INSERT INTO dbo.frosh_del (id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh,
        shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,
        kod_eslah_konandeh, kod_anbar, kod_kala, sharh_kala_dar_in_kharid, vazn, tedad, ayar_tala, standard_vazn,
        ojrat_ril, ojrat_darsad_tala, arzesh_roz_tala, arzesh_kol, javaher_ril, frosh_ba_tala, tarikh_bargasht,
        darsad_arzesh_amani, darsad_takhfif, ghimat_tamam_shodeh_frosh, kod_bed_bes_va_raygan, noe_ashkhas,
        kod_frosh, fild_baz, frosh_time, time_hazf)
    SELECT id, noe_frosh, tarikh_frosh, kod_kharidar, frosh_shomareh_factor, vaziat_tasvieh,
        shomareh_sanad, sabt_hesabdari, bayegani, kod_anbardar, kod_sandoghdar, kod_hesabdar, tarikh_eslah,
        kod_eslah_konandeh, kod_anbar, kod_kala, sharh_kala_dar_in_kharid, vazn, tedad, ayar_tala, standard_vazn,
        ojrat_ril, ojrat_darsad_tala, arzesh_roz_tala, arzesh_kol, javaher_ril, frosh_ba_tala, tarikh_bargasht,
        darsad_arzesh_amani, darsad_takhfif, ghimat_tamam_shodeh_frosh, kod_bed_bes_va_raygan, noe_ashkhas,
        kod_frosh, fild_baz, frosh_time, getdate()
    FROM deleted;
END
GO
-- Rows the program reads before anything else; each is inserted only when missing, so the
-- procedure can run after every rebuild. No licence value is written here.
IF OBJECT_ID(N'dbo.insert_First_record', N'P') IS NOT NULL DROP PROCEDURE dbo.insert_First_record;
GO
CREATE PROCEDURE dbo.insert_First_record
AS
BEGIN
    SET NOCOUNT ON;
    -- the settings row: virayesh = the program's version (Module_dadeha.virayesh), which
    -- update_bank compares; year bounds as MM/DD; accounting kind (item) 1
    IF NOT EXISTS (SELECT 1 FROM dbo.options)
        INSERT INTO dbo.options (virayesh, name_sherkat, item, kod_sayer1, noe_frosh, noe_faaliat, sal_shoroe, sal_payan,
            backup_auto_roz, noe_format_vazn_tala, frosh_bish_az_mojodi, alarm_chek, chap_factor_auto, klid_play,
            msgbox_sabt, vahed_dovom, barcode_dovom, group_frosh, namayesh_groh_dasteh, hesabha_panj_sathi, afzodani_active)
        VALUES (N'707', N'', 1, 0, 1, 0, N'01/01', N'12/29', 15, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0, 0);
    ELSE IF EXISTS (SELECT 1 FROM dbo.options WHERE ISNULL(virayesh, N'') = N'')
        UPDATE dbo.options SET virayesh = N'707' WHERE ISNULL(virayesh, N'') = N'';

    -- the manager user 1002 (Module_dadeha.id_user default, the login login_to_data creates with
    -- password '1'); acc_user_pass holds that '1' as sql_user_add stores a password (elrivel with
    -- Login's key), so the manager logs in with the password of the SQL login
    IF NOT EXISTS (SELECT 1 FROM dbo.acc_user WHERE id = 1002)
        INSERT INTO dbo.acc_user (id, acc_user_name, acc_user_pass, user_login, user_noe, user_noe_chap_frosh)
        VALUES (1002, N'مدیر سیستم', N'9Z1J+3XCyV8mKxAIyeoEtw==', N'1002', 1, 0);
    ELSE UPDATE dbo.acc_user SET acc_user_pass = N'9Z1J+3XCyV8mKxAIyeoEtw==' WHERE id = 1002 AND ISNULL(acc_user_pass, N'') = N'';

    -- chart of accounts: groups (2 digits), general accounts (4), subsidiary accounts (7);
    -- type: 1 debit, 2 credit, 0 both (moein_form)
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 11) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (11, N'دارایی های جاری');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 12) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (12, N'دارایی های غیر جاری');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 21) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (21, N'بدهی های جاری');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 22) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (22, N'بدهی های غیر جاری');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 31) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (31, N'حقوق صاحبان سرمایه');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 41) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (41, N'درآمدها');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 51) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (51, N'بهای تمام شده');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 61) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (61, N'هزینه ها');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_groh WHERE id = 91) INSERT INTO dbo.hesab_groh (id, group_title) VALUES (91, N'حساب های انتظامی');
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 1111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (1111, N'موجودی نقد و بانک', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 1112) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (1112, N'حساب ها و اسناد دریافتنی', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 1113) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (1113, N'موجودی کالا', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 1116) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (1116, N'پیش پرداخت ها', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 1117) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (1117, N'کالای در جریان ساخت', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 1211) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (1211, N'دارایی های ثابت مشهود', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 2111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (2111, N'حساب ها و اسناد پرداختنی', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 3111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (3111, N'سرمایه', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 3112) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (3112, N'سود و زیان', 0);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 4111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (4111, N'فروش و درآمد', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 5111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (5111, N'بهای تمام شده کالای فروش رفته', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 6111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (6111, N'هزینه های عمومی و اداری', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_kol WHERE id = 9111) INSERT INTO dbo.hesab_kol (id, kol_title, type) VALUES (9111, N'حساب های انتظامی', 0);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 240) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1111001)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (1111001, N'صندوق', 1, 240);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 241) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1111002)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (1111002, N'بانک ها', 1, 241);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 242) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1111003)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (1111003, N'تنخواه گردان', 1, 242);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 2402) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1111004)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (1111004, N'صندوق ارزی', 1, 2402);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 23902) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1112001)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (1112001, N'بدهکاران', 1, 23902);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1112002) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (1112002, N'اسناد دریافتنی', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 23901) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1112003)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (1112003, N'اسناد دریافتنی نزد بانک', 1, 23901);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1113001) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (1113001, N'موجودی کالا', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1116004) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (1116004, N'مالیات و عوارض ارزش افزوده خرید', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1211001) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (1211001, N'استهلاک انباشته دارایی های ثابت', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 339) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 2111001)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (2111001, N'بستانکاران', 2, 339);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 2111002) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (2111002, N'اسناد پرداختنی', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 3111001) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (3111001, N'سرمایه', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 441) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 3112001)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (3112001, N'سود و زیان جاری', 0, 441);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 4111001) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (4111001, N'فروش کالا', 2);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 629) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 4111002)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (4111002, N'درآمدهای متفرقه', 2, 629);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 601) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 4111003)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (4111003, N'تخفیفات فروش', 0, 601);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 5111001) INSERT INTO dbo.hesab_moi (id, moi_title, type) VALUES (5111001, N'بهای تمام شده کالای فروش رفته', 1);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 700) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 6111001)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (6111001, N'هزینه ها', 1, 700);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 901) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 9111001)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (9111001, N'حساب های انتظامی - سطح یک', 0, 901);
    IF NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE sanad_auto = 902) AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 9111002)
        INSERT INTO dbo.hesab_moi (id, moi_title, type, sanad_auto) VALUES (9111002, N'حساب های انتظامی - سطح دو', 0, 902);
    -- the stock code 224 was first seeded on 1116004, the purchase VAT account: it leaves it for 1113001 (below),
    -- and so do the automatic stock lines posted there (not the VAT lines, id_other 21/22/121)
    IF EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1116004 AND sanad_auto = 224 AND moi_title = N'مالیات و عوارض ارزش افزوده خرید')
       AND EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1113001 AND ISNULL(sanad_auto, 0) = 0)
    BEGIN
        UPDATE dbo.hesab_moi SET sanad_auto = NULL WHERE id = 1116004;
        UPDATE dbo.hesab_asnad_auto SET moi_id = 1113001
        WHERE moi_id = 1116004 AND (noe IN (1, 2, 6, 8, 88) OR (noe = 10 AND atf = N'1'))
          AND NOT (ISNULL(id_other, 0) IN (21, 22, 121) AND sharh LIKE N'%ارزش افزوده%');
    END
    -- the seed's own accounts carry the codes of the automatic vouchers (sanad_auto_form) that they stand for,
    -- where no other account holds the code
    UPDATE m SET sanad_auto = c.sanad_auto
    FROM dbo.hesab_moi m
    JOIN (VALUES (1112002, 23900), (1113001, 224), (2111002, 33901), (4111001, 600), (5111001, 711)) c (id, sanad_auto) ON m.id = c.id
    WHERE ISNULL(m.sanad_auto, 0) = 0 AND NOT EXISTS (SELECT 1 FROM dbo.hesab_moi x WHERE x.sanad_auto = c.sanad_auto);

    -- detail accounts the code relies on: a warehouse (default store: max(id) where tepe = 7),
    -- the cash box, and item group/category 999 (non-stock lines: left(kod_kala,3) = '999')
    IF NOT EXISTS (SELECT 1 FROM dbo.tafzil WHERE tepe = 7) AND NOT EXISTS (SELECT 1 FROM dbo.tafzil WHERE id = 701)
        INSERT INTO dbo.tafzil (id, name, tepe, noe_tala) VALUES (701, N'انبار مرکزی', 7, 0);
    IF NOT EXISTS (SELECT 1 FROM dbo.tafzil WHERE id = 999)
        INSERT INTO dbo.tafzil (id, name, tepe, noe_tala) VALUES (999, N'خدمات و سایر', 6, 0);
    IF NOT EXISTS (SELECT 1 FROM dbo.tafzil WHERE id = 888)
        INSERT INTO dbo.tafzil (id, name, tepe, noe_tala) VALUES (888, N'سایر', 8, 0);
    -- fixed assets: an asset group (tepe 71 within the codes 1..100 that amval_ghabz and amval read through
    -- tafzil_oprator) and for every group its rate row (amval_nerkh_estehlak edits it; a rate above 1 is
    -- straight line over that many years, dbo.estehlak) on the accumulated depreciation account 1211001
    IF NOT EXISTS (SELECT 1 FROM dbo.tafzil WHERE tepe = 71 AND id BETWEEN 1 AND 100) AND NOT EXISTS (SELECT 1 FROM dbo.tafzil WHERE id = 71)
        INSERT INTO dbo.tafzil (id, name, tepe, noe_tala) VALUES (71, N'اثاثه و منصوبات', 71, 0);
    INSERT INTO dbo.amval_nerkh (kod_daraei, moein_zakhireh, estehlak_nerkh)
    SELECT t.id, 1211001, 10 FROM dbo.tafzil t
    WHERE t.tepe = 71 AND t.id BETWEEN 1 AND 100 AND EXISTS (SELECT 1 FROM dbo.hesab_moi WHERE id = 1211001)
      AND NOT EXISTS (SELECT 1 FROM dbo.amval_nerkh n WHERE n.kod_daraei = t.id);

    -- units: count and gram (zarib = grams per unit, used by the gold screens)
    IF NOT EXISTS (SELECT 1 FROM dbo.vahed_meghdari WHERE id = 1)
        INSERT INTO dbo.vahed_meghdari (id, name, zarib_tabdil_vazn_to_garam) VALUES (1, N'عدد', 0);
    IF NOT EXISTS (SELECT 1 FROM dbo.vahed_meghdari WHERE id = 2)
        INSERT INTO dbo.vahed_meghdari (id, name, zarib_tabdil_vazn_to_garam) VALUES (2, N'گرم', 1);

    -- code lists of the payroll pickers (koding_jadid: MCode the list, SCode the code, SDesc the name):
    -- 1 education, 2 jobs, 4 months, 8 banks, 15 employment kinds, 16 insurance kinds (ahkam_hoghogh,
    -- karkard_mah, hoghogh, hoghogh_list_bank). A picker's value is MCode and SCode written together
    -- and so is the id, but the months' ids are 301-312 (hoghogh takes id - 300 as the month).
    INSERT INTO dbo.koding_jadid (id, mcode, scode, sdesc)
    SELECT k.id, k.m, k.s, k.d
    FROM (SELECT CASE WHEN v.m = N'4' THEN 300 + CONVERT(int, v.s) ELSE CONVERT(int, v.m + v.s) END AS id, v.m, v.s, v.d
          FROM (VALUES
            (N'1', N'01', N'بی سواد'), (N'1', N'02', N'زیر دیپلم'), (N'1', N'03', N'دیپلم'), (N'1', N'04', N'فوق دیپلم'),
            (N'1', N'05', N'لیسانس'), (N'1', N'06', N'فوق لیسانس'), (N'1', N'07', N'دکترا'),
            (N'2', N'01', N'مدیر عامل'), (N'2', N'02', N'مدیر'), (N'2', N'03', N'حسابدار'), (N'2', N'04', N'کارمند اداری'),
            (N'2', N'05', N'فروشنده'), (N'2', N'06', N'صندوقدار'), (N'2', N'07', N'انباردار'), (N'2', N'08', N'کارپرداز'),
            (N'2', N'09', N'کارگر ساده'), (N'2', N'10', N'کارگر ماهر'), (N'2', N'11', N'تکنسین'), (N'2', N'12', N'طلا ساز'),
            (N'2', N'13', N'آشپز'), (N'2', N'14', N'راننده'), (N'2', N'15', N'نگهبان'), (N'2', N'16', N'خدمات'),
            (N'4', N'01', N'فروردین'), (N'4', N'02', N'اردیبهشت'), (N'4', N'03', N'خرداد'), (N'4', N'04', N'تیر'),
            (N'4', N'05', N'مرداد'), (N'4', N'06', N'شهریور'), (N'4', N'07', N'مهر'), (N'4', N'08', N'آبان'),
            (N'4', N'09', N'آذر'), (N'4', N'10', N'دی'), (N'4', N'11', N'بهمن'), (N'4', N'12', N'اسفند'),
            (N'8', N'01', N'بانک ملی'), (N'8', N'02', N'بانک سپه'), (N'8', N'03', N'بانک صادرات'), (N'8', N'04', N'بانک تجارت'),
            (N'8', N'05', N'بانک ملت'), (N'8', N'06', N'بانک کشاورزی'), (N'8', N'07', N'بانک مسکن'), (N'8', N'08', N'بانک رفاه کارگران'),
            (N'8', N'09', N'بانک توسعه صادرات'), (N'8', N'10', N'بانک صنعت و معدن'), (N'8', N'11', N'پست بانک'), (N'8', N'12', N'بانک توسعه تعاون'),
            (N'8', N'13', N'بانک اقتصاد نوین'), (N'8', N'14', N'بانک پارسیان'), (N'8', N'15', N'بانک پاسارگاد'), (N'8', N'16', N'بانک سامان'),
            (N'8', N'17', N'بانک سینا'), (N'8', N'18', N'بانک کارآفرین'), (N'8', N'19', N'بانک شهر'), (N'8', N'20', N'بانک دی'),
            (N'8', N'21', N'بانک سرمایه'), (N'8', N'22', N'بانک آینده'), (N'8', N'23', N'بانک خاورمیانه'), (N'8', N'24', N'بانک ایران زمین'),
            (N'8', N'25', N'بانک گردشگری'), (N'8', N'26', N'بانک قرض الحسنه مهر ایران'), (N'8', N'27', N'بانک قرض الحسنه رسالت'),
            (N'15', N'01', N'دائم'), (N'15', N'02', N'قراردادی'), (N'15', N'03', N'پیمانی'), (N'15', N'04', N'ساعتی'),
            (N'15', N'05', N'پاره وقت'),
            (N'16', N'01', N'تامین اجتماعی'), (N'16', N'02', N'خدمات درمانی'), (N'16', N'03', N'نیروهای مسلح'), (N'16', N'04', N'سایر صندوق ها'),
            (N'16', N'05', N'بدون بیمه')) v (m, s, d)) k
    WHERE NOT EXISTS (SELECT 1 FROM dbo.koding_jadid j WHERE j.id = k.id OR (j.mcode = k.m AND j.scode = k.s));

    -- form permissions (dasrasi_user reads the column of the user's kind by form name):
    -- one row for every name it is asked about (the menu names view_form_select checks, the screens' Uid);
    -- missing rows are added to an existing database too
    -- noe 1 = data entry, 0 = viewing; 9 any date, 8 same year, 2 today only, 0 none
    DECLARE @f TABLE (name_form nvarchar(100), noe int);
    INSERT INTO @f (name_form, noe) VALUES
        (N'اسناد حسابداری', 1),
        (N'اطلاعات اولیه اشخاص و شرکتها', 1),
        (N'تبادلات طلا با ریال', 1),
        (N'تعریف حسابها و هزینه های تفصیلی', 1),
        (N'تعریف کالا', 1),
        (N'تولید', 1),
        (N'خدمات و پشتیبانی سیستم', 1),
        (N'خرید', 1),
        (N'دریافت', 1),
        (N'دریافت ها', 1),
        (N'ساخت جواهر', 1),
        (N'سایر دریافت ها و پرداختها', 1),
        (N'سرفصل های حساب ها', 1),
        (N'فروش', 1),
        (N'قرارداد های شرکاء', 1),
        (N'قیمت گذاری فروش', 1),
        (N'موجودی اول دوره', 1),
        (N'پرداخت ها', 1),
        (N'پرداختها', 1),
        (N'چکهای پرداختنی', 1),
        (N'کارت کالا', 1),
        (N'گزارش های جامع مدیریتی', 1),
        (N'یادداشت روزانه', 1),
        (N'اسناد دریافتی نزد صندوق / نزد بانک / وصول شده', 1),
        (N'اموال و دارائیها', 1),
        (N'حقوق و دستمزد', 1),
        (N'سیستم', 1),
        (N'فاکتور طلا', 1),
        (N'قرارداد های خرید و فروش', 1),
        (N'استفاده از محاسبه اب شناور', 0),
        (N'اشخاص', 0),
        (N'تراز ماهیانه حساب ها', 0),
        (N'تفضیل حساب ها', 0),
        (N'دفاتر حساب', 0),
        (N'دفتر تفضیلی', 0),
        (N'دفتر حساب', 0),
        (N'سفارش خرید', 0),
        (N'سند حسابداری', 0),
        (N'سود و زیان', 0),
        (N'صورتحساب اشخاص', 0),
        (N'فرم تسویه حساب', 0),
        (N'قطعی کردن طلای شرطی', 0),
        (N'مدل های چاپ فاکتور فروش', 0),
        (N'موجودی انبارها', 0),
        (N'پروژه ها / کالای در جریان ساخت', 0),
        (N'گالری', 0),
        (N'بهای تمام شده تولید', 0),
        (N'ترازنامه', 0),
        (N'خلاصه عملیات روزانه', 0),
        (N'دفتر روزنامه', 0),
        (N'موجودی انبارهای طلا', 0),
        (N'نمودار نقدینگی', 0),
        (N'گزارش های جامع فروش', 0);
    INSERT INTO dbo.dastrasi_new (name_form, noe, modir, modir_mali, modir_frosh, raeis_hesabdari, hesabdar,
        sandoghdar, anbardar, karpardaz, froshandeh1, froshandeh2, froshandeh3, sayer1, sayer2, sayer3, sayer4, sayer5)
    SELECT f.name_form, f.noe, 9, 9, 8, 9, 8, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2, 2
    FROM @f f
    WHERE NOT EXISTS (SELECT 1 FROM dbo.dastrasi_new d WHERE d.name_form = f.name_form);

    -- item codes left empty by an insert that did not set them (same rule as the item screens)
    UPDATE dbo.kala
    SET full_kod = CONVERT(nvarchar(16), FORMAT(CONVERT(int, groh_kala_id), '000') + FORMAT(CONVERT(int, dasteh_kala_id), '000')
                   + FORMAT(CONVERT(int, kala_id), '0000000000'))
    WHERE ISNULL(full_kod, N'') = N'' AND groh_kala_id IS NOT NULL AND dasteh_kala_id IS NOT NULL AND kala_id IS NOT NULL;
END
GO
