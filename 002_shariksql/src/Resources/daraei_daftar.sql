-- Income and expense book (daraei_daftar; also read by moin_tafzil123).
-- The caller replaces sal_bayegani with the fiscal year and shows the rows in a grid filtered on mah.
-- The rows come from dbo.daraei_daftar_satrha (bazsazi_bank13); tarikh is 'mm/dd'
-- (the caller puts the year in front to open the document), shomareh is the invoice or voucher number.
SELECT ROW_NUMBER() OVER (ORDER BY tarikh, noe, shomareh) AS radif,
       SUBSTRING(tarikh, 6, 2) AS mah,
       RIGHT(tarikh, 5) AS tarikh,
       noe,
       shomareh,
       sharh,
       name,
       kharid,
       maliat_kharid,
       hazineh,
       daraei,
       frosh,
       maliat_frosh
FROM dbo.daraei_daftar_satrha(N'sal_bayegani')
ORDER BY radif;
