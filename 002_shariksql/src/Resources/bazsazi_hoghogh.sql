-- bazsazi_hoghogh: payroll functions and procedures; also the small helpers the later scripts of
-- "functions 2" (bazsazi_amval, bazsazi_bank13, bazsazi_bank_201) share.

-- Current fiscal year of the connected user: acc_user.user_sal_change of the row whose id is the
-- SQL login name (each application user logs in with its numeric code); else the latest year set.
IF OBJECT_ID(N'dbo.sal_jari') IS NOT NULL DROP FUNCTION dbo.sal_jari
GO
CREATE FUNCTION dbo.sal_jari()
RETURNS nvarchar(10)
AS
BEGIN
    DECLARE @s nvarchar(10)
    SELECT TOP (1) @s = CONVERT(nvarchar(10), user_sal_change)
    FROM dbo.acc_user
    WHERE CONVERT(nvarchar(128), id) = SUSER_SNAME() OR user_login = SUSER_SNAME()
    IF ISNULL(@s, N'') = N''
        SELECT @s = MAX(CONVERT(nvarchar(10), user_sal_change)) FROM dbo.acc_user
    RETURN @s
END
GO
