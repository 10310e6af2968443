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
    [factor_use_user] int NULL
);
GO
-- add the columns an older acc_user lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'acc_user_name', N'nvarchar(100) NULL'),
    (N'acc_user_pass', N'nvarchar(500) NULL'),
    (N'user_login', N'nvarchar(100) NULL'),
    (N'user_noe', N'int NULL'),
    (N'user_noe_chap_frosh', N'int NULL'),
    (N'user_sal_change', N'nvarchar(4) NULL'),
    (N'markaz', N'int NULL'),
    (N'style', N'nvarchar(100) NULL'),
    (N'factor_use_user', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[acc_user] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.acc_user', n) IS NULL;
IF OBJECT_ID(N'dbo.acc_user', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
    [kahesh_afzayesh] bit NULL,
    [kod_tafzili] int NULL,
    [active] bit NULL
);
GO
-- add the columns an older afzodani_kharid_frosh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'full_kod', N'nvarchar(16) NULL'),
    (N'kod_as', N'nvarchar(16) NULL'),
    (N'kod_ta', N'nvarchar(16) NULL'),
    (N'sharh', N'nvarchar(500) NULL'),
    (N'where_ril_as', N'float NULL'),
    (N'where_ril_to', N'float NULL'),
    (N'ril_fix', N'float NULL'),
    (N'darsadi_faktor', N'float NULL'),
    (N'noe_form', N'int NULL'),
    (N'kod_moein', N'int NULL'),
    (N'tarikh_ejra_az', N'nvarchar(10) NULL'),
    (N'tarikh_ejra_ta', N'nvarchar(10) NULL'),
    (N'kahesh_afzayesh', N'bit NULL'),
    (N'kod_tafzili', N'int NULL'),
    (N'active', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[afzodani_kharid_frosh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.afzodani_kharid_frosh', n) IS NULL;
IF OBJECT_ID(N'dbo.afzodani_kharid_frosh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older amval lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_frosh', N'int NULL'),
    (N'tarikh_shoroe', N'nvarchar(10) NULL'),
    (N'arzesh_esghat', N'float NULL'),
    (N'markaz_hazineh', N'int NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'sharh_daraei', N'nvarchar(500) NULL'),
    (N'estehlak_anbashteh', N'float NULL'),
    (N'estehlak_jari', N'float NULL'),
    (N'kod_kharidar', N'int NULL'),
    (N'name_tahvil_girandeh', N'nvarchar(250) NULL'),
    (N'pelak', N'nvarchar(100) NULL'),
    (N'ril_frosh', N'float NULL'),
    (N'tarikh_frosh', N'nvarchar(10) NULL');
SELECT @s += N'ALTER TABLE dbo.[amval] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.amval', n) IS NULL;
IF OBJECT_ID(N'dbo.amval', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.amval_nerkh', N'U') IS NULL AND OBJECT_ID(N'dbo.amval_nerkh') IS NULL
CREATE TABLE dbo.[amval_nerkh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_amval_nerkh PRIMARY KEY,
    [kod_daraei] int NULL,
    [moein_zakhireh] int NULL,
    [estehlak_nerkh] float NULL
);
GO
-- add the columns an older amval_nerkh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_daraei', N'int NULL'),
    (N'moein_zakhireh', N'int NULL'),
    (N'estehlak_nerkh', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[amval_nerkh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.amval_nerkh', n) IS NULL;
IF OBJECT_ID(N'dbo.amval_nerkh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older ashkhas lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name', N'nvarchar(250) NULL'),
    (N'address', N'nvarchar(500) NULL'),
    (N'mobile_1', N'nvarchar(50) NULL'),
    (N'mobile_2', N'nvarchar(50) NULL'),
    (N'tel', N'nvarchar(50) NULL'),
    (N'fax', N'nvarchar(50) NULL'),
    (N'email', N'nvarchar(100) NULL'),
    (N'noe', N'int NULL'),
    (N'image_kod', N'nvarchar(100) NULL'),
    (N'noe_ashkhas', N'int NULL'),
    (N'adress_shahr', N'int NULL'),
    (N'kod_posti', N'nvarchar(50) NULL'),
    (N'sh_eghtesadi', N'nvarchar(50) NULL'),
    (N'sh_sabt_meli', N'nvarchar(50) NULL'),
    (N'kontrol_kod_daraei', N'nvarchar(50) NULL'),
    (N'ril_etebar', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[ashkhas] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.ashkhas', n) IS NULL;
IF OBJECT_ID(N'dbo.ashkhas', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.ashkhas_sayer', N'U') IS NULL AND OBJECT_ID(N'dbo.ashkhas_sayer') IS NULL
CREATE TABLE dbo.[ashkhas_sayer] (
    [id] int NOT NULL CONSTRAINT PK_ashkhas_sayer PRIMARY KEY,
    [sayer] nvarchar(4000) NULL,
    [control_sorat_hesab] int NULL
);
GO
-- add the columns an older ashkhas_sayer lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'sayer', N'nvarchar(4000) NULL'),
    (N'control_sorat_hesab', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[ashkhas_sayer] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.ashkhas_sayer', n) IS NULL;
IF OBJECT_ID(N'dbo.ashkhas_sayer', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.bors', N'U') IS NULL AND OBJECT_ID(N'dbo.bors') IS NULL
CREATE TABLE dbo.[bors] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_bors PRIMARY KEY,
    [tarikh] nvarchar(10) NULL,
    [sarmayeh] float NULL
);
GO
-- add the columns an older bors lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'sarmayeh', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[bors] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.bors', n) IS NULL;
IF OBJECT_ID(N'dbo.bors', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.city', N'U') IS NULL AND OBJECT_ID(N'dbo.city') IS NULL
CREATE TABLE dbo.[city] (
    [cityid] int NOT NULL PRIMARY KEY,
    [city] nvarchar(100) NULL,
    [provinceid] int NULL
);
GO
-- add the columns an older city lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'city', N'nvarchar(100) NULL'),
    (N'provinceid', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[city] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.city', n) IS NULL;
IF OBJECT_ID(N'dbo.city', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older daryaft lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'shomareh_ghabz_daryaft', N'int NULL'),
    (N'tarikh_ghabz_daryaft', N'nvarchar(10) NULL'),
    (N'kod_pardakht_konandeh', N'int NULL'),
    (N'noe_daryaft', N'int NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'shomareh_frosh', N'int NULL'),
    (N'sharh', N'nvarchar(500) NULL'),
    (N'sabt', N'bit NULL'),
    (N'ril', N'float NULL'),
    (N'ril_taffikh_ezafeh_kasri', N'float NULL'),
    (N'shomareh_chek', N'nvarchar(50) NULL'),
    (N'shomareh_jari', N'nvarchar(50) NULL'),
    (N'tarikh_chek', N'nvarchar(10) NULL'),
    (N'bank_name', N'nvarchar(100) NULL'),
    (N'serial_chek', N'nvarchar(50) NULL'),
    (N'kod_daryaf_konandeh', N'int NULL'),
    (N'kod_sandoghdar', N'int NULL'),
    (N'kod_bank_vagozari', N'int NULL'),
    (N'tarikh_vagozari', N'nvarchar(10) NULL'),
    (N'tarikh_vosul_vagozari', N'nvarchar(10) NULL'),
    (N'noe_ashkhas', N'int NULL'),
    (N'bayegani', N'nvarchar(4) NULL');
SELECT @s += N'ALTER TABLE dbo.[daryaft] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.daryaft', n) IS NULL;
IF OBJECT_ID(N'dbo.daryaft', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older dastrasi_new lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name_form', N'nvarchar(100) NULL'),
    (N'noe', N'int NULL'),
    (N'modir', N'int NULL'),
    (N'modir_mali', N'int NULL'),
    (N'modir_frosh', N'int NULL'),
    (N'raeis_hesabdari', N'int NULL'),
    (N'hesabdar', N'int NULL'),
    (N'sandoghdar', N'int NULL'),
    (N'anbardar', N'int NULL'),
    (N'karpardaz', N'int NULL'),
    (N'froshandeh1', N'int NULL'),
    (N'froshandeh2', N'int NULL'),
    (N'froshandeh3', N'int NULL'),
    (N'sayer1', N'int NULL'),
    (N'sayer2', N'int NULL'),
    (N'sayer3', N'int NULL'),
    (N'sayer4', N'int NULL'),
    (N'sayer5', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[dastrasi_new] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.dastrasi_new', n) IS NULL;
IF OBJECT_ID(N'dbo.dastrasi_new', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older frosh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'noe_frosh', N'int NULL'),
    (N'tarikh_frosh', N'nvarchar(10) NULL'),
    (N'kod_kharidar', N'int NULL'),
    (N'frosh_shomareh_factor', N'int NULL'),
    (N'vaziat_tasvieh', N'int NULL'),
    (N'shomareh_sanad', N'int NULL'),
    (N'sabt_hesabdari', N'bit NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'kod_anbardar', N'int NULL'),
    (N'kod_sandoghdar', N'int NULL'),
    (N'kod_hesabdar', N'int NULL'),
    (N'tarikh_eslah', N'nvarchar(10) NULL'),
    (N'kod_eslah_konandeh', N'int NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'sharh_kala_dar_in_kharid', N'nvarchar(500) NULL'),
    (N'vazn', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'ayar_tala', N'float NULL'),
    (N'standard_vazn', N'float NULL'),
    (N'ojrat_ril', N'float NULL'),
    (N'ojrat_darsad_tala', N'float NULL'),
    (N'arzesh_roz_tala', N'float NULL'),
    (N'arzesh_kol', N'float NULL'),
    (N'javaher_ril', N'float NULL'),
    (N'frosh_ba_tala', N'bit NULL'),
    (N'tarikh_bargasht', N'nvarchar(10) NULL'),
    (N'darsad_arzesh_amani', N'float NULL'),
    (N'darsad_takhfif', N'float NULL'),
    (N'ghimat_tamam_shodeh_frosh', N'float NULL'),
    (N'kod_bed_bes_va_raygan', N'int NULL'),
    (N'noe_ashkhas', N'int NULL'),
    (N'kod_frosh', N'int NULL'),
    (N'fild_baz', N'nvarchar(100) NULL'),
    (N'frosh_time', N'datetime NULL CONSTRAINT DF_frosh_frosh_time DEFAULT (getdate())');
SELECT @s += N'ALTER TABLE dbo.[frosh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.frosh', n) IS NULL;
IF OBJECT_ID(N'dbo.frosh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older frosh_del lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id', N'int NULL'),
    (N'noe_frosh', N'int NULL'),
    (N'tarikh_frosh', N'nvarchar(10) NULL'),
    (N'kod_kharidar', N'int NULL'),
    (N'frosh_shomareh_factor', N'int NULL'),
    (N'vaziat_tasvieh', N'int NULL'),
    (N'shomareh_sanad', N'int NULL'),
    (N'sabt_hesabdari', N'bit NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'kod_anbardar', N'int NULL'),
    (N'kod_sandoghdar', N'int NULL'),
    (N'kod_hesabdar', N'int NULL'),
    (N'tarikh_eslah', N'nvarchar(10) NULL'),
    (N'kod_eslah_konandeh', N'int NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'sharh_kala_dar_in_kharid', N'nvarchar(500) NULL'),
    (N'vazn', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'ayar_tala', N'float NULL'),
    (N'standard_vazn', N'float NULL'),
    (N'ojrat_ril', N'float NULL'),
    (N'ojrat_darsad_tala', N'float NULL'),
    (N'arzesh_roz_tala', N'float NULL'),
    (N'arzesh_kol', N'float NULL'),
    (N'javaher_ril', N'float NULL'),
    (N'frosh_ba_tala', N'bit NULL'),
    (N'tarikh_bargasht', N'nvarchar(10) NULL'),
    (N'darsad_arzesh_amani', N'float NULL'),
    (N'darsad_takhfif', N'float NULL'),
    (N'ghimat_tamam_shodeh_frosh', N'float NULL'),
    (N'kod_bed_bes_va_raygan', N'int NULL'),
    (N'noe_ashkhas', N'int NULL'),
    (N'kod_frosh', N'int NULL'),
    (N'fild_baz', N'nvarchar(100) NULL'),
    (N'frosh_time', N'datetime NULL'),
    (N'time_hazf', N'datetime NULL CONSTRAINT DF_frosh_del_time_hazf DEFAULT (getdate())');
SELECT @s += N'ALTER TABLE dbo.[frosh_del] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.frosh_del', n) IS NULL;
IF OBJECT_ID(N'dbo.frosh_del', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older frosh_kharid_sayer lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'shomareh', N'int NULL'),
    (N'noe_form', N'int NULL'),
    (N'noe_groh', N'int NULL'),
    (N'sharh', N'nvarchar(4000) NULL');
SELECT @s += N'ALTER TABLE dbo.[frosh_kharid_sayer] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.frosh_kharid_sayer', n) IS NULL;
IF OBJECT_ID(N'dbo.frosh_kharid_sayer', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older hesab_aghsati lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_kharidar', N'int NULL'),
    (N'tarikh_sarresid', N'nvarchar(10) NULL'),
    (N'ril', N'float NULL'),
    (N'noe_ghest', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[hesab_aghsati] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hesab_aghsati', n) IS NULL;
IF OBJECT_ID(N'dbo.hesab_aghsati', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hesab_asnad_auto', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_asnad_auto') IS NULL
CREATE TABLE dbo.[hesab_asnad_auto] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hesab_asnad_auto PRIMARY KEY,
    [id_other] int NULL,
    [tarikh] nvarchar(10) NULL,
    [shomareh] int NULL,
    [shomareh_auto] bigint NULL,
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
-- add the columns an older hesab_asnad_auto lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_other', N'int NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'shomareh', N'int NULL'),
    (N'shomareh_auto', N'bigint NULL'),
    (N'moi_id', N'int NULL'),
    (N'tafzil_1', N'int NULL'),
    (N'tafzil_2', N'int NULL'),
    (N'tafzil_3', N'int NULL'),
    (N'modir_id', N'int NULL'),
    (N'noe', N'int NULL'),
    (N'shomareh_factor', N'int NULL'),
    (N'tarikh_factor', N'nvarchar(10) NULL'),
    (N'kod_hesabdar', N'int NULL'),
    (N'sabt', N'bit NULL'),
    (N'tarikh_eslah_sanad', N'nvarchar(10) NULL'),
    (N'kod_eslah_konandeh', N'int NULL'),
    (N'sharh', N'nvarchar(500) NULL'),
    (N'debit', N'float NULL'),
    (N'credit', N'float NULL'),
    (N'vazn', N'float NULL'),
    (N'vazn_darsadi', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'ojrat', N'float NULL'),
    (N'atf', N'nvarchar(100) NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'shomareh_update', N'int NULL'),
    (N'sabt_kol', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[hesab_asnad_auto] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hesab_asnad_auto', n) IS NULL;
IF OBJECT_ID(N'dbo.hesab_asnad_auto', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
-- shomareh_auto holds the 11-digit key of dbo.shomareh_sanad (1 mm dd k nnnnn): an older int column
-- becomes bigint and its 10-digit keys (1 mm dd k nnnn) take the new layout
IF TYPE_NAME((SELECT user_type_id FROM sys.columns WHERE object_id = OBJECT_ID(N'dbo.hesab_asnad_auto', N'U') AND name = N'shomareh_auto')) = N'int'
BEGIN
    EXEC (N'ALTER TABLE dbo.[hesab_asnad_auto] ALTER COLUMN [shomareh_auto] bigint NULL');
    EXEC (N'UPDATE dbo.[hesab_asnad_auto] SET shomareh_auto = shomareh_auto / 10000 * 100000 + shomareh_auto % 10000
            WHERE shomareh_auto BETWEEN 1000000000 AND 9999999999');
END
GO
IF OBJECT_ID(N'dbo.hesab_groh', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_groh') IS NULL
CREATE TABLE dbo.[hesab_groh] (
    [id] int NOT NULL CONSTRAINT PK_hesab_groh PRIMARY KEY,
    [group_title] nvarchar(250) NULL
);
GO
-- add the columns an older hesab_groh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'group_title', N'nvarchar(250) NULL');
SELECT @s += N'ALTER TABLE dbo.[hesab_groh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hesab_groh', n) IS NULL;
IF OBJECT_ID(N'dbo.hesab_groh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hesab_kol', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_kol') IS NULL
CREATE TABLE dbo.[hesab_kol] (
    [id] nvarchar(20) NOT NULL CONSTRAINT PK_hesab_kol PRIMARY KEY,
    [kol_title] nvarchar(250) NULL,
    [type] int NULL
);
GO
-- add the columns an older hesab_kol lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kol_title', N'nvarchar(250) NULL'),
    (N'type', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[hesab_kol] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hesab_kol', n) IS NULL;
IF OBJECT_ID(N'dbo.hesab_kol', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hesab_moi', N'U') IS NULL AND OBJECT_ID(N'dbo.hesab_moi') IS NULL
CREATE TABLE dbo.[hesab_moi] (
    [id] nvarchar(20) NOT NULL CONSTRAINT PK_hesab_moi PRIMARY KEY,
    [moi_title] nvarchar(250) NULL,
    [type] int NULL,
    [sanad_auto] int NULL
);
GO
-- add the columns an older hesab_moi lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'moi_title', N'nvarchar(250) NULL'),
    (N'type', N'int NULL'),
    (N'sanad_auto', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[hesab_moi] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hesab_moi', n) IS NULL;
IF OBJECT_ID(N'dbo.hesab_moi', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
-- the ids of hesab_kol and hesab_moi are text, as the voucher screen reads them (id + '>' + title);
-- an older int id becomes text under its primary key (numeric ids still join and compare with int columns)
DECLARE @t TABLE (n sysname);
INSERT INTO @t (n) VALUES (N'hesab_kol'), (N'hesab_moi');
DECLARE @n sysname, @pk sysname, @s nvarchar(max);
WHILE EXISTS (SELECT 1 FROM @t)
BEGIN
    SELECT TOP (1) @n = n FROM @t;
    DELETE @t WHERE n = @n;
    IF TYPE_NAME((SELECT user_type_id FROM sys.columns WHERE object_id = OBJECT_ID(N'dbo.' + @n, N'U') AND name = N'id')) = N'int'
    BEGIN
        SET @pk = (SELECT name FROM sys.key_constraints WHERE parent_object_id = OBJECT_ID(N'dbo.' + @n, N'U') AND type = N'PK');
        SET @s = N'ALTER TABLE dbo.' + QUOTENAME(@n) + N' DROP CONSTRAINT ' + QUOTENAME(@pk);
        IF @pk IS NOT NULL EXEC (@s);
        SET @s = N'ALTER TABLE dbo.' + QUOTENAME(@n) + N' ALTER COLUMN [id] nvarchar(20) NOT NULL';
        EXEC (@s);
        SET @s = N'ALTER TABLE dbo.' + QUOTENAME(@n) + N' ADD CONSTRAINT ' + QUOTENAME(N'PK_' + @n) + N' PRIMARY KEY ([id])';
        EXEC (@s);
    END
END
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
-- add the columns an older hoghogh_ahkam lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_ashkhas', N'int NULL'),
    (N'sharh_hokm', N'nvarchar(500) NULL'),
    (N'shomareh_hokm', N'int NULL'),
    (N'tarikh_shoroe', N'nvarchar(10) NULL'),
    (N'kod_shoghl', N'nvarchar(50) NULL'),
    (N'kod_estekhtam', N'int NULL'),
    (N'kod_jensiat', N'int NULL'),
    (N'kod_tahaol', N'int NULL'),
    (N'tedad_farzand', N'int NULL'),
    (N'shomareh_bimeh', N'nvarchar(50) NULL'),
    (N'shomareh_hesab', N'nvarchar(50) NULL'),
    (N'kod_bank', N'int NULL'),
    (N'kod_madrak_tahsili', N'int NULL'),
    (N'reshteh_tahsili', N'nvarchar(100) NULL'),
    (N'kod_noe_bimeh', N'int NULL'),
    (N'tarikh_estekhtam', N'nvarchar(10) NULL'),
    (N'kod_mohasebeh_bimeh', N'int NULL'),
    (N'kod_mohasebeh_maliat', N'int NULL'),
    (N'kod_mohasebeh_ezafeh_kari', N'int NULL'),
    (N'kod_mohasebeh_item_kamel', N'int NULL'),
    (N'kod_tark_kar', N'int NULL'),
    (N'item1', N'float NULL'),
    (N'item2', N'float NULL'),
    (N'item3', N'float NULL'),
    (N'item4', N'float NULL'),
    (N'item5', N'float NULL'),
    (N'item6', N'float NULL'),
    (N'item7', N'float NULL'),
    (N'item8', N'float NULL'),
    (N'item9', N'float NULL'),
    (N'item10', N'float NULL'),
    (N'item11', N'float NULL'),
    (N'item12', N'float NULL'),
    (N'item13', N'float NULL'),
    (N'item14', N'float NULL'),
    (N'item15', N'float NULL'),
    (N'kod_groh', N'int NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'tarikh_tark_kar', N'nvarchar(10) NULL'),
    (N'kod_shobeh_daraei', N'int NULL'),
    (N'name_famil', N'nvarchar(250) NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_ahkam] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_ahkam', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_ahkam', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older hoghogh_groh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name_groh', N'nvarchar(250) NULL'),
    (N'kod_markaz_hazineh', N'int NULL'),
    (N'kod_mohasebeh_bimeh', N'int NULL'),
    (N'kod_mohasebeh_maliat', N'int NULL'),
    (N'kod_mohasebeh_ezafeh_kari', N'int NULL'),
    (N'kod_mohasebeh_item_kamel', N'int NULL'),
    (N'kar_code', N'nvarchar(50) NULL'),
    (N'kar_rate', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_groh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_groh', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_groh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
    [name_item10] nvarchar(100) NULL,
    [name_item11] nvarchar(100) NULL,
    [name_item12] nvarchar(100) NULL,
    [name_item13] nvarchar(100) NULL,
    [name_item14] nvarchar(100) NULL,
    [name_item15] nvarchar(100) NULL
);
GO
-- add the columns an older hoghogh_item_hoghogh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name_item1', N'nvarchar(100) NULL'),
    (N'name_item2', N'nvarchar(100) NULL'),
    (N'name_item3', N'nvarchar(100) NULL'),
    (N'name_item4', N'nvarchar(100) NULL'),
    (N'name_item5', N'nvarchar(100) NULL'),
    (N'name_item6', N'nvarchar(100) NULL'),
    (N'name_item7', N'nvarchar(100) NULL'),
    (N'name_item8', N'nvarchar(100) NULL'),
    (N'name_item9', N'nvarchar(100) NULL'),
    (N'name_item10', N'nvarchar(100) NULL'),
    (N'name_item11', N'nvarchar(100) NULL'),
    (N'name_item12', N'nvarchar(100) NULL'),
    (N'name_item13', N'nvarchar(100) NULL'),
    (N'name_item14', N'nvarchar(100) NULL'),
    (N'name_item15', N'nvarchar(100) NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_item_hoghogh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_item_hoghogh', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_item_hoghogh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hoghogh_itemhaye_kamel', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_itemhaye_kamel') IS NULL
CREATE TABLE dbo.[hoghogh_itemhaye_kamel] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_itemhaye_kamel PRIMARY KEY,
    [sharh_noe_kamel] nvarchar(250) NULL,
    [fild1] bit NULL,
    [fild2] bit NULL,
    [fild3] bit NULL,
    [fild4] bit NULL,
    [fild5] bit NULL,
    [fild6] bit NULL,
    [fild7] bit NULL,
    [fild8] bit NULL,
    [fild9] bit NULL,
    [fild10] bit NULL,
    [fild11] bit NULL,
    [fild12] bit NULL,
    [fild13] bit NULL,
    [fild14] bit NULL,
    [fild15] bit NULL
);
GO
-- add the columns an older hoghogh_itemhaye_kamel lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'sharh_noe_kamel', N'nvarchar(250) NULL'),
    (N'fild1', N'bit NULL'),
    (N'fild2', N'bit NULL'),
    (N'fild3', N'bit NULL'),
    (N'fild4', N'bit NULL'),
    (N'fild5', N'bit NULL'),
    (N'fild6', N'bit NULL'),
    (N'fild7', N'bit NULL'),
    (N'fild8', N'bit NULL'),
    (N'fild9', N'bit NULL'),
    (N'fild10', N'bit NULL'),
    (N'fild11', N'bit NULL'),
    (N'fild12', N'bit NULL'),
    (N'fild13', N'bit NULL'),
    (N'fild14', N'bit NULL'),
    (N'fild15', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_itemhaye_kamel] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_itemhaye_kamel', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_itemhaye_kamel', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hoghogh_itemhayeh_mashmol_ezafehkar', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_itemhayeh_mashmol_ezafehkar') IS NULL
CREATE TABLE dbo.[hoghogh_itemhayeh_mashmol_ezafehkar] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_itemhayeh_mashmol_ezafehkar PRIMARY KEY,
    [sharh_noe_mohasebeh_ezafeh_kar] nvarchar(250) NULL,
    [fild1] bit NULL,
    [fild2] bit NULL,
    [fild3] bit NULL,
    [fild4] bit NULL,
    [fild5] bit NULL,
    [fild6] bit NULL,
    [fild7] bit NULL,
    [fild8] bit NULL,
    [fild9] bit NULL,
    [fild10] bit NULL,
    [fild11] bit NULL,
    [fild12] bit NULL,
    [fild13] bit NULL,
    [fild14] bit NULL,
    [fild15] bit NULL
);
GO
-- add the columns an older hoghogh_itemhayeh_mashmol_ezafehkar lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'sharh_noe_mohasebeh_ezafeh_kar', N'nvarchar(250) NULL'),
    (N'fild1', N'bit NULL'),
    (N'fild2', N'bit NULL'),
    (N'fild3', N'bit NULL'),
    (N'fild4', N'bit NULL'),
    (N'fild5', N'bit NULL'),
    (N'fild6', N'bit NULL'),
    (N'fild7', N'bit NULL'),
    (N'fild8', N'bit NULL'),
    (N'fild9', N'bit NULL'),
    (N'fild10', N'bit NULL'),
    (N'fild11', N'bit NULL'),
    (N'fild12', N'bit NULL'),
    (N'fild13', N'bit NULL'),
    (N'fild14', N'bit NULL'),
    (N'fild15', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_itemhayeh_mashmol_ezafehkar] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_itemhayeh_mashmol_ezafehkar', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_itemhayeh_mashmol_ezafehkar', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hoghogh_karkard', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_karkard') IS NULL
CREATE TABLE dbo.[hoghogh_karkard] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_karkard PRIMARY KEY,
    [kod_karkonan] int NULL,
    [sal] nvarchar(4) NULL,
    [mah] int NULL,
    [roz_kar] float NULL,
    [roz_ghibat] float NULL,
    [roz_morakhsi_bedon_hoghogh] float NULL,
    [roz_estehlaji] float NULL,
    [roz_2_shift] float NULL,
    [roz_3_shift] float NULL,
    [roz_shift_khas] float NULL,
    [roz_mamoriat] float NULL,
    [saat_ezafehkari] float NULL,
    [saat_tatilkari] float NULL,
    [shab_kari] float NULL,
    [saat_kasr_kar] float NULL,
    [mosaedeh] float NULL,
    [padash_modirat] float NULL,
    [sayer_kosorat] float NULL,
    [bedehi] float NULL,
    [mandeh_az_ghabl] float NULL,
    [jam] float NULL
);
GO
-- add the columns an older hoghogh_karkard lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_karkonan', N'int NULL'),
    (N'sal', N'nvarchar(4) NULL'),
    (N'mah', N'int NULL'),
    (N'roz_kar', N'float NULL'),
    (N'roz_ghibat', N'float NULL'),
    (N'roz_morakhsi_bedon_hoghogh', N'float NULL'),
    (N'roz_estehlaji', N'float NULL'),
    (N'roz_2_shift', N'float NULL'),
    (N'roz_3_shift', N'float NULL'),
    (N'roz_shift_khas', N'float NULL'),
    (N'roz_mamoriat', N'float NULL'),
    (N'saat_ezafehkari', N'float NULL'),
    (N'saat_tatilkari', N'float NULL'),
    (N'shab_kari', N'float NULL'),
    (N'saat_kasr_kar', N'float NULL'),
    (N'mosaedeh', N'float NULL'),
    (N'padash_modirat', N'float NULL'),
    (N'sayer_kosorat', N'float NULL'),
    (N'bedehi', N'float NULL'),
    (N'mandeh_az_ghabl', N'float NULL'),
    (N'jam', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_karkard] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_karkard', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_karkard', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older hoghogh_vam lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_ashkhas', N'int NULL'),
    (N'tarikh_vam', N'nvarchar(10) NULL'),
    (N'ril_vam', N'float NULL'),
    (N'tedad_ghest', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_vam] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_vam', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_vam', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hoghogh_zarib_bimeh', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_zarib_bimeh') IS NULL
CREATE TABLE dbo.[hoghogh_zarib_bimeh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_zarib_bimeh PRIMARY KEY,
    [sharh_noe_bimeh] nvarchar(250) NULL,
    [kod_hesab_bimeh] int NULL,
    [darsad_sahm_kargar] float NULL,
    [darsad_sahm_karfarma] float NULL,
    [fild1] bit NULL,
    [fild2] bit NULL,
    [fild3] bit NULL,
    [fild4] bit NULL,
    [fild5] bit NULL,
    [fild6] bit NULL,
    [fild7] bit NULL,
    [fild8] bit NULL,
    [fild9] bit NULL,
    [fild10] bit NULL,
    [fild11] bit NULL,
    [fild12] bit NULL,
    [fild13] bit NULL,
    [fild14] bit NULL,
    [fild15] bit NULL
);
GO
-- add the columns an older hoghogh_zarib_bimeh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'sharh_noe_bimeh', N'nvarchar(250) NULL'),
    (N'kod_hesab_bimeh', N'int NULL'),
    (N'darsad_sahm_kargar', N'float NULL'),
    (N'darsad_sahm_karfarma', N'float NULL'),
    (N'fild1', N'bit NULL'),
    (N'fild2', N'bit NULL'),
    (N'fild3', N'bit NULL'),
    (N'fild4', N'bit NULL'),
    (N'fild5', N'bit NULL'),
    (N'fild6', N'bit NULL'),
    (N'fild7', N'bit NULL'),
    (N'fild8', N'bit NULL'),
    (N'fild9', N'bit NULL'),
    (N'fild10', N'bit NULL'),
    (N'fild11', N'bit NULL'),
    (N'fild12', N'bit NULL'),
    (N'fild13', N'bit NULL'),
    (N'fild14', N'bit NULL'),
    (N'fild15', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_zarib_bimeh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_zarib_bimeh', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_zarib_bimeh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.hoghogh_zarib_maliat', N'U') IS NULL AND OBJECT_ID(N'dbo.hoghogh_zarib_maliat') IS NULL
CREATE TABLE dbo.[hoghogh_zarib_maliat] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_hoghogh_zarib_maliat PRIMARY KEY,
    [name_noe_maliat] nvarchar(250) NULL,
    [kod_hesab_darari] int NULL,
    [mablagh_maaf] float NULL,
    [saghf1] float NULL,
    [darsad1] float NULL,
    [saghf2] float NULL,
    [darsad2] float NULL,
    [saghf3] float NULL,
    [darsad3] float NULL,
    [saghf4] float NULL,
    [darsad4] float NULL,
    [darsad5] float NULL
);
GO
-- add the columns an older hoghogh_zarib_maliat lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name_noe_maliat', N'nvarchar(250) NULL'),
    (N'kod_hesab_darari', N'int NULL'),
    (N'mablagh_maaf', N'float NULL'),
    (N'saghf1', N'float NULL'),
    (N'darsad1', N'float NULL'),
    (N'saghf2', N'float NULL'),
    (N'darsad2', N'float NULL'),
    (N'saghf3', N'float NULL'),
    (N'darsad3', N'float NULL'),
    (N'saghf4', N'float NULL'),
    (N'darsad4', N'float NULL'),
    (N'darsad5', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[hoghogh_zarib_maliat] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.hoghogh_zarib_maliat', n) IS NULL;
IF OBJECT_ID(N'dbo.hoghogh_zarib_maliat', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
    [kod_payeh_ojrat] nvarchar(16) NULL,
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
    [id_kharid] int NULL,
    [darsad_arzesh_amani] float NULL
);
GO
-- add the columns an older javaher lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'shomareh_factor', N'int NULL'),
    (N'shomareh_factor_froshandeh', N'nvarchar(50) NULL'),
    (N'barcode_froshandeh', N'nvarchar(50) NULL'),
    (N'kod_noe_kharid', N'int NULL'),
    (N'kod_javaher', N'nvarchar(16) NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'darsad_arzesh_amani', N'float NULL'),
    (N'kod_payeh_ojrat', N'nvarchar(16) NULL'),
    (N'vazn', N'float NULL'),
    (N'ayar_tala', N'float NULL'),
    (N'standard_vazn', N'float NULL'),
    (N'ojrat_ril', N'float NULL'),
    (N'ojrat_darsad_tala', N'float NULL'),
    (N'ril', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'kod_mekhrajkar', N'int NULL'),
    (N'kharid_ba_tala', N'bit NULL'),
    (N'arzesh_roz_tala', N'float NULL'),
    (N'kod_anbardar', N'int NULL'),
    (N'kod_sandoghdar', N'int NULL'),
    (N'sabt', N'bit NULL'),
    (N'mojodi_aval_doreh', N'bit NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'id_kharid', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[javaher] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.javaher', n) IS NULL;
IF OBJECT_ID(N'dbo.javaher', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
-- kod_payeh_ojrat holds 16-digit item codes
IF EXISTS (SELECT 1 FROM sys.columns WHERE object_id = OBJECT_ID(N'dbo.javaher') AND name = N'kod_payeh_ojrat' AND system_type_id = TYPE_ID(N'int'))
    ALTER TABLE dbo.javaher ALTER COLUMN kod_payeh_ojrat nvarchar(16) NULL;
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
-- add the columns an older javaher_sang lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_javaher', N'nvarchar(16) NULL'),
    (N'name_sang', N'nvarchar(100) NULL'),
    (N'vazn', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'ril', N'float NULL'),
    (N'noe', N'int NULL'),
    (N'id_kharid', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[javaher_sang] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.javaher_sang', n) IS NULL;
IF OBJECT_ID(N'dbo.javaher_sang', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older kala lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'groh_kala_id', N'int NULL'),
    (N'dasteh_kala_id', N'int NULL'),
    (N'kala_id', N'int NULL'),
    (N'full_kod', N'nvarchar(16) NULL'),
    (N'barcode', N'nvarchar(50) NULL'),
    (N'name', N'nvarchar(250) NULL'),
    (N'moshakhasat', N'nvarchar(500) NULL'),
    (N'sharh', N'nvarchar(500) NULL'),
    (N'image_kod', N'nvarchar(100) NULL'),
    (N'vahed_meghdari', N'int NULL'),
    (N'maliat', N'float NULL'),
    (N'kala_active', N'bit NULL'),
    (N'darsad_sood', N'float NULL'),
    (N'ril', N'float NULL'),
    (N'fi_hamkar', N'float NULL'),
    (N'fi_karkhaneh', N'float NULL'),
    (N'fi_standard', N'float NULL'),
    (N'darsad_standard', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[kala] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.kala', n) IS NULL;
IF OBJECT_ID(N'dbo.kala', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older kala_fehrest lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'radif', N'int NULL'),
    (N'tab', N'int NULL'),
    (N'name_tab', N'nvarchar(100) NULL'),
    (N'kod_kala', N'nvarchar(16) NULL');
SELECT @s += N'ALTER TABLE dbo.[kala_fehrest] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.kala_fehrest', n) IS NULL;
IF OBJECT_ID(N'dbo.kala_fehrest', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older kala_new_barcode lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'full_kod', N'nvarchar(16) NULL'),
    (N'barcode', N'nvarchar(50) NULL'),
    (N'ril', N'float NULL'),
    (N'fi_hamkar', N'float NULL'),
    (N'fi_karkhaneh', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[kala_new_barcode] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.kala_new_barcode', n) IS NULL;
IF OBJECT_ID(N'dbo.kala_new_barcode', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.kala_sayer', N'U') IS NULL AND OBJECT_ID(N'dbo.kala_sayer') IS NULL
CREATE TABLE dbo.[kala_sayer] (
    [full_kod] nvarchar(16) NULL,
    [vahed_meghdari] int NULL
);
GO
-- add the columns an older kala_sayer lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'full_kod', N'nvarchar(16) NULL'),
    (N'vahed_meghdari', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[kala_sayer] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.kala_sayer', n) IS NULL;
IF OBJECT_ID(N'dbo.kala_sayer', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older kharid lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_noe_kharid', N'int NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'shomareh_factor', N'int NULL'),
    (N'kod_froshandeh', N'int NULL'),
    (N'shomareh_factor_froshandeh', N'nvarchar(50) NULL'),
    (N'nahveh_tasvieh', N'int NULL'),
    (N'shomareh_sanad', N'int NULL'),
    (N'sabt_hesabdari', N'bit NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'barcode_froshandeh', N'nvarchar(50) NULL'),
    (N'barcode_kala', N'nvarchar(50) NULL'),
    (N'mojodi_aval_doreh', N'bit NULL'),
    (N'maliat', N'float NULL'),
    (N'kod_anbardar', N'int NULL'),
    (N'kod_sandoghdar', N'int NULL'),
    (N'kod_hesabdar', N'int NULL'),
    (N'tarikh_eslah', N'nvarchar(10) NULL'),
    (N'kod_eslah_konandeh', N'int NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'sharh_kala_dar_in_kharid', N'nvarchar(500) NULL'),
    (N'vazn', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'ayar_tala', N'float NULL'),
    (N'standard_vazn', N'float NULL'),
    (N'ojrat_ril', N'float NULL'),
    (N'ojrat_darsad_tala', N'float NULL'),
    (N'arzesh_roz_tala', N'float NULL'),
    (N'arzesh_kol', N'float NULL'),
    (N'kod_javaher', N'nvarchar(16) NULL'),
    (N'darsad_sood', N'float NULL'),
    (N'pish_farz_1_frosh', N'float NULL'),
    (N'kharid_ba_tala', N'bit NULL'),
    (N'tarikh_bargasht', N'nvarchar(10) NULL'),
    (N'darsad_arzesh_amani', N'float NULL'),
    (N'arzesh_bargashti', N'float NULL'),
    (N'sahm_digaran', N'float NULL'),
    (N'tolidi', N'bit NULL'),
    (N'kodjavaher', N'nvarchar(16) NULL'),
    (N'darsad_takhfif', N'float NULL'),
    (N'kod_bed_bes_va_raygan', N'int NULL'),
    (N'noe_ashkhas', N'int NULL'),
    (N'fild_baz', N'nvarchar(100) NULL');
SELECT @s += N'ALTER TABLE dbo.[kharid] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.kharid', n) IS NULL;
IF OBJECT_ID(N'dbo.kharid', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.koding_jadid', N'U') IS NULL AND OBJECT_ID(N'dbo.koding_jadid') IS NULL
CREATE TABLE dbo.[koding_jadid] (
    [id] int NOT NULL CONSTRAINT PK_koding_jadid PRIMARY KEY,
    [mcode] nvarchar(50) NULL,
    [scode] nvarchar(50) NULL,
    [sdesc] nvarchar(500) NULL
);
GO
-- add the columns an older koding_jadid lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'mcode', N'nvarchar(50) NULL'),
    (N'scode', N'nvarchar(50) NULL'),
    (N'sdesc', N'nvarchar(500) NULL');
SELECT @s += N'ALTER TABLE dbo.[koding_jadid] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.koding_jadid', n) IS NULL;
IF OBJECT_ID(N'dbo.koding_jadid', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.kontrol_projeh', N'U') IS NULL AND OBJECT_ID(N'dbo.kontrol_projeh') IS NULL
CREATE TABLE dbo.[kontrol_projeh] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_kontrol_projeh PRIMARY KEY,
    [kod_projeh] int NULL,
    [kod_kala] nvarchar(16) NULL,
    [tedad_standard] float NULL
);
GO
-- add the columns an older kontrol_projeh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_projeh', N'int NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'tedad_standard', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[kontrol_projeh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.kontrol_projeh', n) IS NULL;
IF OBJECT_ID(N'dbo.kontrol_projeh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.namayandehgi_update', N'U') IS NULL AND OBJECT_ID(N'dbo.namayandehgi_update') IS NULL
CREATE TABLE dbo.[namayandehgi_update] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_namayandehgi_update PRIMARY KEY,
    [dastor] nvarchar(max) NULL
);
GO
-- add the columns an older namayandehgi_update lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'dastor', N'nvarchar(max) NULL');
SELECT @s += N'ALTER TABLE dbo.[namayandehgi_update] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.namayandehgi_update', n) IS NULL;
IF OBJECT_ID(N'dbo.namayandehgi_update', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older options lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'virayesh', N'nvarchar(50) NULL'),
    (N'name_sherkat', N'nvarchar(250) NULL'),
    (N'adres', N'nvarchar(500) NULL'),
    (N'tel', N'nvarchar(50) NULL'),
    (N'hamrah', N'nvarchar(50) NULL'),
    (N'email_address', N'nvarchar(100) NULL'),
    (N'email_password', N'nvarchar(500) NULL'),
    (N'kod_meli', N'nvarchar(50) NULL'),
    (N'kod_eghtesadi', N'nvarchar(50) NULL'),
    (N'kod_posti', N'nvarchar(50) NULL'),
    (N'kod_adres_shahr', N'int NULL'),
    (N'sh_sabt', N'nvarchar(50) NULL'),
    (N'sh_froshgah', N'nvarchar(50) NULL'),
    (N'sh_namayandeh', N'nvarchar(50) NULL'),
    (N'noe_faaliat', N'int NULL'),
    (N'sharh_faaliat', N'nvarchar(500) NULL'),
    (N'item', N'int NULL'),
    (N'kod_sayer1', N'int NULL'),
    (N'noe_frosh', N'int NULL'),
    (N'noe_print', N'nvarchar(50) NULL'),
    (N'noe_format_vazn_tala', N'int NULL'),
    (N'sal_shoroe', N'nvarchar(50) NULL'),
    (N'sal_payan', N'nvarchar(50) NULL'),
    (N'ghofl_tarikh', N'nvarchar(10) NULL'),
    (N'backup_tarikh', N'nvarchar(10) NULL'),
    (N'backup_auto_roz', N'int NULL'),
    (N'font_famili', N'nvarchar(100) NULL'),
    (N'font_size', N'nvarchar(50) NULL'),
    (N'nerkh_tala18', N'float NULL'),
    (N'nerkh_mazaneh', N'float NULL'),
    (N'darsad_sood_omomi', N'float NULL'),
    (N'daraei_maliat', N'float NULL'),
    (N'daraei_avarez', N'float NULL'),
    (N'daraei_had_nesab', N'float NULL'),
    (N'kod_bes_bed_tala', N'int NULL'),
    (N'projeh_hazineh', N'int NULL'),
    (N'sahm_darsadi_roz_shemar', N'float NULL'),
    (N'shomareh_jadval_1', N'int NULL'),
    (N'sahm_sod_jadval_1', N'float NULL'),
    (N'shomareh_jadval_2', N'int NULL'),
    (N'sahm_sod_jadval_2', N'float NULL'),
    (N'frosh_bish_az_mojodi', N'bit NULL'),
    (N'alarm_chek', N'bit NULL'),
    (N'chap_factor_auto', N'bit NULL'),
    (N'klid_play', N'bit NULL'),
    (N'msgbox_sabt', N'bit NULL'),
    (N'vahed_dovom', N'bit NULL'),
    (N'barcode_dovom', N'bit NULL'),
    (N'group_frosh', N'bit NULL'),
    (N'namayesh_groh_dasteh', N'bit NULL'),
    (N'hesabha_panj_sathi', N'bit NULL'),
    (N'afzodani_active', N'bit NULL'),
    (N'pish_farz_frosh_bishtarin_sal', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[options] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.options', n) IS NULL;
IF OBJECT_ID(N'dbo.options', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older pardakht lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'shomareh', N'int NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'kod_daryaft_konandeh', N'int NULL'),
    (N'noe_pardakht', N'int NULL'),
    (N'pardakht_date', N'nvarchar(10) NULL'),
    (N'sharh', N'nvarchar(500) NULL'),
    (N'sabt', N'bit NULL'),
    (N'mablagh', N'float NULL'),
    (N'shomareh_chek', N'nvarchar(50) NULL'),
    (N'shomareh_jari', N'nvarchar(50) NULL'),
    (N'tarikh_chek', N'nvarchar(10) NULL'),
    (N'namebank', N'nvarchar(100) NULL'),
    (N'kod_pardakht_konandeh', N'int NULL'),
    (N'kod_sandoghdar', N'int NULL'),
    (N'tarikh_pass_chek', N'nvarchar(10) NULL'),
    (N'vajhe_bargashti', N'float NULL'),
    (N'noe_ashkhas', N'int NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'kod_daryaf_konandeh', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[pardakht] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.pardakht', n) IS NULL;
IF OBJECT_ID(N'dbo.pardakht', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.person', N'U') IS NULL AND OBJECT_ID(N'dbo.person') IS NULL
CREATE TABLE dbo.[person] (
    [person_id] int NULL,
    [pro_address] nvarchar(500) NULL
);
GO
-- add the columns an older person lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'person_id', N'int NULL'),
    (N'pro_address', N'nvarchar(500) NULL');
SELECT @s += N'ALTER TABLE dbo.[person] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.person', n) IS NULL;
IF OBJECT_ID(N'dbo.person', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.province', N'U') IS NULL AND OBJECT_ID(N'dbo.province') IS NULL
CREATE TABLE dbo.[province] (
    [provinceid] int NOT NULL PRIMARY KEY,
    [provincename] nvarchar(100) NULL
);
GO
-- add the columns an older province lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'provincename', N'nvarchar(100) NULL');
SELECT @s += N'ALTER TABLE dbo.[province] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.province', n) IS NULL;
IF OBJECT_ID(N'dbo.province', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older report_chek lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'noe_report_chek', N'int NULL'),
    (N'name_report_chek', N'nvarchar(100) NULL'),
    (N'name_image', N'nvarchar(500) NULL'),
    (N'image_size', N'nvarchar(50) NULL'),
    (N'box1_size', N'nvarchar(50) NULL'),
    (N'box2_size', N'nvarchar(50) NULL'),
    (N'box3_size', N'nvarchar(50) NULL'),
    (N'box4_size', N'nvarchar(50) NULL'),
    (N'box5_size', N'nvarchar(50) NULL'),
    (N'box6_size', N'nvarchar(50) NULL'),
    (N'box7_size', N'nvarchar(50) NULL'),
    (N'box8_size', N'nvarchar(50) NULL'),
    (N'box9_size', N'nvarchar(50) NULL'),
    (N'box10_size', N'nvarchar(50) NULL'),
    (N'box1_text', N'nvarchar(500) NULL'),
    (N'box2_text', N'nvarchar(500) NULL'),
    (N'box3_text', N'nvarchar(500) NULL'),
    (N'box4_text', N'nvarchar(500) NULL'),
    (N'box5_text', N'nvarchar(500) NULL'),
    (N'box6_text', N'nvarchar(500) NULL'),
    (N'box7_text', N'nvarchar(500) NULL'),
    (N'box8_text', N'nvarchar(500) NULL'),
    (N'box9_text', N'nvarchar(500) NULL'),
    (N'box10_text', N'nvarchar(500) NULL'),
    (N'box1_font', N'nvarchar(100) NULL'),
    (N'box2_font', N'nvarchar(100) NULL'),
    (N'box3_font', N'nvarchar(100) NULL'),
    (N'box4_font', N'nvarchar(100) NULL'),
    (N'box5_font', N'nvarchar(100) NULL'),
    (N'box6_font', N'nvarchar(100) NULL'),
    (N'box7_font', N'nvarchar(100) NULL'),
    (N'box8_font', N'nvarchar(100) NULL'),
    (N'box9_font', N'nvarchar(100) NULL'),
    (N'box10_font', N'nvarchar(100) NULL'),
    (N'chap_ba_item', N'bit NULL'),
    (N'active', N'bit NULL');
SELECT @s += N'ALTER TABLE dbo.[report_chek] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.report_chek', n) IS NULL;
IF OBJECT_ID(N'dbo.report_chek', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.sard_gharardad', N'U') IS NULL AND OBJECT_ID(N'dbo.sard_gharardad') IS NULL
CREATE TABLE dbo.[sard_gharardad] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sard_gharardad PRIMARY KEY
);
GO
-- add the columns the cold-store screen (sardkhaneh) uses
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_moshtari', N'nvarchar(20) NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'ril_kilo_roz', N'float NULL'),
    (N'sharh', N'nvarchar(300) NULL'),
    (N'bayegani', N'nvarchar(4) NULL');
SELECT @s += N'ALTER TABLE dbo.[sard_gharardad] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sard_gharardad', n) IS NULL;
IF OBJECT_ID(N'dbo.sard_gharardad', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.sard_in_out', N'U') IS NULL AND OBJECT_ID(N'dbo.sard_in_out') IS NULL
CREATE TABLE dbo.[sard_in_out] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sard_in_out PRIMARY KEY,
    [kod_kala] nvarchar(16) NULL,
    [in_out] int NULL,
    [vazn] float NULL
);
GO
-- add the columns an older sard_in_out lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'in_out', N'int NULL'),
    (N'vazn', N'float NULL'),
    (N'id_gharardad', N'int NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'noe_box', N'int NULL'),
    (N'sharh', N'nvarchar(300) NULL');
SELECT @s += N'ALTER TABLE dbo.[sard_in_out] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sard_in_out', n) IS NULL;
IF OBJECT_ID(N'dbo.sard_in_out', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.sard_salon', N'U') IS NULL AND OBJECT_ID(N'dbo.sard_salon') IS NULL
CREATE TABLE dbo.[sard_salon] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sard_salon PRIMARY KEY,
    [name_salon] nvarchar(100) NULL
);
GO
-- add the columns an older sard_salon lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name_salon', N'nvarchar(100) NULL');
SELECT @s += N'ALTER TABLE dbo.[sard_salon] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sard_salon', n) IS NULL;
IF OBJECT_ID(N'dbo.sard_salon', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older sefaresh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'noe_sefaresh', N'int NULL'),
    (N'tarikh_sefaresh', N'nvarchar(10) NULL'),
    (N'tarikh_tahvil', N'nvarchar(10) NULL'),
    (N'kod_sefareshdahandeh', N'int NULL'),
    (N'sefaresh_shomareh', N'int NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'kod_anbardar', N'int NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'sharh_kala_dar_in_kharid', N'nvarchar(500) NULL'),
    (N'vazn', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'arzesh_kol', N'float NULL'),
    (N'sefaresh_time', N'nvarchar(50) NULL'),
    (N'kod_tamirkar', N'int NULL'),
    (N'tahvil', N'bit NULL'),
    (N'tarikh_frosh', N'nvarchar(10) NULL'),
    (N'shomareh_frosh', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[sefaresh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sefaresh', n) IS NULL;
IF OBJECT_ID(N'dbo.sefaresh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.sharh_pishfarz', N'U') IS NULL AND OBJECT_ID(N'dbo.sharh_pishfarz') IS NULL
CREATE TABLE dbo.[sharh_pishfarz] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sharh_pishfarz PRIMARY KEY,
    [name] nvarchar(100) NULL
);
GO
-- add the columns an older sharh_pishfarz lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name', N'nvarchar(100) NULL');
SELECT @s += N'ALTER TABLE dbo.[sharh_pishfarz] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sharh_pishfarz', n) IS NULL;
IF OBJECT_ID(N'dbo.sharh_pishfarz', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.sharh_pishfarz_bank', N'U') IS NULL AND OBJECT_ID(N'dbo.sharh_pishfarz_bank') IS NULL
CREATE TABLE dbo.[sharh_pishfarz_bank] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_sharh_pishfarz_bank PRIMARY KEY,
    [name] nvarchar(100) NULL
);
GO
-- add the columns an older sharh_pishfarz_bank lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name', N'nvarchar(100) NULL');
SELECT @s += N'ALTER TABLE dbo.[sharh_pishfarz_bank] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sharh_pishfarz_bank', n) IS NULL;
IF OBJECT_ID(N'dbo.sharh_pishfarz_bank', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older sharik_jadval lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'sharh_jadval', N'nvarchar(250) NULL'),
    (N'shomareh', N'int NULL'),
    (N'kod_sahamdar', N'int NULL'),
    (N'sahm_sahamdar', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[sharik_jadval] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sharik_jadval', n) IS NULL;
IF OBJECT_ID(N'dbo.sharik_jadval', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older sharik_sood_bar_asas_kod_kala lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'shomareh_gharadad', N'int NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'az_tarikh', N'nvarchar(10) NULL'),
    (N'to_tarikh', N'nvarchar(10) NULL'),
    (N'darsah_sahm', N'float NULL'),
    (N'shomareh_jadval', N'int NULL'),
    (N'kod_groh', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[sharik_sood_bar_asas_kod_kala] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.sharik_sood_bar_asas_kod_kala', n) IS NULL;
IF OBJECT_ID(N'dbo.sharik_sood_bar_asas_kod_kala', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older tabdili lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_tabdili', N'nvarchar(16) NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'tedad_tabdil', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'sahm_ril', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[tabdili] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tabdili', n) IS NULL;
IF OBJECT_ID(N'dbo.tabdili', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older tabdili_tolid lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_tabdili', N'nvarchar(16) NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'kod_anbar', N'int NULL'),
    (N'tedad_tabdil', N'float NULL'),
    (N'tedad', N'float NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'sahm_ril', N'float NULL'),
    (N'kar', N'float NULL'),
    (N'sarbar', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[tabdili_tolid] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tabdili_tolid', n) IS NULL;
IF OBJECT_ID(N'dbo.tabdili_tolid', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.tafzil', N'U') IS NULL AND OBJECT_ID(N'dbo.tafzil') IS NULL
CREATE TABLE dbo.[tafzil] (
    [id] int NOT NULL CONSTRAINT PK_tafzil PRIMARY KEY,
    [name] nvarchar(250) NULL,
    [tepe] int NULL,
    [noe_tala] int NULL
);
GO
-- add the columns an older tafzil lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name', N'nvarchar(250) NULL'),
    (N'tepe', N'int NULL'),
    (N'noe_tala', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[tafzil] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tafzil', n) IS NULL;
IF OBJECT_ID(N'dbo.tafzil', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.tafzil_tafkik', N'U') IS NULL AND OBJECT_ID(N'dbo.tafzil_tafkik') IS NULL
CREATE TABLE dbo.[tafzil_tafkik] (
    [id] int NOT NULL CONSTRAINT PK_tafzil_tafkik PRIMARY KEY,
    [kol] int NULL,
    [moi] int NULL,
    [tafzil] int NULL
);
GO
-- add the columns an older tafzil_tafkik lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kol', N'int NULL'),
    (N'moi', N'int NULL'),
    (N'tafzil', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[tafzil_tafkik] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tafzil_tafkik', n) IS NULL;
IF OBJECT_ID(N'dbo.tafzil_tafkik', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older tasfieh_factor lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'noe', N'int NULL'),
    (N'tarikh', N'nvarchar(10) NULL'),
    (N'shomareh', N'int NULL'),
    (N'ril', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[tasfieh_factor] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tasfieh_factor', n) IS NULL;
IF OBJECT_ID(N'dbo.tasfieh_factor', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older tasvihe lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_pardakht', N'int NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'shomareh_froshandeh', N'int NULL'),
    (N'ril', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[tasvihe] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tasvihe', n) IS NULL;
IF OBJECT_ID(N'dbo.tasvihe', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older tolid_hazineh lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'id_tolid', N'int NULL'),
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'party', N'nvarchar(100) NULL'),
    (N'kod_hazineh', N'int NULL'),
    (N'kod_tafzil', N'int NULL'),
    (N'noe', N'int NULL'),
    (N'ril_hazineh', N'float NULL'),
    (N'shomareh_sanad', N'int NULL'),
    (N'tarikh_sanad', N'nvarchar(10) NULL'),
    (N'bayegani', N'nvarchar(4) NULL');
SELECT @s += N'ALTER TABLE dbo.[tolid_hazineh] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tolid_hazineh', n) IS NULL;
IF OBJECT_ID(N'dbo.tolid_hazineh', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older tolid_part lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_kala_tolidi', N'nvarchar(16) NULL'),
    (N'tedad_tolid', N'float NULL'),
    (N'tarikh_az', N'nvarchar(10) NULL'),
    (N'tarikh_ta', N'nvarchar(10) NULL'),
    (N'name_party', N'nvarchar(100) NULL'),
    (N'bayegani', N'nvarchar(4) NULL'),
    (N'tarikh_tolid', N'nvarchar(10) NULL'),
    (N'baravord_kar', N'float NULL'),
    (N'baravord_sarbar', N'float NULL'),
    (N'noe_standard', N'int NULL'),
    (N'serial_tolid', N'nvarchar(50) NULL'),
    (N'tolid_id', N'int NULL'),
    (N'hazineh_kar', N'float NULL'),
    (N'hazineh_sarbar', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[tolid_part] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.tolid_part', n) IS NULL;
IF OBJECT_ID(N'dbo.tolid_part', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older trazo lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'trazo', N'nvarchar(50) NULL'),
    (N'ghorfeh', N'nvarchar(50) NULL'),
    (N'code', N'nvarchar(50) NULL'),
    (N'name', N'nvarchar(250) NULL'),
    (N'vazn', N'float NULL'),
    (N'fi', N'float NULL'),
    (N'ril', N'float NULL'),
    (N'jam', N'float NULL'),
    (N'time', N'datetime NULL CONSTRAINT DF_trazo_time DEFAULT (getdate())'),
    (N'factor', N'int NULL'),
    (N'id_frosh', N'int NULL');
SELECT @s += N'ALTER TABLE dbo.[trazo] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.trazo', n) IS NULL;
IF OBJECT_ID(N'dbo.trazo', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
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
-- add the columns an older vahed_meghdari lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name', N'nvarchar(100) NULL'),
    (N'zarib_tabdil_vazn_to_garam', N'float NULL'),
    (N'name_kol', N'nvarchar(100) NULL'),
    (N'tedad_kol', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[vahed_meghdari] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.vahed_meghdari', n) IS NULL;
IF OBJECT_ID(N'dbo.vahed_meghdari', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo.yaddasht', N'U') IS NULL AND OBJECT_ID(N'dbo.yaddasht') IS NULL
CREATE TABLE dbo.[yaddasht] (
    [id] int IDENTITY(1,1) NOT NULL CONSTRAINT PK_yaddasht PRIMARY KEY,
    [kod] int NULL,
    [text] nvarchar(4000) NULL,
    [tarikh] datetime NULL CONSTRAINT DF_yaddasht_tarikh DEFAULT (getdate())
);
GO
-- add the columns an older yaddasht lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod', N'int NULL'),
    (N'text', N'nvarchar(4000) NULL'),
    (N'tarikh', N'datetime NULL CONSTRAINT DF_yaddasht_tarikh DEFAULT (getdate())');
SELECT @s += N'ALTER TABLE dbo.[yaddasht] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.yaddasht', n) IS NULL;
IF OBJECT_ID(N'dbo.yaddasht', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
-- tarikh holds the moment the note is written (the screen shows its date and time): an older
-- nvarchar(10) tarikh becomes datetime (a text that is no date is cleared) and gets its default
IF EXISTS (SELECT 1 FROM sys.columns WHERE object_id = OBJECT_ID(N'dbo.yaddasht') AND name = N'tarikh' AND system_type_id <> TYPE_ID(N'datetime'))
BEGIN
    UPDATE dbo.yaddasht SET tarikh = NULL WHERE TRY_CONVERT(datetime, tarikh) IS NULL;
    ALTER TABLE dbo.yaddasht ALTER COLUMN tarikh datetime NULL;
END
IF OBJECT_ID(N'dbo.yaddasht', N'U') IS NOT NULL AND NOT EXISTS (SELECT 1 FROM sys.default_constraints
    WHERE parent_object_id = OBJECT_ID(N'dbo.yaddasht') AND parent_column_id = COLUMNPROPERTY(OBJECT_ID(N'dbo.yaddasht'), N'tarikh', 'ColumnId'))
    ALTER TABLE dbo.yaddasht ADD CONSTRAINT DF_yaddasht_tarikh DEFAULT (getdate()) FOR tarikh;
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
-- add the columns an older zarib_hazineh_in_kala lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'kod_kala', N'nvarchar(16) NULL'),
    (N'party', N'nvarchar(100) NULL'),
    (N'kod_hazineh', N'int NULL'),
    (N'zarib_hazineh', N'float NULL'),
    (N'bayegani', N'nvarchar(4) NULL');
SELECT @s += N'ALTER TABLE dbo.[zarib_hazineh_in_kala] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo.zarib_hazineh_in_kala', n) IS NULL;
IF OBJECT_ID(N'dbo.zarib_hazineh_in_kala', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
IF OBJECT_ID(N'dbo._avaldoreh_ashkhas_and_sayer', N'U') IS NULL AND OBJECT_ID(N'dbo._avaldoreh_ashkhas_and_sayer') IS NULL
CREATE TABLE dbo.[_avaldoreh_ashkhas_and_sayer] (
    [id] int NOT NULL CONSTRAINT PK__avaldoreh_ashkhas_and_sayer PRIMARY KEY,
    [name] nvarchar(250) NULL,
    [bed_bes] float NULL,
    [bed_bes_tala_soot] float NULL
);
GO
-- add the columns an older _avaldoreh_ashkhas_and_sayer lacks
DECLARE @c TABLE (n sysname, t nvarchar(200));
DECLARE @s nvarchar(max) = N'';
INSERT INTO @c (n, t) VALUES
    (N'name', N'nvarchar(250) NULL'),
    (N'bed_bes', N'float NULL'),
    (N'bed_bes_tala_soot', N'float NULL');
SELECT @s += N'ALTER TABLE dbo.[_avaldoreh_ashkhas_and_sayer] ADD [' + n + N'] ' + t + N'; ' FROM @c WHERE COL_LENGTH(N'dbo._avaldoreh_ashkhas_and_sayer', n) IS NULL;
IF OBJECT_ID(N'dbo._avaldoreh_ashkhas_and_sayer', N'U') IS NOT NULL AND @s <> N'' EXEC (@s);
GO
