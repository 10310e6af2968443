-- Seasonal report for the tax return (daraei_daftar_fasli).
-- The caller replaces salmali with the fiscal year and mah1, mah2, mah3 with the quarter's months ('01'..'12').
-- Same rows and columns as the income and expense book (dbo.daraei_daftar_satrha, bazsazi_bank13),
-- for the three months only.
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
FROM dbo.daraei_daftar_satrha(N'salmali')
WHERE SUBSTRING(tarikh, 6, 2) IN (N'mah1', N'mah2', N'mah3')
ORDER BY radif;
