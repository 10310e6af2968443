-- bazsazi_bank: the tables the program reads and writes.
-- Idempotent: a missing table is created, a missing column is added; nothing is dropped.
-- Dates are Persian 'yyyy/mm/dd' strings (nvarchar(10)), bayegani is the fiscal year ('1402'),
-- item codes are kala.full_kod strings, amounts/quantities are float (VB Double).
-- Column order matters where the code inserts without a column list (kharid, frosh,
-- hesab_asnad_auto, hoghogh_ahkam, sefaresh, tabdili, tafzil, kala_sayer, zarib_hazineh_in_kala).

IF OBJECT_ID(N'dbo.acc_user', N'U') IS NULL AND OBJECT_ID(N'dbo.acc_user') IS NULL
CREATE TABLE dbo.[acc_user] (
    [id] int NOT NULL CONSTRAINT PK_acc_user PRIMARY KEY,
    [acc_user_name] nvarchar(100) NULL,
    [acc_user_pass] nvarchar(500) NULL,
    [user_login] nvarchar(100) NULL,
    [user_noe] int NULL,
    [user_noe_chap_frosh] int NULL,
    [user_sal_change] nvarchar(4) NULL,
    [markaz] int NULL,
    [style] nvarchar(100) NULL,
    [factor_use_user] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.acc_user','acc_user_name') IS NULL ALTER TABLE dbo.[acc_user] ADD [acc_user_name] nvarchar(100) NULL;
IF COL_LENGTH('dbo.acc_user','acc_user_pass') IS NULL ALTER TABLE dbo.[acc_user] ADD [acc_user_pass] nvarchar(500) NULL;
IF COL_LENGTH('dbo.acc_user','user_login') IS NULL ALTER TABLE dbo.[acc_user] ADD [user_login] nvarchar(100) NULL;
IF COL_LENGTH('dbo.acc_user','user_noe') IS NULL ALTER TABLE dbo.[acc_user] ADD [user_noe] int NULL;
IF COL_LENGTH('dbo.acc_user','user_noe_chap_frosh') IS NULL ALTER TABLE dbo.[acc_user] ADD [user_noe_chap_frosh] int NULL;
IF COL_LENGTH('dbo.acc_user','user_sal_change') IS NULL ALTER TABLE dbo.[acc_user] ADD [user_sal_change] nvarchar(4) NULL;
IF COL_LENGTH('dbo.acc_user','markaz') IS NULL ALTER TABLE dbo.[acc_user] ADD [markaz] int NULL;
IF COL_LENGTH('dbo.acc_user','style') IS NULL ALTER TABLE dbo.[acc_user] ADD [style] nvarchar(100) NULL;
IF COL_LENGTH('dbo.acc_user','factor_use_user') IS NULL ALTER TABLE dbo.[acc_user] ADD [factor_use_user] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.afzodani_kharid_frosh', N'U') IS NULL AND OBJECT_ID(N'dbo.afzodani_kharid_frosh') IS NULL
CREATE TABLE dbo.[afzodani_kharid_frosh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_afzodani_kharid_frosh PRIMARY KEY,
    [full_kod] nvarchar(16) NULL,
    [kod_as] nvarchar(16) NULL,
    [kod_ta] nvarchar(16) NULL,
    [sharh] nvarchar(500) NULL,
    [where_ril_as] float NULL,
    [where_ril_to] float NULL,
    [ril_fix] float NULL,
    [darsadi_faktor] float NULL,
    [noe_form] int NULL,
    [kod_moein] int NULL,
    [tarikh_ejra_az] nvarchar(10) NULL,
    [tarikh_ejra_ta] nvarchar(10) NULL,
    [kahesh_afzayesh] int NULL,
    [kod_tafzili] int NULL,
    [active] bit NULL
);
GO
IF COL_LENGTH('dbo.afzodani_kharid_frosh','full_kod') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [full_kod] nvarchar(16) NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','kod_as') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [kod_as] nvarchar(16) NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','kod_ta') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [kod_ta] nvarchar(16) NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','sharh') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [sharh] nvarchar(500) NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','where_ril_as') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [where_ril_as] float NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','where_ril_to') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [where_ril_to] float NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','ril_fix') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [ril_fix] float NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','darsadi_faktor') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [darsadi_faktor] float NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','noe_form') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [noe_form] int NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','kod_moein') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [kod_moein] int NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','tarikh_ejra_az') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [tarikh_ejra_az] nvarchar(10) NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','tarikh_ejra_ta') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [tarikh_ejra_ta] nvarchar(10) NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','kahesh_afzayesh') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [kahesh_afzayesh] int NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','kod_tafzili') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [kod_tafzili] int NULL;
IF COL_LENGTH('dbo.afzodani_kharid_frosh','active') IS NULL ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [active] bit NULL;
GO
IF OBJECT_ID(N'dbo.amval', N'U') IS NULL AND OBJECT_ID(N'dbo.amval') IS NULL
CREATE TABLE dbo.[amval] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_amval PRIMARY KEY,
    [id_frosh] int NULL,
    [tarikh_shoroe] nvarchar(10) NULL,
    [arzesh_esghat] float NULL,
    [markaz_hazineh] int NULL,
    [bayegani] nvarchar(4) NULL,
    [sharh_daraei] nvarchar(500) NULL,
    [estehlak_anbashteh] float NULL,
    [estehlak_jari] float NULL,
    [kod_kharidar] int NULL,
    [name_tahvil_girandeh] nvarchar(250) NULL,
    [pelak] nvarchar(100) NULL,
    [ril_frosh] float NULL,
    [tarikh_frosh] nvarchar(10) NULL
);
GO
IF COL_LENGTH('dbo.amval','id_frosh') IS NULL ALTER TABLE dbo.[amval] ADD [id_frosh] int NULL;
IF COL_LENGTH('dbo.amval','tarikh_shoroe') IS NULL ALTER TABLE dbo.[amval] ADD [tarikh_shoroe] nvarchar(10) NULL;
IF COL_LENGTH('dbo.amval','arzesh_esghat') IS NULL ALTER TABLE dbo.[amval] ADD [arzesh_esghat] float NULL;
IF COL_LENGTH('dbo.amval','markaz_hazineh') IS NULL ALTER TABLE dbo.[amval] ADD [markaz_hazineh] int NULL;
IF COL_LENGTH('dbo.amval','bayegani') IS NULL ALTER TABLE dbo.[amval] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.amval','sharh_daraei') IS NULL ALTER TABLE dbo.[amval] ADD [sharh_daraei] nvarchar(500) NULL;
IF COL_LENGTH('dbo.amval','estehlak_anbashteh') IS NULL ALTER TABLE dbo.[amval] ADD [estehlak_anbashteh] float NULL;
IF COL_LENGTH('dbo.amval','estehlak_jari') IS NULL ALTER TABLE dbo.[amval] ADD [estehlak_jari] float NULL;
IF COL_LENGTH('dbo.amval','kod_kharidar') IS NULL ALTER TABLE dbo.[amval] ADD [kod_kharidar] int NULL;
IF COL_LENGTH('dbo.amval','name_tahvil_girandeh') IS NULL ALTER TABLE dbo.[amval] ADD [name_tahvil_girandeh] nvarchar(250) NULL;
IF COL_LENGTH('dbo.amval','pelak') IS NULL ALTER TABLE dbo.[amval] ADD [pelak] nvarchar(100) NULL;
IF COL_LENGTH('dbo.amval','ril_frosh') IS NULL ALTER TABLE dbo.[amval] ADD [ril_frosh] float NULL;
IF COL_LENGTH('dbo.amval','tarikh_frosh') IS NULL ALTER TABLE dbo.[amval] ADD [tarikh_frosh] nvarchar(10) NULL;
GO
IF OBJECT_ID(N'dbo.amval_nerkh', N'U') IS NULL AND OBJECT_ID(N'dbo.amval_nerkh') IS NULL
CREATE TABLE dbo.[amval_nerkh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_amval_nerkh PRIMARY KEY,
    [kod_daraei] int NULL,
    [moein_zakhireh] int NULL,
    [estehlak_nerkh] float NULL
);
GO
IF COL_LENGTH('dbo.amval_nerkh','kod_daraei') IS NULL ALTER TABLE dbo.[amval_nerkh] ADD [kod_daraei] int NULL;
IF COL_LENGTH('dbo.amval_nerkh','moein_zakhireh') IS NULL ALTER TABLE dbo.[amval_nerkh] ADD [moein_zakhireh] int NULL;
IF COL_LENGTH('dbo.amval_nerkh','estehlak_nerkh') IS NULL ALTER TABLE dbo.[amval_nerkh] ADD [estehlak_nerkh] float NULL;
GO
IF OBJECT_ID(N'dbo.ashkhas', N'U') IS NULL AND OBJECT_ID(N'dbo.ashkhas') IS NULL
CREATE TABLE dbo.[ashkhas] (
    [id] int NOT NULL CONSTRAINT PK_ashkhas PRIMARY KEY,
    [name] nvarchar(250) NULL,
    [address] nvarchar(500) NULL,
    [mobile_1] nvarchar(50) NULL,
    [mobile_2] nvarchar(50) NULL,
    [tel] nvarchar(50) NULL,
    [fax] nvarchar(50) NULL,
    [email] nvarchar(100) NULL,
    [noe] int NULL,
    [image_kod] nvarchar(100) NULL,
    [noe_ashkhas] int NULL,
    [adress_shahr] int NULL,
    [kod_posti] nvarchar(50) NULL,
    [sh_eghtesadi] nvarchar(50) NULL,
    [sh_sabt_meli] nvarchar(50) NULL,
    [kontrol_kod_daraei] nvarchar(50) NULL,
    [ril_etebar] float NULL
);
GO
IF COL_LENGTH('dbo.ashkhas','name') IS NULL ALTER TABLE dbo.[ashkhas] ADD [name] nvarchar(250) NULL;
IF COL_LENGTH('dbo.ashkhas','address') IS NULL ALTER TABLE dbo.[ashkhas] ADD [address] nvarchar(500) NULL;
IF COL_LENGTH('dbo.ashkhas','mobile_1') IS NULL ALTER TABLE dbo.[ashkhas] ADD [mobile_1] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','mobile_2') IS NULL ALTER TABLE dbo.[ashkhas] ADD [mobile_2] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','tel') IS NULL ALTER TABLE dbo.[ashkhas] ADD [tel] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','fax') IS NULL ALTER TABLE dbo.[ashkhas] ADD [fax] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','email') IS NULL ALTER TABLE dbo.[ashkhas] ADD [email] nvarchar(100) NULL;
IF COL_LENGTH('dbo.ashkhas','noe') IS NULL ALTER TABLE dbo.[ashkhas] ADD [noe] int NULL;
IF COL_LENGTH('dbo.ashkhas','image_kod') IS NULL ALTER TABLE dbo.[ashkhas] ADD [image_kod] nvarchar(100) NULL;
IF COL_LENGTH('dbo.ashkhas','noe_ashkhas') IS NULL ALTER TABLE dbo.[ashkhas] ADD [noe_ashkhas] int NULL;
IF COL_LENGTH('dbo.ashkhas','adress_shahr') IS NULL ALTER TABLE dbo.[ashkhas] ADD [adress_shahr] int NULL;
IF COL_LENGTH('dbo.ashkhas','kod_posti') IS NULL ALTER TABLE dbo.[ashkhas] ADD [kod_posti] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','sh_eghtesadi') IS NULL ALTER TABLE dbo.[ashkhas] ADD [sh_eghtesadi] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','sh_sabt_meli') IS NULL ALTER TABLE dbo.[ashkhas] ADD [sh_sabt_meli] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','kontrol_kod_daraei') IS NULL ALTER TABLE dbo.[ashkhas] ADD [kontrol_kod_daraei] nvarchar(50) NULL;
IF COL_LENGTH('dbo.ashkhas','ril_etebar') IS NULL ALTER TABLE dbo.[ashkhas] ADD [ril_etebar] float NULL;
GO
IF OBJECT_ID(N'dbo.ashkhas_sayer', N'U') IS NULL AND OBJECT_ID(N'dbo.ashkhas_sayer') IS NULL
CREATE TABLE dbo.[ashkhas_sayer] (
    [id] int NOT NULL CONSTRAINT PK_ashkhas_sayer PRIMARY KEY,
    [sayer] nvarchar(4000) NULL,
    [control_sorat_hesab] int NULL
);
GO
IF COL_LENGTH('dbo.ashkhas_sayer','sayer') IS NULL ALTER TABLE dbo.[ashkhas_sayer] ADD [sayer] nvarchar(4000) NULL;
IF COL_LENGTH('dbo.ashkhas_sayer','control_sorat_hesab') IS NULL ALTER TABLE dbo.[ashkhas_sayer] ADD [control_sorat_hesab] int NULL;
GO
IF OBJECT_ID(N'dbo.bors', N'U') IS NULL AND OBJECT_ID(N'dbo.bors') IS NULL
CREATE TABLE dbo.[bors] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_bors PRIMARY KEY,
    [tarikh] nvarchar(10) NULL,
    [sarmayeh] float NULL
);
GO
IF COL_LENGTH('dbo.bors','tarikh') IS NULL ALTER TABLE dbo.[bors] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.bors','sarmayeh') IS NULL ALTER TABLE dbo.[bors] ADD [sarmayeh] float NULL;
GO
IF OBJECT_ID(N'dbo.city', N'U') IS NULL AND OBJECT_ID(N'dbo.city') IS NULL
CREATE TABLE dbo.[city] (
    [cityid] int NOT NULL PRIMARY KEY,
    [city] nvarchar(100) NULL,
    [provinceid] int NULL
);
GO
IF COL_LENGTH('dbo.city','city') IS NULL ALTER TABLE dbo.[city] ADD [city] nvarchar(100) NULL;
IF COL_LENGTH('dbo.city','provinceid') IS NULL ALTER TABLE dbo.[city] ADD [provinceid] int NULL;
GO
IF OBJECT_ID(N'dbo.daryaft', N'U') IS NULL AND OBJECT_ID(N'dbo.daryaft') IS NULL
CREATE TABLE dbo.[daryaft] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_daryaft PRIMARY KEY,
    [shomareh_ghabz_daryaft] int NULL,
    [tarikh_ghabz_daryaft] nvarchar(10) NULL,
    [kod_pardakht_konandeh] int NULL,
    [noe_daryaft] int NULL,
    [tarikh] nvarchar(10) NULL,
    [shomareh_frosh] int NULL,
    [sharh] nvarchar(500) NULL,
    [sabt] bit NULL,
    [ril] float NULL,
    [ril_taffikh_ezafeh_kasri] float NULL,
    [shomareh_chek] nvarchar(50) NULL,
    [shomareh_jari] nvarchar(50) NULL,
    [tarikh_chek] nvarchar(10) NULL,
    [bank_name] nvarchar(100) NULL,
    [serial_chek] nvarchar(50) NULL,
    [kod_daryaf_konandeh] int NULL,
    [kod_sandoghdar] int NULL,
    [kod_bank_vagozari] int NULL,
    [tarikh_vagozari] nvarchar(10) NULL,
    [tarikh_vosul_vagozari] nvarchar(10) NULL,
    [noe_ashkhas] int NULL,
    [bayegani] nvarchar(4) NULL
);
GO
IF COL_LENGTH('dbo.daryaft','shomareh_ghabz_daryaft') IS NULL ALTER TABLE dbo.[daryaft] ADD [shomareh_ghabz_daryaft] int NULL;
IF COL_LENGTH('dbo.daryaft','tarikh_ghabz_daryaft') IS NULL ALTER TABLE dbo.[daryaft] ADD [tarikh_ghabz_daryaft] nvarchar(10) NULL;
IF COL_LENGTH('dbo.daryaft','kod_pardakht_konandeh') IS NULL ALTER TABLE dbo.[daryaft] ADD [kod_pardakht_konandeh] int NULL;
IF COL_LENGTH('dbo.daryaft','noe_daryaft') IS NULL ALTER TABLE dbo.[daryaft] ADD [noe_daryaft] int NULL;
IF COL_LENGTH('dbo.daryaft','tarikh') IS NULL ALTER TABLE dbo.[daryaft] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.daryaft','shomareh_frosh') IS NULL ALTER TABLE dbo.[daryaft] ADD [shomareh_frosh] int NULL;
IF COL_LENGTH('dbo.daryaft','sharh') IS NULL ALTER TABLE dbo.[daryaft] ADD [sharh] nvarchar(500) NULL;
IF COL_LENGTH('dbo.daryaft','sabt') IS NULL ALTER TABLE dbo.[daryaft] ADD [sabt] bit NULL;
IF COL_LENGTH('dbo.daryaft','ril') IS NULL ALTER TABLE dbo.[daryaft] ADD [ril] float NULL;
IF COL_LENGTH('dbo.daryaft','ril_taffikh_ezafeh_kasri') IS NULL ALTER TABLE dbo.[daryaft] ADD [ril_taffikh_ezafeh_kasri] float NULL;
IF COL_LENGTH('dbo.daryaft','shomareh_chek') IS NULL ALTER TABLE dbo.[daryaft] ADD [shomareh_chek] nvarchar(50) NULL;
IF COL_LENGTH('dbo.daryaft','shomareh_jari') IS NULL ALTER TABLE dbo.[daryaft] ADD [shomareh_jari] nvarchar(50) NULL;
IF COL_LENGTH('dbo.daryaft','tarikh_chek') IS NULL ALTER TABLE dbo.[daryaft] ADD [tarikh_chek] nvarchar(10) NULL;
IF COL_LENGTH('dbo.daryaft','bank_name') IS NULL ALTER TABLE dbo.[daryaft] ADD [bank_name] nvarchar(100) NULL;
IF COL_LENGTH('dbo.daryaft','serial_chek') IS NULL ALTER TABLE dbo.[daryaft] ADD [serial_chek] nvarchar(50) NULL;
IF COL_LENGTH('dbo.daryaft','kod_daryaf_konandeh') IS NULL ALTER TABLE dbo.[daryaft] ADD [kod_daryaf_konandeh] int NULL;
IF COL_LENGTH('dbo.daryaft','kod_sandoghdar') IS NULL ALTER TABLE dbo.[daryaft] ADD [kod_sandoghdar] int NULL;
IF COL_LENGTH('dbo.daryaft','kod_bank_vagozari') IS NULL ALTER TABLE dbo.[daryaft] ADD [kod_bank_vagozari] int NULL;
IF COL_LENGTH('dbo.daryaft','tarikh_vagozari') IS NULL ALTER TABLE dbo.[daryaft] ADD [tarikh_vagozari] nvarchar(10) NULL;
IF COL_LENGTH('dbo.daryaft','tarikh_vosul_vagozari') IS NULL ALTER TABLE dbo.[daryaft] ADD [tarikh_vosul_vagozari] nvarchar(10) NULL;
IF COL_LENGTH('dbo.daryaft','noe_ashkhas') IS NULL ALTER TABLE dbo.[daryaft] ADD [noe_ashkhas] int NULL;
IF COL_LENGTH('dbo.daryaft','bayegani') IS NULL ALTER TABLE dbo.[daryaft] ADD [bayegani] nvarchar(4) NULL;
GO
IF OBJECT_ID(N'dbo.dastrasi_new', N'U') IS NULL AND OBJECT_ID(N'dbo.dastrasi_new') IS NULL
CREATE TABLE dbo.[dastrasi_new] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_dastrasi_new PRIMARY KEY,
    [name_form] nvarchar(100) NULL,
    [noe] int NULL,
    [modir] int NULL,
    [modir_mali] int NULL,
    [modir_frosh] int NULL,
    [raeis_hesabdari] int NULL,
    [hesabdar] int NULL,
    [sandoghdar] int NULL,
    [anbardar] int NULL,
    [karpardaz] int NULL,
    [froshandeh1] int NULL,
    [froshandeh2] int NULL,
    [froshandeh3] int NULL,
    [sayer1] int NULL,
    [sayer2] int NULL,
    [sayer3] int NULL,
    [sayer4] int NULL,
    [sayer5] int NULL
);
GO
IF COL_LENGTH('dbo.dastrasi_new','name_form') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [name_form] nvarchar(100) NULL;
IF COL_LENGTH('dbo.dastrasi_new','noe') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [noe] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','modir') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [modir] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','modir_mali') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [modir_mali] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','modir_frosh') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [modir_frosh] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','raeis_hesabdari') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [raeis_hesabdari] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','hesabdar') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [hesabdar] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','sandoghdar') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [sandoghdar] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','anbardar') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [anbardar] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','karpardaz') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [karpardaz] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','froshandeh1') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [froshandeh1] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','froshandeh2') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [froshandeh2] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','froshandeh3') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [froshandeh3] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','sayer1') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [sayer1] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','sayer2') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [sayer2] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','sayer3') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [sayer3] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','sayer4') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [sayer4] int NULL;
IF COL_LENGTH('dbo.dastrasi_new','sayer5') IS NULL ALTER TABLE dbo.[dastrasi_new] ADD [sayer5] int NULL;
GO
IF OBJECT_ID(N'dbo.frosh', N'U') IS NULL AND OBJECT_ID(N'dbo.frosh') IS NULL
CREATE TABLE dbo.[frosh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_frosh PRIMARY KEY,
    [noe_frosh] int NULL,
    [tarikh_frosh] nvarchar(10) NULL,
    [kod_kharidar] int NULL,
    [frosh_shomareh_factor] int NULL,
    [vaziat_tasvieh] int NULL,
    [shomareh_sanad] int NULL,
    [sabt_hesabdari] bit NULL,
    [bayegani] nvarchar(4) NULL,
    [kod_anbardar] int NULL,
    [kod_sandoghdar] int NULL,
    [kod_hesabdar] int NULL,
    [tarikh_eslah] nvarchar(10) NULL,
    [kod_eslah_konandeh] int NULL,
    [kod_anbar] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [sharh_kala_dar_in_kharid] nvarchar(500) NULL,
    [vazn] float NULL,
    [tedad] float NULL,
    [ayar_tala] float NULL,
    [standard_vazn] float NULL,
    [ojrat_ril] float NULL,
    [ojrat_darsad_tala] float NULL,
    [arzesh_roz_tala] float NULL,
    [arzesh_kol] float NULL,
    [javaher_ril] float NULL,
    [frosh_ba_tala] bit NULL,
    [tarikh_bargasht] nvarchar(10) NULL,
    [darsad_arzesh_amani] float NULL,
    [darsad_takhfif] float NULL,
    [ghimat_tamam_shodeh_frosh] float NULL,
    [kod_bed_bes_va_raygan] int NULL,
    [noe_ashkhas] int NULL,
    [kod_frosh] int NULL,
    [fild_baz] nvarchar(100) NULL,
    [frosh_time] datetime NULL CONSTRAINT DF_frosh_frosh_time DEFAULT (getdate())
);
GO
IF COL_LENGTH('dbo.frosh','noe_frosh') IS NULL ALTER TABLE dbo.[frosh] ADD [noe_frosh] int NULL;
IF COL_LENGTH('dbo.frosh','tarikh_frosh') IS NULL ALTER TABLE dbo.[frosh] ADD [tarikh_frosh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.frosh','kod_kharidar') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_kharidar] int NULL;
IF COL_LENGTH('dbo.frosh','frosh_shomareh_factor') IS NULL ALTER TABLE dbo.[frosh] ADD [frosh_shomareh_factor] int NULL;
IF COL_LENGTH('dbo.frosh','vaziat_tasvieh') IS NULL ALTER TABLE dbo.[frosh] ADD [vaziat_tasvieh] int NULL;
IF COL_LENGTH('dbo.frosh','shomareh_sanad') IS NULL ALTER TABLE dbo.[frosh] ADD [shomareh_sanad] int NULL;
IF COL_LENGTH('dbo.frosh','sabt_hesabdari') IS NULL ALTER TABLE dbo.[frosh] ADD [sabt_hesabdari] bit NULL;
IF COL_LENGTH('dbo.frosh','bayegani') IS NULL ALTER TABLE dbo.[frosh] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.frosh','kod_anbardar') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_anbardar] int NULL;
IF COL_LENGTH('dbo.frosh','kod_sandoghdar') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_sandoghdar] int NULL;
IF COL_LENGTH('dbo.frosh','kod_hesabdar') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_hesabdar] int NULL;
IF COL_LENGTH('dbo.frosh','tarikh_eslah') IS NULL ALTER TABLE dbo.[frosh] ADD [tarikh_eslah] nvarchar(10) NULL;
IF COL_LENGTH('dbo.frosh','kod_eslah_konandeh') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_eslah_konandeh] int NULL;
IF COL_LENGTH('dbo.frosh','kod_anbar') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.frosh','kod_kala') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.frosh','sharh_kala_dar_in_kharid') IS NULL ALTER TABLE dbo.[frosh] ADD [sharh_kala_dar_in_kharid] nvarchar(500) NULL;
IF COL_LENGTH('dbo.frosh','vazn') IS NULL ALTER TABLE dbo.[frosh] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.frosh','tedad') IS NULL ALTER TABLE dbo.[frosh] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.frosh','ayar_tala') IS NULL ALTER TABLE dbo.[frosh] ADD [ayar_tala] float NULL;
IF COL_LENGTH('dbo.frosh','standard_vazn') IS NULL ALTER TABLE dbo.[frosh] ADD [standard_vazn] float NULL;
IF COL_LENGTH('dbo.frosh','ojrat_ril') IS NULL ALTER TABLE dbo.[frosh] ADD [ojrat_ril] float NULL;
IF COL_LENGTH('dbo.frosh','ojrat_darsad_tala') IS NULL ALTER TABLE dbo.[frosh] ADD [ojrat_darsad_tala] float NULL;
IF COL_LENGTH('dbo.frosh','arzesh_roz_tala') IS NULL ALTER TABLE dbo.[frosh] ADD [arzesh_roz_tala] float NULL;
IF COL_LENGTH('dbo.frosh','arzesh_kol') IS NULL ALTER TABLE dbo.[frosh] ADD [arzesh_kol] float NULL;
IF COL_LENGTH('dbo.frosh','javaher_ril') IS NULL ALTER TABLE dbo.[frosh] ADD [javaher_ril] float NULL;
IF COL_LENGTH('dbo.frosh','frosh_ba_tala') IS NULL ALTER TABLE dbo.[frosh] ADD [frosh_ba_tala] bit NULL;
IF COL_LENGTH('dbo.frosh','tarikh_bargasht') IS NULL ALTER TABLE dbo.[frosh] ADD [tarikh_bargasht] nvarchar(10) NULL;
IF COL_LENGTH('dbo.frosh','darsad_arzesh_amani') IS NULL ALTER TABLE dbo.[frosh] ADD [darsad_arzesh_amani] float NULL;
IF COL_LENGTH('dbo.frosh','darsad_takhfif') IS NULL ALTER TABLE dbo.[frosh] ADD [darsad_takhfif] float NULL;
IF COL_LENGTH('dbo.frosh','ghimat_tamam_shodeh_frosh') IS NULL ALTER TABLE dbo.[frosh] ADD [ghimat_tamam_shodeh_frosh] float NULL;
IF COL_LENGTH('dbo.frosh','kod_bed_bes_va_raygan') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_bed_bes_va_raygan] int NULL;
IF COL_LENGTH('dbo.frosh','noe_ashkhas') IS NULL ALTER TABLE dbo.[frosh] ADD [noe_ashkhas] int NULL;
IF COL_LENGTH('dbo.frosh','kod_frosh') IS NULL ALTER TABLE dbo.[frosh] ADD [kod_frosh] int NULL;
IF COL_LENGTH('dbo.frosh','fild_baz') IS NULL ALTER TABLE dbo.[frosh] ADD [fild_baz] nvarchar(100) NULL;
IF COL_LENGTH('dbo.frosh','frosh_time') IS NULL ALTER TABLE dbo.[frosh] ADD [frosh_time] datetime NULL CONSTRAINT DF_frosh_frosh_time DEFAULT (getdate());
GO
IF OBJECT_ID(N'dbo.frosh_del', N'U') IS NULL AND OBJECT_ID(N'dbo.frosh_del') IS NULL
CREATE TABLE dbo.[frosh_del] (
    [id] int NULL,
    [noe_frosh] int NULL,
    [tarikh_frosh] nvarchar(10) NULL,
    [kod_kharidar] int NULL,
    [frosh_shomareh_factor] int NULL,
    [vaziat_tasvieh] int NULL,
    [shomareh_sanad] int NULL,
    [sabt_hesabdari] bit NULL,
    [bayegani] nvarchar(4) NULL,
    [kod_anbardar] int NULL,
    [kod_sandoghdar] int NULL,
    [kod_hesabdar] int NULL,
    [tarikh_eslah] nvarchar(10) NULL,
    [kod_eslah_konandeh] int NULL,
    [kod_anbar] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [sharh_kala_dar_in_kharid] nvarchar(500) NULL,
    [vazn] float NULL,
    [tedad] float NULL,
    [ayar_tala] float NULL,
    [standard_vazn] float NULL,
    [ojrat_ril] float NULL,
    [ojrat_darsad_tala] float NULL,
    [arzesh_roz_tala] float NULL,
    [arzesh_kol] float NULL,
    [javaher_ril] float NULL,
    [frosh_ba_tala] bit NULL,
    [tarikh_bargasht] nvarchar(10) NULL,
    [darsad_arzesh_amani] float NULL,
    [darsad_takhfif] float NULL,
    [ghimat_tamam_shodeh_frosh] float NULL,
    [kod_bed_bes_va_raygan] int NULL,
    [noe_ashkhas] int NULL,
    [kod_frosh] int NULL,
    [fild_baz] nvarchar(100) NULL,
    [frosh_time] datetime NULL,
    [time_hazf] datetime NULL CONSTRAINT DF_frosh_del_time_hazf DEFAULT (getdate())
);
GO
IF COL_LENGTH('dbo.frosh_del','id') IS NULL ALTER TABLE dbo.[frosh_del] ADD [id] int NULL;
IF COL_LENGTH('dbo.frosh_del','noe_frosh') IS NULL ALTER TABLE dbo.[frosh_del] ADD [noe_frosh] int NULL;
IF COL_LENGTH('dbo.frosh_del','tarikh_frosh') IS NULL ALTER TABLE dbo.[frosh_del] ADD [tarikh_frosh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.frosh_del','kod_kharidar') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_kharidar] int NULL;
IF COL_LENGTH('dbo.frosh_del','frosh_shomareh_factor') IS NULL ALTER TABLE dbo.[frosh_del] ADD [frosh_shomareh_factor] int NULL;
IF COL_LENGTH('dbo.frosh_del','vaziat_tasvieh') IS NULL ALTER TABLE dbo.[frosh_del] ADD [vaziat_tasvieh] int NULL;
IF COL_LENGTH('dbo.frosh_del','shomareh_sanad') IS NULL ALTER TABLE dbo.[frosh_del] ADD [shomareh_sanad] int NULL;
IF COL_LENGTH('dbo.frosh_del','sabt_hesabdari') IS NULL ALTER TABLE dbo.[frosh_del] ADD [sabt_hesabdari] bit NULL;
IF COL_LENGTH('dbo.frosh_del','bayegani') IS NULL ALTER TABLE dbo.[frosh_del] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.frosh_del','kod_anbardar') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_anbardar] int NULL;
IF COL_LENGTH('dbo.frosh_del','kod_sandoghdar') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_sandoghdar] int NULL;
IF COL_LENGTH('dbo.frosh_del','kod_hesabdar') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_hesabdar] int NULL;
IF COL_LENGTH('dbo.frosh_del','tarikh_eslah') IS NULL ALTER TABLE dbo.[frosh_del] ADD [tarikh_eslah] nvarchar(10) NULL;
IF COL_LENGTH('dbo.frosh_del','kod_eslah_konandeh') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_eslah_konandeh] int NULL;
IF COL_LENGTH('dbo.frosh_del','kod_anbar') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.frosh_del','kod_kala') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.frosh_del','sharh_kala_dar_in_kharid') IS NULL ALTER TABLE dbo.[frosh_del] ADD [sharh_kala_dar_in_kharid] nvarchar(500) NULL;
IF COL_LENGTH('dbo.frosh_del','vazn') IS NULL ALTER TABLE dbo.[frosh_del] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.frosh_del','tedad') IS NULL ALTER TABLE dbo.[frosh_del] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.frosh_del','ayar_tala') IS NULL ALTER TABLE dbo.[frosh_del] ADD [ayar_tala] float NULL;
IF COL_LENGTH('dbo.frosh_del','standard_vazn') IS NULL ALTER TABLE dbo.[frosh_del] ADD [standard_vazn] float NULL;
IF COL_LENGTH('dbo.frosh_del','ojrat_ril') IS NULL ALTER TABLE dbo.[frosh_del] ADD [ojrat_ril] float NULL;
IF COL_LENGTH('dbo.frosh_del','ojrat_darsad_tala') IS NULL ALTER TABLE dbo.[frosh_del] ADD [ojrat_darsad_tala] float NULL;
IF COL_LENGTH('dbo.frosh_del','arzesh_roz_tala') IS NULL ALTER TABLE dbo.[frosh_del] ADD [arzesh_roz_tala] float NULL;
IF COL_LENGTH('dbo.frosh_del','arzesh_kol') IS NULL ALTER TABLE dbo.[frosh_del] ADD [arzesh_kol] float NULL;
IF COL_LENGTH('dbo.frosh_del','javaher_ril') IS NULL ALTER TABLE dbo.[frosh_del] ADD [javaher_ril] float NULL;
IF COL_LENGTH('dbo.frosh_del','frosh_ba_tala') IS NULL ALTER TABLE dbo.[frosh_del] ADD [frosh_ba_tala] bit NULL;
IF COL_LENGTH('dbo.frosh_del','tarikh_bargasht') IS NULL ALTER TABLE dbo.[frosh_del] ADD [tarikh_bargasht] nvarchar(10) NULL;
IF COL_LENGTH('dbo.frosh_del','darsad_arzesh_amani') IS NULL ALTER TABLE dbo.[frosh_del] ADD [darsad_arzesh_amani] float NULL;
IF COL_LENGTH('dbo.frosh_del','darsad_takhfif') IS NULL ALTER TABLE dbo.[frosh_del] ADD [darsad_takhfif] float NULL;
IF COL_LENGTH('dbo.frosh_del','ghimat_tamam_shodeh_frosh') IS NULL ALTER TABLE dbo.[frosh_del] ADD [ghimat_tamam_shodeh_frosh] float NULL;
IF COL_LENGTH('dbo.frosh_del','kod_bed_bes_va_raygan') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_bed_bes_va_raygan] int NULL;
IF COL_LENGTH('dbo.frosh_del','noe_ashkhas') IS NULL ALTER TABLE dbo.[frosh_del] ADD [noe_ashkhas] int NULL;
IF COL_LENGTH('dbo.frosh_del','kod_frosh') IS NULL ALTER TABLE dbo.[frosh_del] ADD [kod_frosh] int NULL;
IF COL_LENGTH('dbo.frosh_del','fild_baz') IS NULL ALTER TABLE dbo.[frosh_del] ADD [fild_baz] nvarchar(100) NULL;
IF COL_LENGTH('dbo.frosh_del','frosh_time') IS NULL ALTER TABLE dbo.[frosh_del] ADD [frosh_time] datetime NULL;
IF COL_LENGTH('dbo.frosh_del','time_hazf') IS NULL ALTER TABLE dbo.[frosh_del] ADD [time_hazf] datetime NULL CONSTRAINT DF_frosh_del_time_hazf DEFAULT (getdate());
GO
IF OBJECT_ID(N'dbo.frosh_kharid_sayer', N'U') IS NULL AND OBJECT_ID(N'dbo.frosh_kharid_sayer') IS NULL
CREATE TABLE dbo.[frosh_kharid_sayer] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_frosh_kharid_sayer PRIMARY KEY,
    [bayegani] nvarchar(4) NULL,
    [shomareh] int NULL,
    [noe_form] int NULL,
    [noe_groh] int NULL,
    [sharh] nvarchar(4000) NULL
);
GO
IF COL_LENGTH('dbo.frosh_kharid_sayer','bayegani') IS NULL ALTER TABLE dbo.[frosh_kharid_sayer] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.frosh_kharid_sayer','shomareh') IS NULL ALTER TABLE dbo.[frosh_kharid_sayer] ADD [shomareh] int NULL;
IF COL_LENGTH('dbo.frosh_kharid_sayer','noe_form') IS NULL ALTER TABLE dbo.[frosh_kharid_sayer] ADD [noe_form] int NULL;
IF COL_LENGTH('dbo.frosh_kharid_sayer','noe_groh') IS NULL ALTER TABLE dbo.[frosh_kharid_sayer] ADD [noe_groh] int NULL;
IF COL_LENGTH('dbo.frosh_kharid_sayer','sharh') IS NULL ALTER TABLE dbo.[frosh_kharid_sayer] ADD [sharh] nvarchar(4000) NULL;
GO
IF OBJECT_ID(N'dbo.hesab_aghsati', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_aghsati') IS NULL
CREATE TABLE dbo.[hesab_aghsati] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hesab_aghsati PRIMARY KEY,
    [kod_kharidar] int NULL,
    [tarikh_sarresid] nvarchar(10) NULL,
    [ril] float NULL,
    [noe_ghest] int NULL
);
GO
IF COL_LENGTH('dbo.hesab_aghsati','kod_kharidar') IS NULL ALTER TABLE dbo.[hesab_aghsati] ADD [kod_kharidar] int NULL;
IF COL_LENGTH('dbo.hesab_aghsati','tarikh_sarresid') IS NULL ALTER TABLE dbo.[hesab_aghsati] ADD [tarikh_sarresid] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hesab_aghsati','ril') IS NULL ALTER TABLE dbo.[hesab_aghsati] ADD [ril] float NULL;
IF COL_LENGTH('dbo.hesab_aghsati','noe_ghest') IS NULL ALTER TABLE dbo.[hesab_aghsati] ADD [noe_ghest] int NULL;
GO
IF OBJECT_ID(N'dbo.hesab_asnad_auto', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_asnad_auto') IS NULL
CREATE TABLE dbo.[hesab_asnad_auto] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hesab_asnad_auto PRIMARY KEY,
    [id_other] int NULL,
    [tarikh] nvarchar(10) NULL,
    [shomareh] int NULL,
    [shomareh_auto] int NULL,
    [moi_id] int NULL,
    [tafzil_1] int NULL,
    [tafzil_2] int NULL,
    [tafzil_3] int NULL,
    [modir_id] int NULL,
    [noe] int NULL,
    [shomareh_factor] int NULL,
    [tarikh_factor] nvarchar(10) NULL,
    [kod_hesabdar] int NULL,
    [sabt] bit NULL,
    [tarikh_eslah_sanad] nvarchar(10) NULL,
    [kod_eslah_konandeh] int NULL,
    [sharh] nvarchar(500) NULL,
    [debit] float NULL,
    [credit] float NULL,
    [vazn] float NULL,
    [vazn_darsadi] float NULL,
    [tedad] float NULL,
    [ojrat] float NULL,
    [atf] nvarchar(100) NULL,
    [bayegani] nvarchar(4) NULL,
    [shomareh_update] int NULL,
    [sabt_kol] bit NULL
);
GO
IF COL_LENGTH('dbo.hesab_asnad_auto','id_other') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [id_other] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tarikh') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','shomareh') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [shomareh] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','shomareh_auto') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [shomareh_auto] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','moi_id') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [moi_id] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tafzil_1') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tafzil_1] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tafzil_2') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tafzil_2] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tafzil_3') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tafzil_3] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','modir_id') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [modir_id] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','noe') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [noe] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','shomareh_factor') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [shomareh_factor] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tarikh_factor') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tarikh_factor] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','kod_hesabdar') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [kod_hesabdar] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','sabt') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [sabt] bit NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tarikh_eslah_sanad') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tarikh_eslah_sanad] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','kod_eslah_konandeh') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [kod_eslah_konandeh] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','sharh') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [sharh] nvarchar(500) NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','debit') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [debit] float NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','credit') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [credit] float NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','vazn') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','vazn_darsadi') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [vazn_darsadi] float NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','tedad') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','ojrat') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [ojrat] float NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','atf') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [atf] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','bayegani') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','shomareh_update') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [shomareh_update] int NULL;
IF COL_LENGTH('dbo.hesab_asnad_auto','sabt_kol') IS NULL ALTER TABLE dbo.[hesab_asnad_auto] ADD [sabt_kol] bit NULL;
GO
IF OBJECT_ID(N'dbo.hesab_groh', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_groh') IS NULL
CREATE TABLE dbo.[hesab_groh] (
    [id] int NOT NULL CONSTRAINT PK_hesab_groh PRIMARY KEY,
    [group_title] nvarchar(250) NULL
);
GO
IF COL_LENGTH('dbo.hesab_groh','group_title') IS NULL ALTER TABLE dbo.[hesab_groh] ADD [group_title] nvarchar(250) NULL;
GO
IF OBJECT_ID(N'dbo.hesab_kol', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_kol') IS NULL
CREATE TABLE dbo.[hesab_kol] (
    [id] int NOT NULL CONSTRAINT PK_hesab_kol PRIMARY KEY,
    [kol_title] nvarchar(250) NULL,
    [type] int NULL
);
GO
IF COL_LENGTH('dbo.hesab_kol','kol_title') IS NULL ALTER TABLE dbo.[hesab_kol] ADD [kol_title] nvarchar(250) NULL;
IF COL_LENGTH('dbo.hesab_kol','type') IS NULL ALTER TABLE dbo.[hesab_kol] ADD [type] int NULL;
GO
IF OBJECT_ID(N'dbo.hesab_moi', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_moi') IS NULL
CREATE TABLE dbo.[hesab_moi] (
    [id] int NOT NULL CONSTRAINT PK_hesab_moi PRIMARY KEY,
    [moi_title] nvarchar(250) NULL,
    [type] int NULL,
    [sanad_auto] int NULL
);
GO
IF COL_LENGTH('dbo.hesab_moi','moi_title') IS NULL ALTER TABLE dbo.[hesab_moi] ADD [moi_title] nvarchar(250) NULL;
IF COL_LENGTH('dbo.hesab_moi','type') IS NULL ALTER TABLE dbo.[hesab_moi] ADD [type] int NULL;
IF COL_LENGTH('dbo.hesab_moi','sanad_auto') IS NULL ALTER TABLE dbo.[hesab_moi] ADD [sanad_auto] int NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_ahkam', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_ahkam') IS NULL
CREATE TABLE dbo.[hoghogh_ahkam] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_ahkam PRIMARY KEY,
    [id_ashkhas] int NULL,
    [sharh_hokm] nvarchar(500) NULL,
    [shomareh_hokm] int NULL,
    [tarikh_shoroe] nvarchar(10) NULL,
    [kod_shoghl] nvarchar(50) NULL,
    [kod_estekhtam] int NULL,
    [kod_jensiat] int NULL,
    [kod_tahaol] int NULL,
    [tedad_farzand] int NULL,
    [shomareh_bimeh] nvarchar(50) NULL,
    [shomareh_hesab] nvarchar(50) NULL,
    [kod_bank] int NULL,
    [kod_madrak_tahsili] int NULL,
    [reshteh_tahsili] nvarchar(100) NULL,
    [kod_noe_bimeh] int NULL,
    [tarikh_estekhtam] nvarchar(10) NULL,
    [kod_mohasebeh_bimeh] int NULL,
    [kod_mohasebeh_maliat] int NULL,
    [kod_mohasebeh_ezafeh_kari] int NULL,
    [kod_mohasebeh_item_kamel] int NULL,
    [kod_tark_kar] int NULL,
    [item1] float NULL,
    [item2] float NULL,
    [item3] float NULL,
    [item4] float NULL,
    [item5] float NULL,
    [item6] float NULL,
    [item7] float NULL,
    [item8] float NULL,
    [item9] float NULL,
    [item10] float NULL,
    [item11] float NULL,
    [item12] float NULL,
    [item13] float NULL,
    [item14] float NULL,
    [item15] float NULL,
    [kod_groh] int NULL,
    [bayegani] nvarchar(4) NULL,
    [tarikh_tark_kar] nvarchar(10) NULL,
    [kod_shobeh_daraei] int NULL,
    [name_famil] nvarchar(250) NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_ahkam','id_ashkhas') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [id_ashkhas] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','sharh_hokm') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [sharh_hokm] nvarchar(500) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','shomareh_hokm') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [shomareh_hokm] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','tarikh_shoroe') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [tarikh_shoroe] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_shoghl') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_shoghl] nvarchar(50) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_estekhtam') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_estekhtam] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_jensiat') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_jensiat] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_tahaol') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_tahaol] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','tedad_farzand') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [tedad_farzand] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','shomareh_bimeh') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [shomareh_bimeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','shomareh_hesab') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [shomareh_hesab] nvarchar(50) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_bank') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_bank] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_madrak_tahsili') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_madrak_tahsili] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','reshteh_tahsili') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [reshteh_tahsili] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_noe_bimeh') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_noe_bimeh] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','tarikh_estekhtam') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [tarikh_estekhtam] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_mohasebeh_bimeh') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_mohasebeh_bimeh] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_mohasebeh_maliat') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_mohasebeh_maliat] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_mohasebeh_ezafeh_kari') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_mohasebeh_ezafeh_kari] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_mohasebeh_item_kamel') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_mohasebeh_item_kamel] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_tark_kar') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_tark_kar] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item1') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item1] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item2') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item2] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item3') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item3] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item4') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item4] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item5') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item5] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item6') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item6] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item7') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item7] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item8') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item8] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item9') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item9] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item10') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item10] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item11') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item11] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item12') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item12] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item13') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item13] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item14') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item14] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','item15') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [item15] float NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_groh') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_groh] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','bayegani') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','tarikh_tark_kar') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [tarikh_tark_kar] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','kod_shobeh_daraei') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [kod_shobeh_daraei] int NULL;
IF COL_LENGTH('dbo.hoghogh_ahkam','name_famil') IS NULL ALTER TABLE dbo.[hoghogh_ahkam] ADD [name_famil] nvarchar(250) NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_groh', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_groh') IS NULL
CREATE TABLE dbo.[hoghogh_groh] (
    [id_groh] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_groh PRIMARY KEY,
    [name_groh] nvarchar(250) NULL,
    [kod_markaz_hazineh] int NULL,
    [kod_mohasebeh_bimeh] int NULL,
    [kod_mohasebeh_maliat] int NULL,
    [kod_mohasebeh_ezafeh_kari] int NULL,
    [kod_mohasebeh_item_kamel] int NULL,
    [kar_code] nvarchar(50) NULL,
    [kar_rate] float NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_groh','name_groh') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [name_groh] nvarchar(250) NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kod_markaz_hazineh') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kod_markaz_hazineh] int NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kod_mohasebeh_bimeh') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kod_mohasebeh_bimeh] int NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kod_mohasebeh_maliat') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kod_mohasebeh_maliat] int NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kod_mohasebeh_ezafeh_kari') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kod_mohasebeh_ezafeh_kari] int NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kod_mohasebeh_item_kamel') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kod_mohasebeh_item_kamel] int NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kar_code') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kar_code] nvarchar(50) NULL;
IF COL_LENGTH('dbo.hoghogh_groh','kar_rate') IS NULL ALTER TABLE dbo.[hoghogh_groh] ADD [kar_rate] float NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_item_hoghogh', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_item_hoghogh') IS NULL
CREATE TABLE dbo.[hoghogh_item_hoghogh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_item_hoghogh PRIMARY KEY,
    [name_item1] nvarchar(100) NULL,
    [name_item2] nvarchar(100) NULL,
    [name_item3] nvarchar(100) NULL,
    [name_item4] nvarchar(100) NULL,
    [name_item5] nvarchar(100) NULL,
    [name_item6] nvarchar(100) NULL,
    [name_item7] nvarchar(100) NULL,
    [name_item8] nvarchar(100) NULL,
    [name_item9] nvarchar(100) NULL,
    [name_item10] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item1') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item1] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item2') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item2] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item3') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item3] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item4') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item4] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item5') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item5] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item6') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item6] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item7') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item7] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item8') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item8] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item9') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item9] nvarchar(100) NULL;
IF COL_LENGTH('dbo.hoghogh_item_hoghogh','name_item10') IS NULL ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [name_item10] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_itemhaye_kamel', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_itemhaye_kamel') IS NULL
CREATE TABLE dbo.[hoghogh_itemhaye_kamel] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_itemhaye_kamel PRIMARY KEY,
    [sharh_noe_kamel] nvarchar(250) NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_itemhaye_kamel','sharh_noe_kamel') IS NULL ALTER TABLE dbo.[hoghogh_itemhaye_kamel] ADD [sharh_noe_kamel] nvarchar(250) NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_itemhayeh_mashmol_ezafehkar', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_itemhayeh_mashmol_ezafehkar') IS NULL
CREATE TABLE dbo.[hoghogh_itemhayeh_mashmol_ezafehkar] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_itemhayeh_mashmol_ezafehkar PRIMARY KEY,
    [sharh_noe_mohasebeh_ezafeh_kar] nvarchar(250) NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_itemhayeh_mashmol_ezafehkar','sharh_noe_mohasebeh_ezafeh_kar') IS NULL ALTER TABLE dbo.[hoghogh_itemhayeh_mashmol_ezafehkar] ADD [sharh_noe_mohasebeh_ezafeh_kar] nvarchar(250) NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_karkard', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_karkard') IS NULL
CREATE TABLE dbo.[hoghogh_karkard] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_karkard PRIMARY KEY,
    [kod_karkonan] int NULL,
    [sal] nvarchar(4) NULL,
    [mah] int NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_karkard','kod_karkonan') IS NULL ALTER TABLE dbo.[hoghogh_karkard] ADD [kod_karkonan] int NULL;
IF COL_LENGTH('dbo.hoghogh_karkard','sal') IS NULL ALTER TABLE dbo.[hoghogh_karkard] ADD [sal] nvarchar(4) NULL;
IF COL_LENGTH('dbo.hoghogh_karkard','mah') IS NULL ALTER TABLE dbo.[hoghogh_karkard] ADD [mah] int NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_vam', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_vam') IS NULL
CREATE TABLE dbo.[hoghogh_vam] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_vam PRIMARY KEY,
    [id_ashkhas] int NULL,
    [tarikh_vam] nvarchar(10) NULL,
    [ril_vam] float NULL,
    [tedad_ghest] int NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_vam','id_ashkhas') IS NULL ALTER TABLE dbo.[hoghogh_vam] ADD [id_ashkhas] int NULL;
IF COL_LENGTH('dbo.hoghogh_vam','tarikh_vam') IS NULL ALTER TABLE dbo.[hoghogh_vam] ADD [tarikh_vam] nvarchar(10) NULL;
IF COL_LENGTH('dbo.hoghogh_vam','ril_vam') IS NULL ALTER TABLE dbo.[hoghogh_vam] ADD [ril_vam] float NULL;
IF COL_LENGTH('dbo.hoghogh_vam','tedad_ghest') IS NULL ALTER TABLE dbo.[hoghogh_vam] ADD [tedad_ghest] int NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_zarib_bimeh', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_zarib_bimeh') IS NULL
CREATE TABLE dbo.[hoghogh_zarib_bimeh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_zarib_bimeh PRIMARY KEY,
    [sharh_noe_bimeh] nvarchar(250) NULL,
    [kod_hesab_bimeh] int NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_zarib_bimeh','sharh_noe_bimeh') IS NULL ALTER TABLE dbo.[hoghogh_zarib_bimeh] ADD [sharh_noe_bimeh] nvarchar(250) NULL;
IF COL_LENGTH('dbo.hoghogh_zarib_bimeh','kod_hesab_bimeh') IS NULL ALTER TABLE dbo.[hoghogh_zarib_bimeh] ADD [kod_hesab_bimeh] int NULL;
GO
IF OBJECT_ID(N'dbo.hoghogh_zarib_maliat', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_zarib_maliat') IS NULL
CREATE TABLE dbo.[hoghogh_zarib_maliat] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_zarib_maliat PRIMARY KEY,
    [name_noe_maliat] nvarchar(250) NULL,
    [kod_hesab_darari] int NULL
);
GO
IF COL_LENGTH('dbo.hoghogh_zarib_maliat','name_noe_maliat') IS NULL ALTER TABLE dbo.[hoghogh_zarib_maliat] ADD [name_noe_maliat] nvarchar(250) NULL;
IF COL_LENGTH('dbo.hoghogh_zarib_maliat','kod_hesab_darari') IS NULL ALTER TABLE dbo.[hoghogh_zarib_maliat] ADD [kod_hesab_darari] int NULL;
GO
IF OBJECT_ID(N'dbo.javaher', N'U') IS NULL AND OBJECT_ID(N'dbo.javaher') IS NULL
CREATE TABLE dbo.[javaher] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_javaher PRIMARY KEY,
    [tarikh] nvarchar(10) NULL,
    [shomareh_factor] int NULL,
    [shomareh_factor_froshandeh] nvarchar(50) NULL,
    [barcode_froshandeh] nvarchar(50) NULL,
    [kod_noe_kharid] int NULL,
    [kod_javaher] nvarchar(16) NULL,
    [kod_anbar] int NULL,
    [kod_payeh_ojrat] int NULL,
    [vazn] float NULL,
    [ayar_tala] float NULL,
    [standard_vazn] float NULL,
    [ojrat_ril] float NULL,
    [ojrat_darsad_tala] float NULL,
    [ril] float NULL,
    [tedad] float NULL,
    [kod_mekhrajkar] int NULL,
    [kharid_ba_tala] bit NULL,
    [arzesh_roz_tala] float NULL,
    [kod_anbardar] int NULL,
    [kod_sandoghdar] int NULL,
    [sabt] bit NULL,
    [mojodi_aval_doreh] bit NULL,
    [bayegani] nvarchar(4) NULL,
    [id_kharid] int NULL
);
GO
IF COL_LENGTH('dbo.javaher','tarikh') IS NULL ALTER TABLE dbo.[javaher] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.javaher','shomareh_factor') IS NULL ALTER TABLE dbo.[javaher] ADD [shomareh_factor] int NULL;
IF COL_LENGTH('dbo.javaher','shomareh_factor_froshandeh') IS NULL ALTER TABLE dbo.[javaher] ADD [shomareh_factor_froshandeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.javaher','barcode_froshandeh') IS NULL ALTER TABLE dbo.[javaher] ADD [barcode_froshandeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.javaher','kod_noe_kharid') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_noe_kharid] int NULL;
IF COL_LENGTH('dbo.javaher','kod_javaher') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_javaher] nvarchar(16) NULL;
IF COL_LENGTH('dbo.javaher','kod_anbar') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.javaher','kod_payeh_ojrat') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_payeh_ojrat] int NULL;
IF COL_LENGTH('dbo.javaher','vazn') IS NULL ALTER TABLE dbo.[javaher] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.javaher','ayar_tala') IS NULL ALTER TABLE dbo.[javaher] ADD [ayar_tala] float NULL;
IF COL_LENGTH('dbo.javaher','standard_vazn') IS NULL ALTER TABLE dbo.[javaher] ADD [standard_vazn] float NULL;
IF COL_LENGTH('dbo.javaher','ojrat_ril') IS NULL ALTER TABLE dbo.[javaher] ADD [ojrat_ril] float NULL;
IF COL_LENGTH('dbo.javaher','ojrat_darsad_tala') IS NULL ALTER TABLE dbo.[javaher] ADD [ojrat_darsad_tala] float NULL;
IF COL_LENGTH('dbo.javaher','ril') IS NULL ALTER TABLE dbo.[javaher] ADD [ril] float NULL;
IF COL_LENGTH('dbo.javaher','tedad') IS NULL ALTER TABLE dbo.[javaher] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.javaher','kod_mekhrajkar') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_mekhrajkar] int NULL;
IF COL_LENGTH('dbo.javaher','kharid_ba_tala') IS NULL ALTER TABLE dbo.[javaher] ADD [kharid_ba_tala] bit NULL;
IF COL_LENGTH('dbo.javaher','arzesh_roz_tala') IS NULL ALTER TABLE dbo.[javaher] ADD [arzesh_roz_tala] float NULL;
IF COL_LENGTH('dbo.javaher','kod_anbardar') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_anbardar] int NULL;
IF COL_LENGTH('dbo.javaher','kod_sandoghdar') IS NULL ALTER TABLE dbo.[javaher] ADD [kod_sandoghdar] int NULL;
IF COL_LENGTH('dbo.javaher','sabt') IS NULL ALTER TABLE dbo.[javaher] ADD [sabt] bit NULL;
IF COL_LENGTH('dbo.javaher','mojodi_aval_doreh') IS NULL ALTER TABLE dbo.[javaher] ADD [mojodi_aval_doreh] bit NULL;
IF COL_LENGTH('dbo.javaher','bayegani') IS NULL ALTER TABLE dbo.[javaher] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.javaher','id_kharid') IS NULL ALTER TABLE dbo.[javaher] ADD [id_kharid] int NULL;
GO
IF OBJECT_ID(N'dbo.javaher_sang', N'U') IS NULL AND OBJECT_ID(N'dbo.javaher_sang') IS NULL
CREATE TABLE dbo.[javaher_sang] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_javaher_sang PRIMARY KEY,
    [id_javaher] nvarchar(16) NULL,
    [name_sang] nvarchar(100) NULL,
    [vazn] float NULL,
    [tedad] float NULL,
    [ril] float NULL,
    [noe] int NULL,
    [id_kharid] int NULL
);
GO
IF COL_LENGTH('dbo.javaher_sang','id_javaher') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [id_javaher] nvarchar(16) NULL;
IF COL_LENGTH('dbo.javaher_sang','name_sang') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [name_sang] nvarchar(100) NULL;
IF COL_LENGTH('dbo.javaher_sang','vazn') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.javaher_sang','tedad') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.javaher_sang','ril') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [ril] float NULL;
IF COL_LENGTH('dbo.javaher_sang','noe') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [noe] int NULL;
IF COL_LENGTH('dbo.javaher_sang','id_kharid') IS NULL ALTER TABLE dbo.[javaher_sang] ADD [id_kharid] int NULL;
GO
IF OBJECT_ID(N'dbo.kala', N'U') IS NULL AND OBJECT_ID(N'dbo.kala') IS NULL
CREATE TABLE dbo.[kala] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_kala PRIMARY KEY,
    [groh_kala_id] int NULL,
    [dasteh_kala_id] int NULL,
    [kala_id] int NULL,
    [full_kod] nvarchar(16) NULL,
    [barcode] nvarchar(50) NULL,
    [name] nvarchar(250) NULL,
    [moshakhasat] nvarchar(500) NULL,
    [sharh] nvarchar(500) NULL,
    [image_kod] nvarchar(100) NULL,
    [vahed_meghdari] int NULL,
    [maliat] float NULL,
    [kala_active] bit NULL,
    [darsad_sood] float NULL,
    [ril] float NULL,
    [fi_hamkar] float NULL,
    [fi_karkhaneh] float NULL,
    [fi_standard] float NULL,
    [darsad_standard] float NULL
);
GO
IF COL_LENGTH('dbo.kala','groh_kala_id') IS NULL ALTER TABLE dbo.[kala] ADD [groh_kala_id] int NULL;
IF COL_LENGTH('dbo.kala','dasteh_kala_id') IS NULL ALTER TABLE dbo.[kala] ADD [dasteh_kala_id] int NULL;
IF COL_LENGTH('dbo.kala','kala_id') IS NULL ALTER TABLE dbo.[kala] ADD [kala_id] int NULL;
IF COL_LENGTH('dbo.kala','full_kod') IS NULL ALTER TABLE dbo.[kala] ADD [full_kod] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kala','barcode') IS NULL ALTER TABLE dbo.[kala] ADD [barcode] nvarchar(50) NULL;
IF COL_LENGTH('dbo.kala','name') IS NULL ALTER TABLE dbo.[kala] ADD [name] nvarchar(250) NULL;
IF COL_LENGTH('dbo.kala','moshakhasat') IS NULL ALTER TABLE dbo.[kala] ADD [moshakhasat] nvarchar(500) NULL;
IF COL_LENGTH('dbo.kala','sharh') IS NULL ALTER TABLE dbo.[kala] ADD [sharh] nvarchar(500) NULL;
IF COL_LENGTH('dbo.kala','image_kod') IS NULL ALTER TABLE dbo.[kala] ADD [image_kod] nvarchar(100) NULL;
IF COL_LENGTH('dbo.kala','vahed_meghdari') IS NULL ALTER TABLE dbo.[kala] ADD [vahed_meghdari] int NULL;
IF COL_LENGTH('dbo.kala','maliat') IS NULL ALTER TABLE dbo.[kala] ADD [maliat] float NULL;
IF COL_LENGTH('dbo.kala','kala_active') IS NULL ALTER TABLE dbo.[kala] ADD [kala_active] bit NULL;
IF COL_LENGTH('dbo.kala','darsad_sood') IS NULL ALTER TABLE dbo.[kala] ADD [darsad_sood] float NULL;
IF COL_LENGTH('dbo.kala','ril') IS NULL ALTER TABLE dbo.[kala] ADD [ril] float NULL;
IF COL_LENGTH('dbo.kala','fi_hamkar') IS NULL ALTER TABLE dbo.[kala] ADD [fi_hamkar] float NULL;
IF COL_LENGTH('dbo.kala','fi_karkhaneh') IS NULL ALTER TABLE dbo.[kala] ADD [fi_karkhaneh] float NULL;
IF COL_LENGTH('dbo.kala','fi_standard') IS NULL ALTER TABLE dbo.[kala] ADD [fi_standard] float NULL;
IF COL_LENGTH('dbo.kala','darsad_standard') IS NULL ALTER TABLE dbo.[kala] ADD [darsad_standard] float NULL;
GO
IF OBJECT_ID(N'dbo.kala_fehrest', N'U') IS NULL AND OBJECT_ID(N'dbo.kala_fehrest') IS NULL
CREATE TABLE dbo.[kala_fehrest] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_kala_fehrest PRIMARY KEY,
    [radif] int NULL,
    [tab] int NULL,
    [name_tab] nvarchar(100) NULL,
    [kod_kala] nvarchar(16) NULL
);
GO
IF COL_LENGTH('dbo.kala_fehrest','radif') IS NULL ALTER TABLE dbo.[kala_fehrest] ADD [radif] int NULL;
IF COL_LENGTH('dbo.kala_fehrest','tab') IS NULL ALTER TABLE dbo.[kala_fehrest] ADD [tab] int NULL;
IF COL_LENGTH('dbo.kala_fehrest','name_tab') IS NULL ALTER TABLE dbo.[kala_fehrest] ADD [name_tab] nvarchar(100) NULL;
IF COL_LENGTH('dbo.kala_fehrest','kod_kala') IS NULL ALTER TABLE dbo.[kala_fehrest] ADD [kod_kala] nvarchar(16) NULL;
GO
IF OBJECT_ID(N'dbo.kala_new_barcode', N'U') IS NULL AND OBJECT_ID(N'dbo.kala_new_barcode') IS NULL
CREATE TABLE dbo.[kala_new_barcode] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_kala_new_barcode PRIMARY KEY,
    [full_kod] nvarchar(16) NULL,
    [barcode] nvarchar(50) NULL,
    [ril] float NULL,
    [fi_hamkar] float NULL,
    [fi_karkhaneh] float NULL
);
GO
IF COL_LENGTH('dbo.kala_new_barcode','full_kod') IS NULL ALTER TABLE dbo.[kala_new_barcode] ADD [full_kod] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kala_new_barcode','barcode') IS NULL ALTER TABLE dbo.[kala_new_barcode] ADD [barcode] nvarchar(50) NULL;
IF COL_LENGTH('dbo.kala_new_barcode','ril') IS NULL ALTER TABLE dbo.[kala_new_barcode] ADD [ril] float NULL;
IF COL_LENGTH('dbo.kala_new_barcode','fi_hamkar') IS NULL ALTER TABLE dbo.[kala_new_barcode] ADD [fi_hamkar] float NULL;
IF COL_LENGTH('dbo.kala_new_barcode','fi_karkhaneh') IS NULL ALTER TABLE dbo.[kala_new_barcode] ADD [fi_karkhaneh] float NULL;
GO
IF OBJECT_ID(N'dbo.kala_sayer', N'U') IS NULL AND OBJECT_ID(N'dbo.kala_sayer') IS NULL
CREATE TABLE dbo.[kala_sayer] (
    [full_kod] nvarchar(16) NULL,
    [vahed_meghdari] int NULL
);
GO
IF COL_LENGTH('dbo.kala_sayer','full_kod') IS NULL ALTER TABLE dbo.[kala_sayer] ADD [full_kod] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kala_sayer','vahed_meghdari') IS NULL ALTER TABLE dbo.[kala_sayer] ADD [vahed_meghdari] int NULL;
GO
IF OBJECT_ID(N'dbo.kharid', N'U') IS NULL AND OBJECT_ID(N'dbo.kharid') IS NULL
CREATE TABLE dbo.[kharid] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_kharid PRIMARY KEY,
    [kod_noe_kharid] int NULL,
    [tarikh] nvarchar(10) NULL,
    [shomareh_factor] int NULL,
    [kod_froshandeh] int NULL,
    [shomareh_factor_froshandeh] nvarchar(50) NULL,
    [nahveh_tasvieh] int NULL,
    [shomareh_sanad] int NULL,
    [sabt_hesabdari] bit NULL,
    [bayegani] nvarchar(4) NULL,
    [barcode_froshandeh] nvarchar(50) NULL,
    [barcode_kala] nvarchar(50) NULL,
    [mojodi_aval_doreh] bit NULL,
    [maliat] float NULL,
    [kod_anbardar] int NULL,
    [kod_sandoghdar] int NULL,
    [kod_hesabdar] int NULL,
    [tarikh_eslah] nvarchar(10) NULL,
    [kod_eslah_konandeh] int NULL,
    [kod_anbar] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [sharh_kala_dar_in_kharid] nvarchar(500) NULL,
    [vazn] float NULL,
    [tedad] float NULL,
    [ayar_tala] float NULL,
    [standard_vazn] float NULL,
    [ojrat_ril] float NULL,
    [ojrat_darsad_tala] float NULL,
    [arzesh_roz_tala] float NULL,
    [arzesh_kol] float NULL,
    [kod_javaher] nvarchar(16) NULL,
    [darsad_sood] float NULL,
    [pish_farz_1_frosh] float NULL,
    [kharid_ba_tala] bit NULL,
    [tarikh_bargasht] nvarchar(10) NULL,
    [darsad_arzesh_amani] float NULL,
    [arzesh_bargashti] float NULL,
    [sahm_digaran] float NULL,
    [tolidi] bit NULL,
    [kodjavaher] nvarchar(16) NULL,
    [darsad_takhfif] float NULL,
    [kod_bed_bes_va_raygan] int NULL,
    [noe_ashkhas] int NULL,
    [fild_baz] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.kharid','kod_noe_kharid') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_noe_kharid] int NULL;
IF COL_LENGTH('dbo.kharid','tarikh') IS NULL ALTER TABLE dbo.[kharid] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.kharid','shomareh_factor') IS NULL ALTER TABLE dbo.[kharid] ADD [shomareh_factor] int NULL;
IF COL_LENGTH('dbo.kharid','kod_froshandeh') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_froshandeh] int NULL;
IF COL_LENGTH('dbo.kharid','shomareh_factor_froshandeh') IS NULL ALTER TABLE dbo.[kharid] ADD [shomareh_factor_froshandeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.kharid','nahveh_tasvieh') IS NULL ALTER TABLE dbo.[kharid] ADD [nahveh_tasvieh] int NULL;
IF COL_LENGTH('dbo.kharid','shomareh_sanad') IS NULL ALTER TABLE dbo.[kharid] ADD [shomareh_sanad] int NULL;
IF COL_LENGTH('dbo.kharid','sabt_hesabdari') IS NULL ALTER TABLE dbo.[kharid] ADD [sabt_hesabdari] bit NULL;
IF COL_LENGTH('dbo.kharid','bayegani') IS NULL ALTER TABLE dbo.[kharid] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.kharid','barcode_froshandeh') IS NULL ALTER TABLE dbo.[kharid] ADD [barcode_froshandeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.kharid','barcode_kala') IS NULL ALTER TABLE dbo.[kharid] ADD [barcode_kala] nvarchar(50) NULL;
IF COL_LENGTH('dbo.kharid','mojodi_aval_doreh') IS NULL ALTER TABLE dbo.[kharid] ADD [mojodi_aval_doreh] bit NULL;
IF COL_LENGTH('dbo.kharid','maliat') IS NULL ALTER TABLE dbo.[kharid] ADD [maliat] float NULL;
IF COL_LENGTH('dbo.kharid','kod_anbardar') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_anbardar] int NULL;
IF COL_LENGTH('dbo.kharid','kod_sandoghdar') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_sandoghdar] int NULL;
IF COL_LENGTH('dbo.kharid','kod_hesabdar') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_hesabdar] int NULL;
IF COL_LENGTH('dbo.kharid','tarikh_eslah') IS NULL ALTER TABLE dbo.[kharid] ADD [tarikh_eslah] nvarchar(10) NULL;
IF COL_LENGTH('dbo.kharid','kod_eslah_konandeh') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_eslah_konandeh] int NULL;
IF COL_LENGTH('dbo.kharid','kod_anbar') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.kharid','kod_kala') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kharid','sharh_kala_dar_in_kharid') IS NULL ALTER TABLE dbo.[kharid] ADD [sharh_kala_dar_in_kharid] nvarchar(500) NULL;
IF COL_LENGTH('dbo.kharid','vazn') IS NULL ALTER TABLE dbo.[kharid] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.kharid','tedad') IS NULL ALTER TABLE dbo.[kharid] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.kharid','ayar_tala') IS NULL ALTER TABLE dbo.[kharid] ADD [ayar_tala] float NULL;
IF COL_LENGTH('dbo.kharid','standard_vazn') IS NULL ALTER TABLE dbo.[kharid] ADD [standard_vazn] float NULL;
IF COL_LENGTH('dbo.kharid','ojrat_ril') IS NULL ALTER TABLE dbo.[kharid] ADD [ojrat_ril] float NULL;
IF COL_LENGTH('dbo.kharid','ojrat_darsad_tala') IS NULL ALTER TABLE dbo.[kharid] ADD [ojrat_darsad_tala] float NULL;
IF COL_LENGTH('dbo.kharid','arzesh_roz_tala') IS NULL ALTER TABLE dbo.[kharid] ADD [arzesh_roz_tala] float NULL;
IF COL_LENGTH('dbo.kharid','arzesh_kol') IS NULL ALTER TABLE dbo.[kharid] ADD [arzesh_kol] float NULL;
IF COL_LENGTH('dbo.kharid','kod_javaher') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_javaher] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kharid','darsad_sood') IS NULL ALTER TABLE dbo.[kharid] ADD [darsad_sood] float NULL;
IF COL_LENGTH('dbo.kharid','pish_farz_1_frosh') IS NULL ALTER TABLE dbo.[kharid] ADD [pish_farz_1_frosh] float NULL;
IF COL_LENGTH('dbo.kharid','kharid_ba_tala') IS NULL ALTER TABLE dbo.[kharid] ADD [kharid_ba_tala] bit NULL;
IF COL_LENGTH('dbo.kharid','tarikh_bargasht') IS NULL ALTER TABLE dbo.[kharid] ADD [tarikh_bargasht] nvarchar(10) NULL;
IF COL_LENGTH('dbo.kharid','darsad_arzesh_amani') IS NULL ALTER TABLE dbo.[kharid] ADD [darsad_arzesh_amani] float NULL;
IF COL_LENGTH('dbo.kharid','arzesh_bargashti') IS NULL ALTER TABLE dbo.[kharid] ADD [arzesh_bargashti] float NULL;
IF COL_LENGTH('dbo.kharid','sahm_digaran') IS NULL ALTER TABLE dbo.[kharid] ADD [sahm_digaran] float NULL;
IF COL_LENGTH('dbo.kharid','tolidi') IS NULL ALTER TABLE dbo.[kharid] ADD [tolidi] bit NULL;
IF COL_LENGTH('dbo.kharid','kodjavaher') IS NULL ALTER TABLE dbo.[kharid] ADD [kodjavaher] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kharid','darsad_takhfif') IS NULL ALTER TABLE dbo.[kharid] ADD [darsad_takhfif] float NULL;
IF COL_LENGTH('dbo.kharid','kod_bed_bes_va_raygan') IS NULL ALTER TABLE dbo.[kharid] ADD [kod_bed_bes_va_raygan] int NULL;
IF COL_LENGTH('dbo.kharid','noe_ashkhas') IS NULL ALTER TABLE dbo.[kharid] ADD [noe_ashkhas] int NULL;
IF COL_LENGTH('dbo.kharid','fild_baz') IS NULL ALTER TABLE dbo.[kharid] ADD [fild_baz] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.koding_jadid', N'U') IS NULL AND OBJECT_ID(N'dbo.koding_jadid') IS NULL
CREATE TABLE dbo.[koding_jadid] (
    [id] int NOT NULL CONSTRAINT PK_koding_jadid PRIMARY KEY,
    [mcode] nvarchar(50) NULL,
    [scode] nvarchar(50) NULL,
    [sdesc] nvarchar(500) NULL
);
GO
IF COL_LENGTH('dbo.koding_jadid','mcode') IS NULL ALTER TABLE dbo.[koding_jadid] ADD [mcode] nvarchar(50) NULL;
IF COL_LENGTH('dbo.koding_jadid','scode') IS NULL ALTER TABLE dbo.[koding_jadid] ADD [scode] nvarchar(50) NULL;
IF COL_LENGTH('dbo.koding_jadid','sdesc') IS NULL ALTER TABLE dbo.[koding_jadid] ADD [sdesc] nvarchar(500) NULL;
GO
IF OBJECT_ID(N'dbo.kontrol_projeh', N'U') IS NULL AND OBJECT_ID(N'dbo.kontrol_projeh') IS NULL
CREATE TABLE dbo.[kontrol_projeh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_kontrol_projeh PRIMARY KEY,
    [kod_projeh] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [tedad_standard] float NULL
);
GO
IF COL_LENGTH('dbo.kontrol_projeh','kod_projeh') IS NULL ALTER TABLE dbo.[kontrol_projeh] ADD [kod_projeh] int NULL;
IF COL_LENGTH('dbo.kontrol_projeh','kod_kala') IS NULL ALTER TABLE dbo.[kontrol_projeh] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.kontrol_projeh','tedad_standard') IS NULL ALTER TABLE dbo.[kontrol_projeh] ADD [tedad_standard] float NULL;
GO
IF OBJECT_ID(N'dbo.namayandehgi_update', N'U') IS NULL AND OBJECT_ID(N'dbo.namayandehgi_update') IS NULL
CREATE TABLE dbo.[namayandehgi_update] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_namayandehgi_update PRIMARY KEY,
    [dastor] nvarchar(max) NULL
);
GO
IF COL_LENGTH('dbo.namayandehgi_update','dastor') IS NULL ALTER TABLE dbo.[namayandehgi_update] ADD [dastor] nvarchar(max) NULL;
GO
IF OBJECT_ID(N'dbo.options', N'U') IS NULL AND OBJECT_ID(N'dbo.options') IS NULL
CREATE TABLE dbo.[options] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_options PRIMARY KEY,
    [virayesh] nvarchar(50) NULL,
    [name_sherkat] nvarchar(250) NULL,
    [adres] nvarchar(500) NULL,
    [tel] nvarchar(50) NULL,
    [hamrah] nvarchar(50) NULL,
    [email_address] nvarchar(100) NULL,
    [email_password] nvarchar(500) NULL,
    [kod_meli] nvarchar(50) NULL,
    [kod_eghtesadi] nvarchar(50) NULL,
    [kod_posti] nvarchar(50) NULL,
    [kod_adres_shahr] int NULL,
    [sh_sabt] nvarchar(50) NULL,
    [sh_froshgah] nvarchar(50) NULL,
    [sh_namayandeh] nvarchar(50) NULL,
    [noe_faaliat] int NULL,
    [sharh_faaliat] nvarchar(500) NULL,
    [item] int NULL,
    [kod_sayer1] int NULL,
    [noe_frosh] int NULL,
    [noe_print] nvarchar(50) NULL,
    [noe_format_vazn_tala] int NULL,
    [sal_shoroe] nvarchar(50) NULL,
    [sal_payan] nvarchar(50) NULL,
    [ghofl_tarikh] nvarchar(10) NULL,
    [backup_tarikh] nvarchar(10) NULL,
    [backup_auto_roz] int NULL,
    [font_famili] nvarchar(100) NULL,
    [font_size] nvarchar(50) NULL,
    [nerkh_tala18] float NULL,
    [nerkh_mazaneh] float NULL,
    [darsad_sood_omomi] float NULL,
    [daraei_maliat] float NULL,
    [daraei_avarez] float NULL,
    [daraei_had_nesab] float NULL,
    [kod_bes_bed_tala] int NULL,
    [projeh_hazineh] int NULL,
    [sahm_darsadi_roz_shemar] float NULL,
    [shomareh_jadval_1] int NULL,
    [sahm_sod_jadval_1] float NULL,
    [shomareh_jadval_2] int NULL,
    [sahm_sod_jadval_2] float NULL,
    [frosh_bish_az_mojodi] bit NULL,
    [alarm_chek] bit NULL,
    [chap_factor_auto] bit NULL,
    [klid_play] bit NULL,
    [msgbox_sabt] bit NULL,
    [vahed_dovom] bit NULL,
    [barcode_dovom] bit NULL,
    [group_frosh] bit NULL,
    [namayesh_groh_dasteh] bit NULL,
    [hesabha_panj_sathi] bit NULL,
    [afzodani_active] bit NULL,
    [pish_farz_frosh_bishtarin_sal] bit NULL
);
GO
IF COL_LENGTH('dbo.options','virayesh') IS NULL ALTER TABLE dbo.[options] ADD [virayesh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','name_sherkat') IS NULL ALTER TABLE dbo.[options] ADD [name_sherkat] nvarchar(250) NULL;
IF COL_LENGTH('dbo.options','adres') IS NULL ALTER TABLE dbo.[options] ADD [adres] nvarchar(500) NULL;
IF COL_LENGTH('dbo.options','tel') IS NULL ALTER TABLE dbo.[options] ADD [tel] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','hamrah') IS NULL ALTER TABLE dbo.[options] ADD [hamrah] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','email_address') IS NULL ALTER TABLE dbo.[options] ADD [email_address] nvarchar(100) NULL;
IF COL_LENGTH('dbo.options','email_password') IS NULL ALTER TABLE dbo.[options] ADD [email_password] nvarchar(500) NULL;
IF COL_LENGTH('dbo.options','kod_meli') IS NULL ALTER TABLE dbo.[options] ADD [kod_meli] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','kod_eghtesadi') IS NULL ALTER TABLE dbo.[options] ADD [kod_eghtesadi] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','kod_posti') IS NULL ALTER TABLE dbo.[options] ADD [kod_posti] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','kod_adres_shahr') IS NULL ALTER TABLE dbo.[options] ADD [kod_adres_shahr] int NULL;
IF COL_LENGTH('dbo.options','sh_sabt') IS NULL ALTER TABLE dbo.[options] ADD [sh_sabt] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','sh_froshgah') IS NULL ALTER TABLE dbo.[options] ADD [sh_froshgah] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','sh_namayandeh') IS NULL ALTER TABLE dbo.[options] ADD [sh_namayandeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','noe_faaliat') IS NULL ALTER TABLE dbo.[options] ADD [noe_faaliat] int NULL;
IF COL_LENGTH('dbo.options','sharh_faaliat') IS NULL ALTER TABLE dbo.[options] ADD [sharh_faaliat] nvarchar(500) NULL;
IF COL_LENGTH('dbo.options','item') IS NULL ALTER TABLE dbo.[options] ADD [item] int NULL;
IF COL_LENGTH('dbo.options','kod_sayer1') IS NULL ALTER TABLE dbo.[options] ADD [kod_sayer1] int NULL;
IF COL_LENGTH('dbo.options','noe_frosh') IS NULL ALTER TABLE dbo.[options] ADD [noe_frosh] int NULL;
IF COL_LENGTH('dbo.options','noe_print') IS NULL ALTER TABLE dbo.[options] ADD [noe_print] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','noe_format_vazn_tala') IS NULL ALTER TABLE dbo.[options] ADD [noe_format_vazn_tala] int NULL;
IF COL_LENGTH('dbo.options','sal_shoroe') IS NULL ALTER TABLE dbo.[options] ADD [sal_shoroe] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','sal_payan') IS NULL ALTER TABLE dbo.[options] ADD [sal_payan] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','ghofl_tarikh') IS NULL ALTER TABLE dbo.[options] ADD [ghofl_tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.options','backup_tarikh') IS NULL ALTER TABLE dbo.[options] ADD [backup_tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.options','backup_auto_roz') IS NULL ALTER TABLE dbo.[options] ADD [backup_auto_roz] int NULL;
IF COL_LENGTH('dbo.options','font_famili') IS NULL ALTER TABLE dbo.[options] ADD [font_famili] nvarchar(100) NULL;
IF COL_LENGTH('dbo.options','font_size') IS NULL ALTER TABLE dbo.[options] ADD [font_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.options','nerkh_tala18') IS NULL ALTER TABLE dbo.[options] ADD [nerkh_tala18] float NULL;
IF COL_LENGTH('dbo.options','nerkh_mazaneh') IS NULL ALTER TABLE dbo.[options] ADD [nerkh_mazaneh] float NULL;
IF COL_LENGTH('dbo.options','darsad_sood_omomi') IS NULL ALTER TABLE dbo.[options] ADD [darsad_sood_omomi] float NULL;
IF COL_LENGTH('dbo.options','daraei_maliat') IS NULL ALTER TABLE dbo.[options] ADD [daraei_maliat] float NULL;
IF COL_LENGTH('dbo.options','daraei_avarez') IS NULL ALTER TABLE dbo.[options] ADD [daraei_avarez] float NULL;
IF COL_LENGTH('dbo.options','daraei_had_nesab') IS NULL ALTER TABLE dbo.[options] ADD [daraei_had_nesab] float NULL;
IF COL_LENGTH('dbo.options','kod_bes_bed_tala') IS NULL ALTER TABLE dbo.[options] ADD [kod_bes_bed_tala] int NULL;
IF COL_LENGTH('dbo.options','projeh_hazineh') IS NULL ALTER TABLE dbo.[options] ADD [projeh_hazineh] int NULL;
IF COL_LENGTH('dbo.options','sahm_darsadi_roz_shemar') IS NULL ALTER TABLE dbo.[options] ADD [sahm_darsadi_roz_shemar] float NULL;
IF COL_LENGTH('dbo.options','shomareh_jadval_1') IS NULL ALTER TABLE dbo.[options] ADD [shomareh_jadval_1] int NULL;
IF COL_LENGTH('dbo.options','sahm_sod_jadval_1') IS NULL ALTER TABLE dbo.[options] ADD [sahm_sod_jadval_1] float NULL;
IF COL_LENGTH('dbo.options','shomareh_jadval_2') IS NULL ALTER TABLE dbo.[options] ADD [shomareh_jadval_2] int NULL;
IF COL_LENGTH('dbo.options','sahm_sod_jadval_2') IS NULL ALTER TABLE dbo.[options] ADD [sahm_sod_jadval_2] float NULL;
IF COL_LENGTH('dbo.options','frosh_bish_az_mojodi') IS NULL ALTER TABLE dbo.[options] ADD [frosh_bish_az_mojodi] bit NULL;
IF COL_LENGTH('dbo.options','alarm_chek') IS NULL ALTER TABLE dbo.[options] ADD [alarm_chek] bit NULL;
IF COL_LENGTH('dbo.options','chap_factor_auto') IS NULL ALTER TABLE dbo.[options] ADD [chap_factor_auto] bit NULL;
IF COL_LENGTH('dbo.options','klid_play') IS NULL ALTER TABLE dbo.[options] ADD [klid_play] bit NULL;
IF COL_LENGTH('dbo.options','msgbox_sabt') IS NULL ALTER TABLE dbo.[options] ADD [msgbox_sabt] bit NULL;
IF COL_LENGTH('dbo.options','vahed_dovom') IS NULL ALTER TABLE dbo.[options] ADD [vahed_dovom] bit NULL;
IF COL_LENGTH('dbo.options','barcode_dovom') IS NULL ALTER TABLE dbo.[options] ADD [barcode_dovom] bit NULL;
IF COL_LENGTH('dbo.options','group_frosh') IS NULL ALTER TABLE dbo.[options] ADD [group_frosh] bit NULL;
IF COL_LENGTH('dbo.options','namayesh_groh_dasteh') IS NULL ALTER TABLE dbo.[options] ADD [namayesh_groh_dasteh] bit NULL;
IF COL_LENGTH('dbo.options','hesabha_panj_sathi') IS NULL ALTER TABLE dbo.[options] ADD [hesabha_panj_sathi] bit NULL;
IF COL_LENGTH('dbo.options','afzodani_active') IS NULL ALTER TABLE dbo.[options] ADD [afzodani_active] bit NULL;
IF COL_LENGTH('dbo.options','pish_farz_frosh_bishtarin_sal') IS NULL ALTER TABLE dbo.[options] ADD [pish_farz_frosh_bishtarin_sal] bit NULL;
GO
IF OBJECT_ID(N'dbo.pardakht', N'U') IS NULL AND OBJECT_ID(N'dbo.pardakht') IS NULL
CREATE TABLE dbo.[pardakht] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_pardakht PRIMARY KEY,
    [shomareh] int NULL,
    [tarikh] nvarchar(10) NULL,
    [kod_daryaft_konandeh] int NULL,
    [noe_pardakht] int NULL,
    [pardakht_date] nvarchar(10) NULL,
    [sharh] nvarchar(500) NULL,
    [sabt] bit NULL,
    [mablagh] float NULL,
    [shomareh_chek] nvarchar(50) NULL,
    [shomareh_jari] nvarchar(50) NULL,
    [tarikh_chek] nvarchar(10) NULL,
    [namebank] nvarchar(100) NULL,
    [kod_pardakht_konandeh] int NULL,
    [kod_sandoghdar] int NULL,
    [tarikh_pass_chek] nvarchar(10) NULL,
    [vajhe_bargashti] float NULL,
    [noe_ashkhas] int NULL,
    [bayegani] nvarchar(4) NULL,
    [kod_daryaf_konandeh] int NULL
);
GO
IF COL_LENGTH('dbo.pardakht','shomareh') IS NULL ALTER TABLE dbo.[pardakht] ADD [shomareh] int NULL;
IF COL_LENGTH('dbo.pardakht','tarikh') IS NULL ALTER TABLE dbo.[pardakht] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.pardakht','kod_daryaft_konandeh') IS NULL ALTER TABLE dbo.[pardakht] ADD [kod_daryaft_konandeh] int NULL;
IF COL_LENGTH('dbo.pardakht','noe_pardakht') IS NULL ALTER TABLE dbo.[pardakht] ADD [noe_pardakht] int NULL;
IF COL_LENGTH('dbo.pardakht','pardakht_date') IS NULL ALTER TABLE dbo.[pardakht] ADD [pardakht_date] nvarchar(10) NULL;
IF COL_LENGTH('dbo.pardakht','sharh') IS NULL ALTER TABLE dbo.[pardakht] ADD [sharh] nvarchar(500) NULL;
IF COL_LENGTH('dbo.pardakht','sabt') IS NULL ALTER TABLE dbo.[pardakht] ADD [sabt] bit NULL;
IF COL_LENGTH('dbo.pardakht','mablagh') IS NULL ALTER TABLE dbo.[pardakht] ADD [mablagh] float NULL;
IF COL_LENGTH('dbo.pardakht','shomareh_chek') IS NULL ALTER TABLE dbo.[pardakht] ADD [shomareh_chek] nvarchar(50) NULL;
IF COL_LENGTH('dbo.pardakht','shomareh_jari') IS NULL ALTER TABLE dbo.[pardakht] ADD [shomareh_jari] nvarchar(50) NULL;
IF COL_LENGTH('dbo.pardakht','tarikh_chek') IS NULL ALTER TABLE dbo.[pardakht] ADD [tarikh_chek] nvarchar(10) NULL;
IF COL_LENGTH('dbo.pardakht','namebank') IS NULL ALTER TABLE dbo.[pardakht] ADD [namebank] nvarchar(100) NULL;
IF COL_LENGTH('dbo.pardakht','kod_pardakht_konandeh') IS NULL ALTER TABLE dbo.[pardakht] ADD [kod_pardakht_konandeh] int NULL;
IF COL_LENGTH('dbo.pardakht','kod_sandoghdar') IS NULL ALTER TABLE dbo.[pardakht] ADD [kod_sandoghdar] int NULL;
IF COL_LENGTH('dbo.pardakht','tarikh_pass_chek') IS NULL ALTER TABLE dbo.[pardakht] ADD [tarikh_pass_chek] nvarchar(10) NULL;
IF COL_LENGTH('dbo.pardakht','vajhe_bargashti') IS NULL ALTER TABLE dbo.[pardakht] ADD [vajhe_bargashti] float NULL;
IF COL_LENGTH('dbo.pardakht','noe_ashkhas') IS NULL ALTER TABLE dbo.[pardakht] ADD [noe_ashkhas] int NULL;
IF COL_LENGTH('dbo.pardakht','bayegani') IS NULL ALTER TABLE dbo.[pardakht] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.pardakht','kod_daryaf_konandeh') IS NULL ALTER TABLE dbo.[pardakht] ADD [kod_daryaf_konandeh] int NULL;
GO
IF OBJECT_ID(N'dbo.person', N'U') IS NULL AND OBJECT_ID(N'dbo.person') IS NULL
CREATE TABLE dbo.[person] (
    [person_id] int NULL,
    [pro_address] nvarchar(500) NULL
);
GO
IF COL_LENGTH('dbo.person','person_id') IS NULL ALTER TABLE dbo.[person] ADD [person_id] int NULL;
IF COL_LENGTH('dbo.person','pro_address') IS NULL ALTER TABLE dbo.[person] ADD [pro_address] nvarchar(500) NULL;
GO
IF OBJECT_ID(N'dbo.province', N'U') IS NULL AND OBJECT_ID(N'dbo.province') IS NULL
CREATE TABLE dbo.[province] (
    [provinceid] int NOT NULL PRIMARY KEY,
    [provincename] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.province','provincename') IS NULL ALTER TABLE dbo.[province] ADD [provincename] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.report_chek', N'U') IS NULL AND OBJECT_ID(N'dbo.report_chek') IS NULL
CREATE TABLE dbo.[report_chek] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_report_chek PRIMARY KEY,
    [noe_report_chek] int NULL,
    [name_report_chek] nvarchar(100) NULL,
    [name_image] nvarchar(500) NULL,
    [image_size] nvarchar(50) NULL,
    [box1_size] nvarchar(50) NULL,
    [box2_size] nvarchar(50) NULL,
    [box3_size] nvarchar(50) NULL,
    [box4_size] nvarchar(50) NULL,
    [box5_size] nvarchar(50) NULL,
    [box6_size] nvarchar(50) NULL,
    [box7_size] nvarchar(50) NULL,
    [box8_size] nvarchar(50) NULL,
    [box9_size] nvarchar(50) NULL,
    [box10_size] nvarchar(50) NULL,
    [box1_text] nvarchar(500) NULL,
    [box2_text] nvarchar(500) NULL,
    [box3_text] nvarchar(500) NULL,
    [box4_text] nvarchar(500) NULL,
    [box5_text] nvarchar(500) NULL,
    [box6_text] nvarchar(500) NULL,
    [box7_text] nvarchar(500) NULL,
    [box8_text] nvarchar(500) NULL,
    [box9_text] nvarchar(500) NULL,
    [box10_text] nvarchar(500) NULL,
    [box1_font] nvarchar(100) NULL,
    [box2_font] nvarchar(100) NULL,
    [box3_font] nvarchar(100) NULL,
    [box4_font] nvarchar(100) NULL,
    [box5_font] nvarchar(100) NULL,
    [box6_font] nvarchar(100) NULL,
    [box7_font] nvarchar(100) NULL,
    [box8_font] nvarchar(100) NULL,
    [box9_font] nvarchar(100) NULL,
    [box10_font] nvarchar(100) NULL,
    [chap_ba_item] bit NULL,
    [active] bit NULL
);
GO
IF COL_LENGTH('dbo.report_chek','noe_report_chek') IS NULL ALTER TABLE dbo.[report_chek] ADD [noe_report_chek] int NULL;
IF COL_LENGTH('dbo.report_chek','name_report_chek') IS NULL ALTER TABLE dbo.[report_chek] ADD [name_report_chek] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','name_image') IS NULL ALTER TABLE dbo.[report_chek] ADD [name_image] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','image_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [image_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box1_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box1_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box2_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box2_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box3_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box3_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box4_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box4_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box5_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box5_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box6_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box6_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box7_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box7_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box8_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box8_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box9_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box9_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box10_size') IS NULL ALTER TABLE dbo.[report_chek] ADD [box10_size] nvarchar(50) NULL;
IF COL_LENGTH('dbo.report_chek','box1_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box1_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box2_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box2_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box3_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box3_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box4_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box4_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box5_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box5_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box6_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box6_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box7_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box7_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box8_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box8_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box9_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box9_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box10_text') IS NULL ALTER TABLE dbo.[report_chek] ADD [box10_text] nvarchar(500) NULL;
IF COL_LENGTH('dbo.report_chek','box1_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box1_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box2_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box2_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box3_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box3_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box4_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box4_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box5_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box5_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box6_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box6_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box7_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box7_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box8_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box8_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box9_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box9_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','box10_font') IS NULL ALTER TABLE dbo.[report_chek] ADD [box10_font] nvarchar(100) NULL;
IF COL_LENGTH('dbo.report_chek','chap_ba_item') IS NULL ALTER TABLE dbo.[report_chek] ADD [chap_ba_item] bit NULL;
IF COL_LENGTH('dbo.report_chek','active') IS NULL ALTER TABLE dbo.[report_chek] ADD [active] bit NULL;
GO
IF OBJECT_ID(N'dbo.sard_gharardad', N'U') IS NULL AND OBJECT_ID(N'dbo.sard_gharardad') IS NULL
CREATE TABLE dbo.[sard_gharardad] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sard_gharardad PRIMARY KEY
);
GO
IF OBJECT_ID(N'dbo.sard_in_out', N'U') IS NULL AND OBJECT_ID(N'dbo.sard_in_out') IS NULL
CREATE TABLE dbo.[sard_in_out] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sard_in_out PRIMARY KEY,
    [kod_kala] nvarchar(16) NULL,
    [in_out] int NULL,
    [vazn] float NULL
);
GO
IF COL_LENGTH('dbo.sard_in_out','kod_kala') IS NULL ALTER TABLE dbo.[sard_in_out] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.sard_in_out','in_out') IS NULL ALTER TABLE dbo.[sard_in_out] ADD [in_out] int NULL;
IF COL_LENGTH('dbo.sard_in_out','vazn') IS NULL ALTER TABLE dbo.[sard_in_out] ADD [vazn] float NULL;
GO
IF OBJECT_ID(N'dbo.sard_salon', N'U') IS NULL AND OBJECT_ID(N'dbo.sard_salon') IS NULL
CREATE TABLE dbo.[sard_salon] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sard_salon PRIMARY KEY,
    [name_salon] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.sard_salon','name_salon') IS NULL ALTER TABLE dbo.[sard_salon] ADD [name_salon] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.sefaresh', N'U') IS NULL AND OBJECT_ID(N'dbo.sefaresh') IS NULL
CREATE TABLE dbo.[sefaresh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sefaresh PRIMARY KEY,
    [noe_sefaresh] int NULL,
    [tarikh_sefaresh] nvarchar(10) NULL,
    [tarikh_tahvil] nvarchar(10) NULL,
    [kod_sefareshdahandeh] int NULL,
    [sefaresh_shomareh] int NULL,
    [bayegani] nvarchar(4) NULL,
    [kod_anbardar] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [kod_anbar] int NULL,
    [sharh_kala_dar_in_kharid] nvarchar(500) NULL,
    [vazn] float NULL,
    [tedad] float NULL,
    [arzesh_kol] float NULL,
    [sefaresh_time] nvarchar(50) NULL,
    [kod_tamirkar] int NULL,
    [tahvil] bit NULL,
    [tarikh_frosh] nvarchar(10) NULL,
    [shomareh_frosh] int NULL
);
GO
IF COL_LENGTH('dbo.sefaresh','noe_sefaresh') IS NULL ALTER TABLE dbo.[sefaresh] ADD [noe_sefaresh] int NULL;
IF COL_LENGTH('dbo.sefaresh','tarikh_sefaresh') IS NULL ALTER TABLE dbo.[sefaresh] ADD [tarikh_sefaresh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.sefaresh','tarikh_tahvil') IS NULL ALTER TABLE dbo.[sefaresh] ADD [tarikh_tahvil] nvarchar(10) NULL;
IF COL_LENGTH('dbo.sefaresh','kod_sefareshdahandeh') IS NULL ALTER TABLE dbo.[sefaresh] ADD [kod_sefareshdahandeh] int NULL;
IF COL_LENGTH('dbo.sefaresh','sefaresh_shomareh') IS NULL ALTER TABLE dbo.[sefaresh] ADD [sefaresh_shomareh] int NULL;
IF COL_LENGTH('dbo.sefaresh','bayegani') IS NULL ALTER TABLE dbo.[sefaresh] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.sefaresh','kod_anbardar') IS NULL ALTER TABLE dbo.[sefaresh] ADD [kod_anbardar] int NULL;
IF COL_LENGTH('dbo.sefaresh','kod_kala') IS NULL ALTER TABLE dbo.[sefaresh] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.sefaresh','kod_anbar') IS NULL ALTER TABLE dbo.[sefaresh] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.sefaresh','sharh_kala_dar_in_kharid') IS NULL ALTER TABLE dbo.[sefaresh] ADD [sharh_kala_dar_in_kharid] nvarchar(500) NULL;
IF COL_LENGTH('dbo.sefaresh','vazn') IS NULL ALTER TABLE dbo.[sefaresh] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.sefaresh','tedad') IS NULL ALTER TABLE dbo.[sefaresh] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.sefaresh','arzesh_kol') IS NULL ALTER TABLE dbo.[sefaresh] ADD [arzesh_kol] float NULL;
IF COL_LENGTH('dbo.sefaresh','sefaresh_time') IS NULL ALTER TABLE dbo.[sefaresh] ADD [sefaresh_time] nvarchar(50) NULL;
IF COL_LENGTH('dbo.sefaresh','kod_tamirkar') IS NULL ALTER TABLE dbo.[sefaresh] ADD [kod_tamirkar] int NULL;
IF COL_LENGTH('dbo.sefaresh','tahvil') IS NULL ALTER TABLE dbo.[sefaresh] ADD [tahvil] bit NULL;
IF COL_LENGTH('dbo.sefaresh','tarikh_frosh') IS NULL ALTER TABLE dbo.[sefaresh] ADD [tarikh_frosh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.sefaresh','shomareh_frosh') IS NULL ALTER TABLE dbo.[sefaresh] ADD [shomareh_frosh] int NULL;
GO
IF OBJECT_ID(N'dbo.sharh_pishfarz', N'U') IS NULL AND OBJECT_ID(N'dbo.sharh_pishfarz') IS NULL
CREATE TABLE dbo.[sharh_pishfarz] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sharh_pishfarz PRIMARY KEY,
    [name] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.sharh_pishfarz','name') IS NULL ALTER TABLE dbo.[sharh_pishfarz] ADD [name] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.sharh_pishfarz_bank', N'U') IS NULL AND OBJECT_ID(N'dbo.sharh_pishfarz_bank') IS NULL
CREATE TABLE dbo.[sharh_pishfarz_bank] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sharh_pishfarz_bank PRIMARY KEY,
    [name] nvarchar(100) NULL
);
GO
IF COL_LENGTH('dbo.sharh_pishfarz_bank','name') IS NULL ALTER TABLE dbo.[sharh_pishfarz_bank] ADD [name] nvarchar(100) NULL;
GO
IF OBJECT_ID(N'dbo.sharik_jadval', N'U') IS NULL AND OBJECT_ID(N'dbo.sharik_jadval') IS NULL
CREATE TABLE dbo.[sharik_jadval] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sharik_jadval PRIMARY KEY,
    [sharh_jadval] nvarchar(250) NULL,
    [shomareh] int NULL,
    [kod_sahamdar] int NULL,
    [sahm_sahamdar] float NULL
);
GO
IF COL_LENGTH('dbo.sharik_jadval','sharh_jadval') IS NULL ALTER TABLE dbo.[sharik_jadval] ADD [sharh_jadval] nvarchar(250) NULL;
IF COL_LENGTH('dbo.sharik_jadval','shomareh') IS NULL ALTER TABLE dbo.[sharik_jadval] ADD [shomareh] int NULL;
IF COL_LENGTH('dbo.sharik_jadval','kod_sahamdar') IS NULL ALTER TABLE dbo.[sharik_jadval] ADD [kod_sahamdar] int NULL;
IF COL_LENGTH('dbo.sharik_jadval','sahm_sahamdar') IS NULL ALTER TABLE dbo.[sharik_jadval] ADD [sahm_sahamdar] float NULL;
GO
IF OBJECT_ID(N'dbo.sharik_sood_bar_asas_kod_kala', N'U') IS NULL AND OBJECT_ID(N'dbo.sharik_sood_bar_asas_kod_kala') IS NULL
CREATE TABLE dbo.[sharik_sood_bar_asas_kod_kala] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sharik_sood_bar_asas_kod_kala PRIMARY KEY,
    [shomareh_gharadad] int NULL,
    [kod_anbar] int NULL,
    [az_tarikh] nvarchar(10) NULL,
    [to_tarikh] nvarchar(10) NULL,
    [darsah_sahm] float NULL,
    [shomareh_jadval] int NULL,
    [kod_groh] int NULL
);
GO
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','shomareh_gharadad') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [shomareh_gharadad] int NULL;
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','kod_anbar') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','az_tarikh') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [az_tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','to_tarikh') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [to_tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','darsah_sahm') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [darsah_sahm] float NULL;
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','shomareh_jadval') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [shomareh_jadval] int NULL;
IF COL_LENGTH('dbo.sharik_sood_bar_asas_kod_kala','kod_groh') IS NULL ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [kod_groh] int NULL;
GO
IF OBJECT_ID(N'dbo.tabdili', N'U') IS NULL AND OBJECT_ID(N'dbo.tabdili') IS NULL
CREATE TABLE dbo.[tabdili] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_tabdili PRIMARY KEY,
    [kod_tabdili] nvarchar(16) NULL,
    [kod_kala] nvarchar(16) NULL,
    [kod_anbar] int NULL,
    [tedad_tabdil] float NULL,
    [tedad] float NULL,
    [bayegani] nvarchar(4) NULL,
    [sahm_ril] float NULL
);
GO
IF COL_LENGTH('dbo.tabdili','kod_tabdili') IS NULL ALTER TABLE dbo.[tabdili] ADD [kod_tabdili] nvarchar(16) NULL;
IF COL_LENGTH('dbo.tabdili','kod_kala') IS NULL ALTER TABLE dbo.[tabdili] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.tabdili','kod_anbar') IS NULL ALTER TABLE dbo.[tabdili] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.tabdili','tedad_tabdil') IS NULL ALTER TABLE dbo.[tabdili] ADD [tedad_tabdil] float NULL;
IF COL_LENGTH('dbo.tabdili','tedad') IS NULL ALTER TABLE dbo.[tabdili] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.tabdili','bayegani') IS NULL ALTER TABLE dbo.[tabdili] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.tabdili','sahm_ril') IS NULL ALTER TABLE dbo.[tabdili] ADD [sahm_ril] float NULL;
GO
IF OBJECT_ID(N'dbo.tabdili_tolid', N'U') IS NULL AND OBJECT_ID(N'dbo.tabdili_tolid') IS NULL
CREATE TABLE dbo.[tabdili_tolid] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_tabdili_tolid PRIMARY KEY,
    [kod_tabdili] nvarchar(16) NULL,
    [kod_kala] nvarchar(16) NULL,
    [kod_anbar] int NULL,
    [tedad_tabdil] float NULL,
    [tedad] float NULL,
    [bayegani] nvarchar(4) NULL,
    [sahm_ril] float NULL,
    [kar] float NULL,
    [sarbar] float NULL
);
GO
IF COL_LENGTH('dbo.tabdili_tolid','kod_tabdili') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [kod_tabdili] nvarchar(16) NULL;
IF COL_LENGTH('dbo.tabdili_tolid','kod_kala') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.tabdili_tolid','kod_anbar') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [kod_anbar] int NULL;
IF COL_LENGTH('dbo.tabdili_tolid','tedad_tabdil') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [tedad_tabdil] float NULL;
IF COL_LENGTH('dbo.tabdili_tolid','tedad') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [tedad] float NULL;
IF COL_LENGTH('dbo.tabdili_tolid','bayegani') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.tabdili_tolid','sahm_ril') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [sahm_ril] float NULL;
IF COL_LENGTH('dbo.tabdili_tolid','kar') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [kar] float NULL;
IF COL_LENGTH('dbo.tabdili_tolid','sarbar') IS NULL ALTER TABLE dbo.[tabdili_tolid] ADD [sarbar] float NULL;
GO
IF OBJECT_ID(N'dbo.tafzil', N'U') IS NULL AND OBJECT_ID(N'dbo.tafzil') IS NULL
CREATE TABLE dbo.[tafzil] (
    [id] int NOT NULL CONSTRAINT PK_tafzil PRIMARY KEY,
    [name] nvarchar(250) NULL,
    [tepe] int NULL,
    [noe_tala] int NULL
);
GO
IF COL_LENGTH('dbo.tafzil','name') IS NULL ALTER TABLE dbo.[tafzil] ADD [name] nvarchar(250) NULL;
IF COL_LENGTH('dbo.tafzil','tepe') IS NULL ALTER TABLE dbo.[tafzil] ADD [tepe] int NULL;
IF COL_LENGTH('dbo.tafzil','noe_tala') IS NULL ALTER TABLE dbo.[tafzil] ADD [noe_tala] int NULL;
GO
IF OBJECT_ID(N'dbo.tafzil_tafkik', N'U') IS NULL AND OBJECT_ID(N'dbo.tafzil_tafkik') IS NULL
CREATE TABLE dbo.[tafzil_tafkik] (
    [id] int NOT NULL CONSTRAINT PK_tafzil_tafkik PRIMARY KEY,
    [kol] int NULL,
    [moi] int NULL,
    [tafzil] int NULL
);
GO
IF COL_LENGTH('dbo.tafzil_tafkik','kol') IS NULL ALTER TABLE dbo.[tafzil_tafkik] ADD [kol] int NULL;
IF COL_LENGTH('dbo.tafzil_tafkik','moi') IS NULL ALTER TABLE dbo.[tafzil_tafkik] ADD [moi] int NULL;
IF COL_LENGTH('dbo.tafzil_tafkik','tafzil') IS NULL ALTER TABLE dbo.[tafzil_tafkik] ADD [tafzil] int NULL;
GO
IF OBJECT_ID(N'dbo.tasfieh_factor', N'U') IS NULL AND OBJECT_ID(N'dbo.tasfieh_factor') IS NULL
CREATE TABLE dbo.[tasfieh_factor] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_tasfieh_factor PRIMARY KEY,
    [noe] int NULL,
    [tarikh] nvarchar(10) NULL,
    [shomareh] int NULL,
    [ril] float NULL
);
GO
IF COL_LENGTH('dbo.tasfieh_factor','noe') IS NULL ALTER TABLE dbo.[tasfieh_factor] ADD [noe] int NULL;
IF COL_LENGTH('dbo.tasfieh_factor','tarikh') IS NULL ALTER TABLE dbo.[tasfieh_factor] ADD [tarikh] nvarchar(10) NULL;
IF COL_LENGTH('dbo.tasfieh_factor','shomareh') IS NULL ALTER TABLE dbo.[tasfieh_factor] ADD [shomareh] int NULL;
IF COL_LENGTH('dbo.tasfieh_factor','ril') IS NULL ALTER TABLE dbo.[tasfieh_factor] ADD [ril] float NULL;
GO
IF OBJECT_ID(N'dbo.tasvihe', N'U') IS NULL AND OBJECT_ID(N'dbo.tasvihe') IS NULL
CREATE TABLE dbo.[tasvihe] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_tasvihe PRIMARY KEY,
    [id_pardakht] int NULL,
    [bayegani] nvarchar(4) NULL,
    [shomareh_froshandeh] int NULL,
    [ril] float NULL
);
GO
IF COL_LENGTH('dbo.tasvihe','id_pardakht') IS NULL ALTER TABLE dbo.[tasvihe] ADD [id_pardakht] int NULL;
IF COL_LENGTH('dbo.tasvihe','bayegani') IS NULL ALTER TABLE dbo.[tasvihe] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.tasvihe','shomareh_froshandeh') IS NULL ALTER TABLE dbo.[tasvihe] ADD [shomareh_froshandeh] int NULL;
IF COL_LENGTH('dbo.tasvihe','ril') IS NULL ALTER TABLE dbo.[tasvihe] ADD [ril] float NULL;
GO
IF OBJECT_ID(N'dbo.tolid_hazineh', N'U') IS NULL AND OBJECT_ID(N'dbo.tolid_hazineh') IS NULL
CREATE TABLE dbo.[tolid_hazineh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_tolid_hazineh PRIMARY KEY,
    [id_tolid] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [party] nvarchar(100) NULL,
    [kod_hazineh] int NULL,
    [kod_tafzil] int NULL,
    [noe] int NULL,
    [ril_hazineh] float NULL,
    [shomareh_sanad] int NULL,
    [tarikh_sanad] nvarchar(10) NULL,
    [bayegani] nvarchar(4) NULL
);
GO
IF COL_LENGTH('dbo.tolid_hazineh','id_tolid') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [id_tolid] int NULL;
IF COL_LENGTH('dbo.tolid_hazineh','kod_kala') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.tolid_hazineh','party') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [party] nvarchar(100) NULL;
IF COL_LENGTH('dbo.tolid_hazineh','kod_hazineh') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [kod_hazineh] int NULL;
IF COL_LENGTH('dbo.tolid_hazineh','kod_tafzil') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [kod_tafzil] int NULL;
IF COL_LENGTH('dbo.tolid_hazineh','noe') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [noe] int NULL;
IF COL_LENGTH('dbo.tolid_hazineh','ril_hazineh') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [ril_hazineh] float NULL;
IF COL_LENGTH('dbo.tolid_hazineh','shomareh_sanad') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [shomareh_sanad] int NULL;
IF COL_LENGTH('dbo.tolid_hazineh','tarikh_sanad') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [tarikh_sanad] nvarchar(10) NULL;
IF COL_LENGTH('dbo.tolid_hazineh','bayegani') IS NULL ALTER TABLE dbo.[tolid_hazineh] ADD [bayegani] nvarchar(4) NULL;
GO
IF OBJECT_ID(N'dbo.tolid_part', N'U') IS NULL AND OBJECT_ID(N'dbo.tolid_part') IS NULL
CREATE TABLE dbo.[tolid_part] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_tolid_part PRIMARY KEY,
    [kod_kala_tolidi] nvarchar(16) NULL,
    [tedad_tolid] float NULL,
    [tarikh_az] nvarchar(10) NULL,
    [tarikh_ta] nvarchar(10) NULL,
    [name_party] nvarchar(100) NULL,
    [bayegani] nvarchar(4) NULL,
    [tarikh_tolid] nvarchar(10) NULL,
    [baravord_kar] float NULL,
    [baravord_sarbar] float NULL,
    [noe_standard] int NULL,
    [serial_tolid] nvarchar(50) NULL,
    [tolid_id] int NULL,
    [hazineh_kar] float NULL,
    [hazineh_sarbar] float NULL
);
GO
IF COL_LENGTH('dbo.tolid_part','kod_kala_tolidi') IS NULL ALTER TABLE dbo.[tolid_part] ADD [kod_kala_tolidi] nvarchar(16) NULL;
IF COL_LENGTH('dbo.tolid_part','tedad_tolid') IS NULL ALTER TABLE dbo.[tolid_part] ADD [tedad_tolid] float NULL;
IF COL_LENGTH('dbo.tolid_part','tarikh_az') IS NULL ALTER TABLE dbo.[tolid_part] ADD [tarikh_az] nvarchar(10) NULL;
IF COL_LENGTH('dbo.tolid_part','tarikh_ta') IS NULL ALTER TABLE dbo.[tolid_part] ADD [tarikh_ta] nvarchar(10) NULL;
IF COL_LENGTH('dbo.tolid_part','name_party') IS NULL ALTER TABLE dbo.[tolid_part] ADD [name_party] nvarchar(100) NULL;
IF COL_LENGTH('dbo.tolid_part','bayegani') IS NULL ALTER TABLE dbo.[tolid_part] ADD [bayegani] nvarchar(4) NULL;
IF COL_LENGTH('dbo.tolid_part','tarikh_tolid') IS NULL ALTER TABLE dbo.[tolid_part] ADD [tarikh_tolid] nvarchar(10) NULL;
IF COL_LENGTH('dbo.tolid_part','baravord_kar') IS NULL ALTER TABLE dbo.[tolid_part] ADD [baravord_kar] float NULL;
IF COL_LENGTH('dbo.tolid_part','baravord_sarbar') IS NULL ALTER TABLE dbo.[tolid_part] ADD [baravord_sarbar] float NULL;
IF COL_LENGTH('dbo.tolid_part','noe_standard') IS NULL ALTER TABLE dbo.[tolid_part] ADD [noe_standard] int NULL;
IF COL_LENGTH('dbo.tolid_part','serial_tolid') IS NULL ALTER TABLE dbo.[tolid_part] ADD [serial_tolid] nvarchar(50) NULL;
IF COL_LENGTH('dbo.tolid_part','tolid_id') IS NULL ALTER TABLE dbo.[tolid_part] ADD [tolid_id] int NULL;
IF COL_LENGTH('dbo.tolid_part','hazineh_kar') IS NULL ALTER TABLE dbo.[tolid_part] ADD [hazineh_kar] float NULL;
IF COL_LENGTH('dbo.tolid_part','hazineh_sarbar') IS NULL ALTER TABLE dbo.[tolid_part] ADD [hazineh_sarbar] float NULL;
GO
IF OBJECT_ID(N'dbo.trazo', N'U') IS NULL AND OBJECT_ID(N'dbo.trazo') IS NULL
CREATE TABLE dbo.[trazo] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_trazo PRIMARY KEY,
    [trazo] nvarchar(50) NULL,
    [ghorfeh] nvarchar(50) NULL,
    [code] nvarchar(50) NULL,
    [name] nvarchar(250) NULL,
    [vazn] float NULL,
    [fi] float NULL,
    [ril] float NULL,
    [jam] float NULL,
    [time] datetime NULL CONSTRAINT DF_trazo_time DEFAULT (getdate()),
    [factor] int NULL,
    [id_frosh] int NULL
);
GO
IF COL_LENGTH('dbo.trazo','trazo') IS NULL ALTER TABLE dbo.[trazo] ADD [trazo] nvarchar(50) NULL;
IF COL_LENGTH('dbo.trazo','ghorfeh') IS NULL ALTER TABLE dbo.[trazo] ADD [ghorfeh] nvarchar(50) NULL;
IF COL_LENGTH('dbo.trazo','code') IS NULL ALTER TABLE dbo.[trazo] ADD [code] nvarchar(50) NULL;
IF COL_LENGTH('dbo.trazo','name') IS NULL ALTER TABLE dbo.[trazo] ADD [name] nvarchar(250) NULL;
IF COL_LENGTH('dbo.trazo','vazn') IS NULL ALTER TABLE dbo.[trazo] ADD [vazn] float NULL;
IF COL_LENGTH('dbo.trazo','fi') IS NULL ALTER TABLE dbo.[trazo] ADD [fi] float NULL;
IF COL_LENGTH('dbo.trazo','ril') IS NULL ALTER TABLE dbo.[trazo] ADD [ril] float NULL;
IF COL_LENGTH('dbo.trazo','jam') IS NULL ALTER TABLE dbo.[trazo] ADD [jam] float NULL;
IF COL_LENGTH('dbo.trazo','time') IS NULL ALTER TABLE dbo.[trazo] ADD [time] datetime NULL CONSTRAINT DF_trazo_time DEFAULT (getdate());
IF COL_LENGTH('dbo.trazo','factor') IS NULL ALTER TABLE dbo.[trazo] ADD [factor] int NULL;
IF COL_LENGTH('dbo.trazo','id_frosh') IS NULL ALTER TABLE dbo.[trazo] ADD [id_frosh] int NULL;
GO
IF OBJECT_ID(N'dbo.vahed_meghdari', N'U') IS NULL AND OBJECT_ID(N'dbo.vahed_meghdari') IS NULL
CREATE TABLE dbo.[vahed_meghdari] (
    [id] int NOT NULL CONSTRAINT PK_vahed_meghdari PRIMARY KEY,
    [name] nvarchar(100) NULL,
    [zarib_tabdil_vazn_to_garam] float NULL,
    [name_kol] nvarchar(100) NULL,
    [tedad_kol] float NULL
);
GO
IF COL_LENGTH('dbo.vahed_meghdari','name') IS NULL ALTER TABLE dbo.[vahed_meghdari] ADD [name] nvarchar(100) NULL;
IF COL_LENGTH('dbo.vahed_meghdari','zarib_tabdil_vazn_to_garam') IS NULL ALTER TABLE dbo.[vahed_meghdari] ADD [zarib_tabdil_vazn_to_garam] float NULL;
IF COL_LENGTH('dbo.vahed_meghdari','name_kol') IS NULL ALTER TABLE dbo.[vahed_meghdari] ADD [name_kol] nvarchar(100) NULL;
IF COL_LENGTH('dbo.vahed_meghdari','tedad_kol') IS NULL ALTER TABLE dbo.[vahed_meghdari] ADD [tedad_kol] float NULL;
GO
IF OBJECT_ID(N'dbo.yaddasht', N'U') IS NULL AND OBJECT_ID(N'dbo.yaddasht') IS NULL
CREATE TABLE dbo.[yaddasht] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_yaddasht PRIMARY KEY,
    [kod] int NULL,
    [text] nvarchar(4000) NULL,
    [tarikh] nvarchar(10) NULL
);
GO
IF COL_LENGTH('dbo.yaddasht','kod') IS NULL ALTER TABLE dbo.[yaddasht] ADD [kod] int NULL;
IF COL_LENGTH('dbo.yaddasht','text') IS NULL ALTER TABLE dbo.[yaddasht] ADD [text] nvarchar(4000) NULL;
IF COL_LENGTH('dbo.yaddasht','tarikh') IS NULL ALTER TABLE dbo.[yaddasht] ADD [tarikh] nvarchar(10) NULL;
GO
IF OBJECT_ID(N'dbo.zarib_hazineh_in_kala', N'U') IS NULL AND OBJECT_ID(N'dbo.zarib_hazineh_in_kala') IS NULL
CREATE TABLE dbo.[zarib_hazineh_in_kala] (
    [kod_kala] nvarchar(16) NULL,
    [party] nvarchar(100) NULL,
    [kod_hazineh] int NULL,
    [zarib_hazineh] float NULL,
    [bayegani] nvarchar(4) NULL
);
GO
IF COL_LENGTH('dbo.zarib_hazineh_in_kala','kod_kala') IS NULL ALTER TABLE dbo.[zarib_hazineh_in_kala] ADD [kod_kala] nvarchar(16) NULL;
IF COL_LENGTH('dbo.zarib_hazineh_in_kala','party') IS NULL ALTER TABLE dbo.[zarib_hazineh_in_kala] ADD [party] nvarchar(100) NULL;
IF COL_LENGTH('dbo.zarib_hazineh_in_kala','kod_hazineh') IS NULL ALTER TABLE dbo.[zarib_hazineh_in_kala] ADD [kod_hazineh] int NULL;
IF COL_LENGTH('dbo.zarib_hazineh_in_kala','zarib_hazineh') IS NULL ALTER TABLE dbo.[zarib_hazineh_in_kala] ADD [zarib_hazineh] float NULL;
IF COL_LENGTH('dbo.zarib_hazineh_in_kala','bayegani') IS NULL ALTER TABLE dbo.[zarib_hazineh_in_kala] ADD [bayegani] nvarchar(4) NULL;
GO
