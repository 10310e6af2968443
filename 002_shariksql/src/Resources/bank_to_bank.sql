-- Copy a date range from one company database to another on the same server (the bank-to-bank form).
-- The caller replaces the two dates and the two database names (quotes doubled) and runs the text as one
-- batch; afterwards it posts the target's unposted documents (sabt_asnad_kharid_frosh_daryaft_pardakht).
-- 1. Items, persons, detail accounts and the chart of accounts the target lacks are copied by their key.
-- 2. Purchases, sales, receipts, payments and manual vouchers (noe 0) of the range are copied; a row that the
--    target already holds with the same values is not copied twice. Copied documents are left unposted.
-- Columns are those both databases have, without identity and computed columns.
SET NOCOUNT ON;
DECLARE @az sysname = N'bank_az';
DECLARE @ta sysname = N'bank_to';
DECLARE @tarikh_az nvarchar(10) = N'1300/01/01';
DECLARE @tarikh_ta nvarchar(10) = N'1300/12/29';

IF DB_ID(@az) IS NULL OR DB_ID(@ta) IS NULL OR DB_ID(@az) = DB_ID(@ta)
BEGIN
    RAISERROR (N'نام بانک معتبر نیست', 16, 1);
    RETURN;
END

DECLARE @jadval TABLE (radif int IDENTITY(1, 1), name sysname, kelid nvarchar(400) NULL, sharte_tarikh nvarchar(400) NULL, sabt nvarchar(400) NULL);
-- master data: copied when the key is missing in the target
INSERT INTO @jadval (name, kelid) VALUES
    (N'hesab_groh', N'id'), (N'hesab_kol', N'id'), (N'hesab_moi', N'id'), (N'tafzil', N'id'),
    (N'ashkhas', N'id'), (N'kala', N'full_kod');
-- documents of the date range
INSERT INTO @jadval (name, sharte_tarikh, sabt) VALUES
    (N'kharid', N'tarikh BETWEEN @t1 AND @t2', N'sabt_hesabdari = ''False'''),
    (N'frosh', N'tarikh_frosh BETWEEN @t1 AND @t2', N'sabt_hesabdari = ''False'''),
    (N'daryaft', N'tarikh BETWEEN @t1 AND @t2', N'sabt = ''False'''),
    (N'pardakht', N'tarikh BETWEEN @t1 AND @t2', N'sabt = ''False'''),
    (N'hesab_asnad_auto', N'tarikh BETWEEN @t1 AND @t2 AND ISNULL(noe, 0) = 0', NULL);

DECLARE @i int = 1, @n int = (SELECT COUNT(*) FROM @jadval);
DECLARE @name sysname, @kelid nvarchar(400), @sharte nvarchar(400), @sabt nvarchar(400);
DECLARE @sql nvarchar(max), @sotonha nvarchar(max), @sotonha_s nvarchar(max);
DECLARE @manba nvarchar(300), @maghsad nvarchar(300);

WHILE @i <= @n
BEGIN
    SELECT @name = name, @kelid = kelid, @sharte = sharte_tarikh, @sabt = sabt FROM @jadval WHERE radif = @i;
    SET @manba = QUOTENAME(@az) + N'.dbo.' + QUOTENAME(@name);
    SET @maghsad = QUOTENAME(@ta) + N'.dbo.' + QUOTENAME(@name);
    SET @sotonha = NULL;

    IF OBJECT_ID(@manba, N'U') IS NOT NULL AND OBJECT_ID(@maghsad, N'U') IS NOT NULL
    BEGIN
        -- columns of the target table that the source has too (types that cannot be compared are left out)
        SET @sql = N'SELECT @c = STUFF((SELECT N'','' + QUOTENAME(t.name)
                     FROM ' + QUOTENAME(@ta) + N'.sys.columns AS t
                     INNER JOIN ' + QUOTENAME(@az) + N'.sys.columns AS s
                             ON s.object_id = OBJECT_ID(@m) AND s.name = t.name
                     WHERE t.object_id = OBJECT_ID(@d) AND t.is_identity = 0 AND t.is_computed = 0
                       AND TYPE_NAME(t.system_type_id) NOT IN (N''text'', N''ntext'', N''image'', N''xml'', N''timestamp'')
                     ORDER BY t.column_id
                     FOR XML PATH(''''), TYPE).value(''.'', ''nvarchar(max)''), 1, 1, N'''')';
        EXEC sys.sp_executesql @sql, N'@c nvarchar(max) OUTPUT, @m nvarchar(300), @d nvarchar(300)',
             @c = @sotonha OUTPUT, @m = @manba, @d = @maghsad;

        IF @sotonha IS NOT NULL
        BEGIN
            SET @sotonha_s = N's.' + REPLACE(@sotonha, N',', N',s.');
            IF @kelid IS NOT NULL
                SET @sql = N'INSERT INTO ' + @maghsad + N' (' + @sotonha + N') SELECT ' + @sotonha_s
                         + N' FROM ' + @manba + N' AS s WHERE s.' + QUOTENAME(@kelid) + N' IS NOT NULL AND NOT EXISTS (SELECT 1 FROM '
                         + @maghsad + N' AS d WHERE d.' + QUOTENAME(@kelid) + N' = s.' + QUOTENAME(@kelid) + N')';
            ELSE
                SET @sql = N'INSERT INTO ' + @maghsad + N' (' + @sotonha + N') SELECT ' + @sotonha
                         + N' FROM ' + @manba + N' WHERE ' + @sharte
                         + N' EXCEPT SELECT ' + @sotonha + N' FROM ' + @maghsad + N' WHERE ' + @sharte
                         + CASE WHEN @sabt IS NULL THEN N'' ELSE N'; UPDATE ' + @maghsad + N' SET ' + @sabt + N' WHERE ' + @sharte END;
            EXEC sys.sp_executesql @sql, N'@t1 nvarchar(10), @t2 nvarchar(10)', @t1 = @tarikh_az, @t2 = @tarikh_ta;
        END
    END
    SET @i += 1;
END
