' Stand-in for DevExpress 13.1 (DevExpress.Data.Filtering): a filter criterion kept as its text,
' and its translation to a T-SQL WHERE clause.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Namespace DevExpress.Data.Filtering
    Public Class CriteriaOperator
        Private ReadOnly _text As String

        Public Sub New(text As String)
            _text = If(text, "")
        End Sub

        ''' Builds a criterion from its text; each ? takes the next value as a literal.
        Public Shared Function Parse(criteria As String, ParamArray parameters As Object()) As CriteriaOperator
            If criteria Is Nothing Then Return Nothing
            If parameters Is Nothing OrElse parameters.Length = 0 Then Return New CriteriaOperator(criteria)
            Dim sb As New StringBuilder()
            Dim k As Integer = 0
            Dim inString As Boolean = False
            For Each ch As Char In criteria
                If ch = "'"c Then inString = Not inString
                If ch = "?"c AndAlso Not inString AndAlso k < parameters.Length Then
                    sb.Append(ToLiteral(parameters(k)))
                    k += 1
                Else
                    sb.Append(ch)
                End If
            Next
            Return New CriteriaOperator(sb.ToString())
        End Function

        Friend Shared Function ToLiteral(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return "null"
            If TypeOf value Is Boolean Then Return If(CBool(value), "True", "False")
            If TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Short OrElse
               TypeOf value Is Decimal OrElse TypeOf value Is Double OrElse TypeOf value Is Single Then
                Return Convert.ToString(value, CultureInfo.InvariantCulture)
            End If
            Return "'" & value.ToString().Replace("'", "''") & "'"
        End Function

        Public Shared Overloads Function ToString(criteria As CriteriaOperator) As String
            If criteria Is Nothing Then Return ""
            Return criteria.ToString()
        End Function

        Public Overrides Function ToString() As String
            Return _text
        End Function

        Public Shared Widening Operator CType(text As String) As CriteriaOperator
            Return Parse(text)
        End Operator
    End Class

    ''' Turns a criterion (the grid's filter language) into a T-SQL WHERE clause.
    Public NotInheritable Class CriteriaToWhereClauseHelper
        Private Sub New()
        End Sub

        Public Shared Function GetMsSqlWhere(criteria As CriteriaOperator) As String
            If criteria Is Nothing Then Return ""
            Return ToSql(criteria.ToString())
        End Function

        Friend Shared Function ToSql(text As String) As String
            Dim s As String = text
            ' functions of the filter language
            s = Regex.Replace(s, "Contains\(\s*(\[[^\]]+\]|\w+)\s*,\s*'((?:[^']|'')*)'\s*\)", "$1 LIKE N'%$2%'", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "StartsWith\(\s*(\[[^\]]+\]|\w+)\s*,\s*'((?:[^']|'')*)'\s*\)", "$1 LIKE N'$2%'", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "EndsWith\(\s*(\[[^\]]+\]|\w+)\s*,\s*'((?:[^']|'')*)'\s*\)", "$1 LIKE N'%$2'", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "IsNullOrEmpty\(\s*(\[[^\]]+\]|\w+)\s*\)", "($1 IS NULL OR $1 = N'')", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "(\[[^\]]+\]|\w+)\s+Is\s+Not\s+Null", "$1 IS NOT NULL", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "(\[[^\]]+\]|\w+)\s+Is\s+Null", "$1 IS NULL", RegexOptions.IgnoreCase)
            ' operators outside string literals
            Dim sb As New StringBuilder()
            Dim i As Integer = 0
            While i < s.Length
                Dim ch As Char = s(i)
                If ch = "'"c Then
                    Dim j As Integer = i + 1
                    While j < s.Length
                        If s(j) = "'"c Then
                            If j + 1 < s.Length AndAlso s(j + 1) = "'"c Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    Dim lit As String = s.Substring(i, Math.Min(j, s.Length - 1) - i + 1)
                    If sb.Length = 0 OrElse sb(sb.Length - 1) <> "N"c Then sb.Append("N")
                    sb.Append(lit)
                    i = j + 1
                    Continue While
                End If
                If ch = "="c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "="c Then
                    sb.Append("=") : i += 2 : Continue While
                End If
                If ch = "!"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "="c Then
                    sb.Append("<>") : i += 2 : Continue While
                End If
                If ch = "&"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "&"c Then
                    sb.Append(" AND ") : i += 2 : Continue While
                End If
                If ch = "|"c AndAlso i + 1 < s.Length AndAlso s(i + 1) = "|"c Then
                    sb.Append(" OR ") : i += 2 : Continue While
                End If
                sb.Append(ch)
                i += 1
            End While
            Return sb.ToString().Trim()
        End Function
    End Class
End Namespace

Namespace DevExpress.Data.Filtering
    Public Enum FilterCondition
        [Default]
        StartsWith
        Contains
        [Like]
        Equals
    End Enum
End Namespace
