' Input-validation helpers for string fields read from a data file. Most checks throw
' ValueNothingException, DataDuplicateException or InvaildDataException instead of returning a
' result, so a caller can run several checks in a row and stop at the first failure;
' chkCoordinates and IsNum return Boolean instead. The numeric checks share one parse rule from
' IsNum: an optional leading sign and a decimal point, with no spaces, group separators or
' exponent. chkRange and chkOverNum run IsNum2 before parsing, so a text that fails the format
' rule never reaches Double.Parse.
Imports System.Text.RegularExpressions
Public Class Check

    ''' <summary>
    ''' Null,空文字チェック
    ''' </summary>
    ''' <param name="val">チェック対象の値</param>
    Public Shared Sub chkNull(ByVal val As String)
        If val Is Nothing Or val = "" Then
            Throw New ValueNothingException
        End If
    End Sub

    ''' <summary>
    ''' Null,空文字チェック
    ''' </summary>
    ''' <param name="val">チェック対象の値</param>
    ''' <param name="itemNm">エラー項目名</param>
    Public Shared Sub chkNull(ByVal val As String, ByVal itemNm As String)
        Try
            ' Any exception from the base check is replaced by one that carries the item name, so
            ' callers see a single exception type whatever the cause.
            chkNull(val)
        Catch ex As Exception
            Throw New ValueNothingException(itemNm)
        End Try
    End Sub

    ''' <summary>
    ''' Null,空文字チェック
    ''' </summary>
    ''' <param name="val">チェック対象の値</param>
    ''' <param name="itemNm">エラー項目名</param>
    ''' <param name="fNm">エラー項目名カテゴリ</param>
    Public Shared Sub chkNull(ByVal val As String, ByVal itemNm As String, ByVal fNm As String)
        Try
            ' Same wrapping as the two-argument overload, but the category name goes to the
            ' exception as well.
            chkNull(val)
        Catch ex As Exception
            Throw New ValueNothingException(fNm, itemNm)
        End Try
    End Sub

    ''' <summary>
    ''' 重複チェック
    ''' </summary>
    ''' <param name="key">登録対象のキー</param>
    ''' <param name="dic">登録済みのデータインスタンス</param>
    Public Shared Sub chkDup(ByVal key As String, ByVal dic As Dictionary(Of Integer, Double))
        If dic.ContainsKey(key) Then
            Throw New DataDuplicateException
        End If
    End Sub

    ''' <summary>
    ''' 座標値の範囲内チェック
    ''' </summary>
    ''' <param name="val">チェック対象の値</param>
    ''' <remarks>将来的に頻繁に座標値に変更が入る場合は、
    ''' 範囲を指定するプロパティを作成するか、データファイルに記載する。</remarks>
    Public Shared Function chkCoordinates(ByVal val As Double) As Boolean
        ' Both bounds are inclusive and out-of-range values only produce False, so the caller
        ' decides whether to raise an error.
        If val < -99999.99 Or val > 99999.99 Then
            chkCoordinates = False
        Else
            chkCoordinates = True
        End If
    End Function



    ''' <summary>
    ''' UI,L 座標の単位チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    Public Shared Sub chkUILength(ByVal val As String)
        'チェック対象
        Select Case val
            ' The string is compared with integer case values, so it is converted to a number
            ' first: "1" and "1.0" both pass.
            Case 2, 1
            Case Else
                Throw New InvaildDataException
        End Select
    End Sub


    ''' <summary>
    ''' UI,F 押抜きの単位チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    Public Shared Sub chkUIForce(ByVal val As String)
        'チェック対象
        Select Case val
            ' Only the codes 1 and 2 are accepted; the order of the cases has no effect.
            Case 1, 2
            Case Else
                Throw New InvaildDataException
        End Select
    End Sub

    ''' <summary>
    ''' UI,A 押し抜き面積の単位チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    Public Shared Sub chkUIArea(ByVal val As String)
        'チェック対象
        Select Case val
            ' Accepts the four codes 1 through 4; any other value throws.
            Case 1, 2, 3, 4
            Case Else
                Throw New InvaildDataException
        End Select
    End Sub

    ''' <summary>
    ''' UI,G ギャップ量の単位チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    Public Shared Sub chkUIStandard(ByVal val As String)
        'チェック対象
        Select Case val
            ' Unlike the other unit checks, 0 is a valid code here.
            Case 0, 1, 2
            Case Else
                Throw New InvaildDataException
        End Select
    End Sub

    ''' <summary>
    ''' Manual 2.3.3 ローテーションの範囲チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    Public Shared Sub chkRotation(ByVal val As String)
        'チェック対象
        Select Case val
            ' Only the two codes 0 and 1 are accepted.
            Case 0, 1
            Case Else
                Throw New InvaildDataException
        End Select
    End Sub

    ''' <summary>
    ''' Manual 2.3.1 ロールUI 出力単位の範囲チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    Public Shared Sub chkPowerUnit(ByVal val As String)
        Select Case val
            ' Accepts the eight codes 1 through 8.
            Case 1, 2, 3, 4, 5, 6, 7, 8
            Case Else
                Throw New InvaildDataException
        End Select
    End Sub

    ''' <summary>
    ''' hoge123 の形式を無視した数値判定
    ''' </summary>
    ''' <param name="s">入力データ値</param>
    ''' <param name="f">0:符号付き数値、1:正数、2:正の整数</param>
    Public Shared Sub IsNum2(ByVal s As String, ByVal f As Integer)
        ' Wraps IsNum as a throwing check so it can be chained with the other validators.
        If Not IsNum(s, f) Then
            Throw New InvaildDataException()
        End If
    End Sub

    ''' <summary>
    ''' hoge123 の形式を無視した数値判定
    ''' </summary>
    ''' <param name="s">入力データ値</param>
    ''' <param name="f">0:符号付き数値、1:正数、2:正の整数</param>
    ''' <returns>数値の場合はTrue</returns>
    Public Shared Function IsNum(ByVal s As String, ByVal f As Integer) As Boolean
        Dim ret As Double
        Try
            ' Only a leading sign and a decimal point are allowed, so " 5", "1,000" and "1e3" fail
            ' here and return False.
            ret = Double.Parse(s, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint)
        Catch
            Return False
        End Try
        ' With f=1 or f=2 a negative value fails but zero passes, so "-3" with f=1 gives False and
        ' "0" gives True.
        If f <> 0 AndAlso ret < 0 Then
            Return False
        End If
        ' For f=2 the regex also requires digits only, so "12" passes while "+12" and "12.0" fail
        ' even though they parse to whole numbers.
        If f = 2 AndAlso (Not (ret - Math.Floor(ret) = 0) Or Not Regex.IsMatch(s, "^[0-9]+$")) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 指定範囲内
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    ''' <param name="range1">最低値</param>
    ''' <param name="range2">最高値</param>
    ''' <param name="digit">有効桁指定  default=999999999(9文字)</param>
    Public Shared Sub chkRange(ByVal val As String, ByVal range1 As Double, ByVal range2 As Double, ByVal f As Integer, Optional ByVal digit As Integer = 999999999)
        Dim ret As Double
        ' Throws on bad format before parsing, so the Parse below works on text already accepted
        ' by IsNum with the same f.
        IsNum2(val, f)
        ret = Double.Parse(val, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint)
        ' The default of 999999999 means no digit limit, so Truncate runs only when the caller
        ' passes a smaller value.
        If digit < 999999999 Then
            'decimal点以下を指定
            ret = Truncate(ret, digit)
        End If
        ' Both limits are inclusive: with range1=0 and range2=10, "10" passes and "10.5" throws.
        If ret < range1 Or ret > range2 Then
            Throw New InvaildDataException
        End If

    End Sub

    ''' <summary>
    ''' フラグチェック
    ''' </summary>
    Public Shared Sub chkFlag(ByVal val As String)
        ' CDbl converts the text, so "1.0" passes as the flag 1; only the values 0, 1 and 2 are
        ' accepted.
        If CDbl(val) <> 0 AndAlso CDbl(val) <> 1 AndAlso CDbl(val) <> 2 Then
            Throw New InvaildDataException
        End If
    End Sub

    ''' <summary>
    ''' 以上チェック
    ''' </summary>
    ''' <param name="val">入力データ値</param>
    ''' <param name="limit">指定基準値</param>
    ''' <param name="digit">有効桁指定  default=999999999(9文字)</param>
    Public Shared Sub chkOverNum(ByVal val As String, ByVal limit As Double, ByVal equal As Integer, ByVal f As Integer, Optional ByVal digit As Integer = 999999999)
        '以上指定
        Dim ret As Double
        ' Same format check and parse as chkRange, so f has the same meaning here.
        IsNum2(val, f)
        ret = Double.Parse(val, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint)
        If digit < 999999999 Then
            'decimal点以下を指定
            ret = Truncate(ret, digit)
        End If
        ' The limit itself passes this test; the equal flag below decides whether it is allowed.
        If ret < limit Then
            'データエラーは引数が[基準値]
            Throw New InvaildDataException
        End If
        '境界値をエラーとする場合
        If equal = 1 Then
            ' With equal=1 the limit becomes exclusive: with limit=0, "0" throws and "0.1" passes.
            If ret = limit Then
                Throw New InvaildDataException
            End If
        End If
    End Sub

    ''' <summary>
    ''' バイト数の文字チェック(Shift-JIS)
    ''' </summary>
    ''' <param name="val">入力文字列</param>
    ''' <param name="size">指定バイト数</param>
    ''' <param name="f1">1:以下、0:以上</param>
    ''' <param name="f2">1:境界値を含まない</param>
    Public Shared Sub chkByteSize(ByVal val As String, ByVal size As Integer, ByVal f1 As Integer, ByVal f2 As Integer)
        ' The length is counted in Shift-JIS bytes rather than characters.
        Dim byteCnt As Integer = GetByteCount(val, "shift_jis")
        ' f1=0 sets a minimum and f1=1 a maximum; any other f1 value skips both checks.
        Select Case f1
            Case 0
                If byteCnt < size Then
                    Throw New InvaildDataException
                End If
                ' With f2=1 the boundary is excluded: for size=10 and f1=0, a count of 10 throws
                ' and 11 passes.
                If f2 = 1 And byteCnt = size Then
                    Throw New InvaildDataException
                End If
            Case 1
                If byteCnt > size Then
                    Throw New InvaildDataException
                End If
                ' For size=10, f1=1 and f2=1, a count of 10 throws and 9 passes.
                If f2 = 1 And byteCnt = size Then
                    Throw New InvaildDataException
                End If
        End Select
    End Sub

End Class
