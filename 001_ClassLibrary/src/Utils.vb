' Shared helpers that turn strings into numbers, fill #n# placeholders, test text by pattern or by
' Shift_JIS byte count, truncate or round decimals, turn images into bytes and add non-empty items
' to lists. The methods keep no state; the only call between them is IsZenkaku using GetByteCount
' with its default encoding.
Imports System.Drawing
Imports System.Text.RegularExpressions

Public Class Utils
    ''' <summary>
    ''' doubleに変換
    ''' </summary>
    Public Shared Function ParseToDouble(ByVal s As String) As Double
        ' In VB, comparing a string to Nothing with = also matches "", so both null and empty give
        ' 0.
        If s = Nothing Then
            Return 0
        End If
        ' Any parse failure also gives 0, so a result of 0 cannot tell bad input from a real zero.
        Try
            Return Double.Parse(s)
        Catch
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' 数値変換(start)
    ''' </summary>
    Public Shared Function ToInt(ByVal s As String) As Integer
        ' Unlike ParseToDouble, a non-numeric string makes Convert throw instead of returning 0.
        If s.Length > 0 Then
            Return Convert.ToInt32(s)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' 数値変換 double
    ''' </summary>
    Public Shared Function ToDouble(ByVal s As String) As Double
        If s.Length > 0 Then
            Return Convert.ToDouble(s)
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Infinityを含む場合に0にする
    ''' </summary>
    Public Shared Function IsInfinity(ByVal s As Double) As Double
        If Double.IsInfinity(s) Then
            Return 0
        End If
        Return s
    End Function
    ''' <summary>
    ''' labelに文字変換表示
    ''' #0#を変換する。
    ''' </summary>
    ''' <param name="s">#0#が含まれる原文字列</param>
    ''' <param name="strRep">変換する文字列</param>
    Public Shared Function IsReplace(ByVal s As String, ByVal strRep() As String) As String
        ' Placeholders are numbered by array position, so {"a","b"} turns "#0#-#1#" into "a-b".
        ' Replacements run in order, so text inserted for #0# that contains "#1#" is replaced on
        ' the next pass.
        Dim c As Integer = 0
        For Each cStrRep As String In strRep
            s = s.Replace("#" & c & "#", cStrRep)
            c += 1
        Next
        Return s
    End Function
    ''' <summary>
    ''' 半角英数のみの場合にtrue
    ''' </summary>
    Public Shared Function IsAlphabetic(ByVal s As String) As Boolean
        ' Spaces are allowed too, and the empty string fails because + needs at least one
        ' character.
        If Regex.IsMatch(s, "^[a-zA-Z0-9 ]+$") Then '全ての半角英数字が最低1文字ある場合
            Return True
        Else                           '上記以外の場合
            Return False
        End If
    End Function
    ''' <summary>
    ''' バイト数を返す
    ''' </summary>
    Public Shared Function GetByteCount(ByVal str As String, Optional ByVal encode As String = "shift_jis") As Integer
        Return System.Text.Encoding.GetEncoding(encode).GetByteCount(str)
    End Function
    ''' <summary>
    ''' 全角が含まれる場合にtrue
    ''' </summary>
    Public Shared Function IsZenkaku(ByVal str As String) As Boolean
        ' Full-width characters take two Shift_JIS bytes, so "aあ" has 2 characters against 3 bytes
        ' and gives True.
        Return Len(str) <> GetByteCount(str)
    End Function
    ''' <summary>
    ''' 切り捨て
    ''' </summary>
    Public Shared Function Truncate(ByVal val As Decimal, ByVal digit As Integer) As Decimal
        ' With digit 2, forDigit is 100, so 1.239 becomes 123.9, then 123, then 1.23. Negative
        ' values move toward zero.
        Dim forDigit As Integer = CInt(10 ^ digit)
        Return Math.Truncate(val * forDigit) / forDigit
    End Function
    ''' <summary>
    ''' Round(値を丸める)
    ''' </summary>
    Public Shared Function Round(ByVal val As Decimal, ByVal digit As Integer, Optional ByVal MidpointRounding As MidpointRounding = MidpointRounding.AwayFromZero) As Decimal
        ' The default AwayFromZero turns 2.5 at 0 digits into 3, where banker's rounding would
        ' give 2.
        Return Math.Round(val, digit, MidpointRounding)
    End Function
    ''' <summary>
    ''' Image->byte
    ''' </summary>
    Public Shared Function ImageToByte(ByVal img As Image) As Byte()
        Dim cvrt As New ImageConverter()
        Return CType(cvrt.ConvertTo(img, GetType(Byte())), Byte())
    End Function
    ''' <summary>
    ''' リスト追加
    ''' </summary>
    Public Shared Function AddList(Of T)(List As List(Of T), val As T) As List(Of T)
        ' Items whose ToString is empty are skipped. The list passed in is changed in place and
        ' then returned.
        If val.ToString.Length > 0 Then
            List.Add(val)
        End If
        Return List
    End Function
End Class
