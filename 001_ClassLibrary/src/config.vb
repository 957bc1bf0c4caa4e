' Holds process-wide shared settings for UI language, region, standard, units and print options,
' and converts between the user's chosen units and fixed internal units. Setting UILength, UIForce
' or Power also refreshes the unit labels read through Unit1 to Unit4, so those labels stay empty
' until their setters run. Every To/From conversion reads the current shared unit codes at call
' time. The settings must therefore be assigned before converting, and a value must be converted
' back under the same settings. The nested BeltDesignConfig keeps separate shared display flags.
Imports System
Imports System.Drawing
Imports system.io

Public Class config

    Private Shared Language As String = ""
    Private Shared _Area As String = ""
    Private Shared _Standard As Integer = 0
    Private Shared _BeltDesignProgram As Integer = 0

    Private Shared HederFont As New Font("MS UI Gothic", 9)
    Private Shared _Length As String = ""
    Private Shared _Force As String = ""
    Private Shared _Power As String = ""

    Private Shared _Unit1 As String = ""
    Private Shared _Unit2 As String = ""
    Private Shared _Unit3 As String = ""
    Private Shared _Unit4 As String = ""

    Private Shared _PrintLanguage As String = ""
    Private Shared _PrintSize As String = ""

    ''' <summary>
    ''' pai is public and mutable; ToAngle and ToRadian read it on each call, so ToAngle(pai) gives
    ''' 180.
    ''' </summary>
    Public Shared pai As Double = 3.141592653
    Public Shared myu As Double = 0.5123

    Public Shared Property UILanguage() As String
        Get
            Return Language
        End Get
        Set(ByVal Value As String)
            Language = Value
        End Set
    End Property

    Public Shared Property UIArea() As String
        Get
            Return _Area
        End Get
        Set(ByVal Value As String)
            _Area = Value

        End Set
    End Property

    Public Shared Property UIStandard() As Integer
        Get
            Return _Standard
        End Get
        Set(value As Integer)
            _Standard = value
        End Set
    End Property

    Public Shared Property UIBeltDesinProgram() As String
        Get
            Return _BeltDesignProgram
        End Get
        Set(ByVal Value As String)
            _BeltDesignProgram = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the currently stored area and standard; the Integer standard is converted to its string
    ''' form for matching.
    ''' </summary>
    Public Shared ReadOnly Property UIAreaTxt() As String
        Get
            Return UIAreaTxt(_Area, _Standard)
        End Get
    End Property

    Public Shared ReadOnly Property UIAreaTxt(ByVal Area As String, ByVal Standard As String) As String
        Get
            Dim Str_Area As String = ""
            Dim Str_Stand As String
            ' Areas 1 to 3 map to a fixed name. Area 4 appends the standard name in parentheses,
            ' so area 4 with standard 1 gives the Area_OT text followed by the DIN text in
            ' brackets. Any other area returns an empty string, and an unknown standard leaves the
            ' parentheses empty.
            Select Case Area
                Case "1" : Str_Area = My.Resources.ResourceNames1.Area_JP
                Case "2" : Str_Area = My.Resources.ResourceNames1.Area_EU
                Case "3" : Str_Area = My.Resources.ResourceNames1.Area_US
                Case "4"
                    Str_Stand = ""
                    Select Case Standard
                        Case "0" : Str_Stand = My.Resources.ResourceNames1.Stand_JIS
                        Case "1" : Str_Stand = My.Resources.ResourceNames1.Stand_DIN
                        Case "2" : Str_Stand = My.Resources.ResourceNames1.Stand_ARPM
                        Case "3" : Str_Stand = My.Resources.ResourceNames1.Stand_BLANK
                    End Select
                    Str_Area = My.Resources.ResourceNames1.Area_OT + "(" + Str_Stand + ")"
            End Select
            Return Str_Area
        End Get
    End Property

    Public Shared Property Font() As Font
        Get
            Return HederFont
        End Get
        Set(ByVal Value As Font)
            HederFont = Value
        End Set
    End Property

    Public Shared Property UILength() As String
        Get
            Return _Length
        End Get
        Set(ByVal Value As String)
            _Length = Value
            ' Only the code "1" selects mm and m/s; any other value, including an empty string,
            ' selects in and fpm.
            If _Length = "1" Then
                _Unit1 = "mm"
                _Unit4 = "m/s"
            Else
                _Unit1 = "in"
                _Unit4 = "fpm"
            End If
        End Set
    End Property

    Public Shared Property UIForce() As String
        Get
            Return _Force
        End Get
        Set(ByVal Value As String)
            _Force = Value
            ' Only "1" gives N; every other code gives lb.
            If _Force = "1" Then
                _Unit3 = "N"
            Else
                _Unit3 = "lb"
            End If
        End Set
    End Property

    Public Shared Property Power() As String
        Get
            Return _Power
        End Get
        Set(ByVal Value As String)
            _Power = Value
            ' CInt reads the value just stored, so Power must hold a numeric string. Codes outside
            ' 1 to 8 leave the previous label in _Unit2.
            Select Case CInt(Power)
                Case 1 : _Unit2 = "kW"
                Case 2 : _Unit2 = "W"
                Case 3 : _Unit2 = "HP"
                Case 4 : _Unit2 = "PS"
                Case 5 : _Unit2 = "Nm"
                Case 6 : _Unit2 = "Ncm"
                Case 7 : _Unit2 = "lb-in"
                Case 8 : _Unit2 = "lb-ft"
            End Select

        End Set
    End Property


    Public Shared ReadOnly Property Unit1() As String
        Get
            Return _Unit1
        End Get
    End Property

    Public Shared ReadOnly Property Unit2() As String
        Get
            Return _Unit2
        End Get
    End Property

    Public Shared ReadOnly Property Unit3() As String
        Get
            Return _Unit3
        End Get
    End Property

    Public Shared ReadOnly Property Unit4() As String
        Get
            Return _Unit4
        End Get
    End Property

    ''' <summary>
    ''' Returns millimetres. With code "1" the value passes through; otherwise it is taken as
    ''' inches, so 2 becomes 50.8. FromLength undoes this.
    ''' </summary>
    Public Shared Function ToLength(ByVal value) As Double
        If _Length = "1" Then
            Return value
        Else
            Return value * 25.4
        End If
    End Function

    Public Shared Function FromLength(ByVal value) As Double
        If _Length = "1" Then
            Return value
        Else
            Return value / 25.4
        End If
    End Function

    ''' <summary>
    ''' Codes 1 to 4 rescale a power figure onto the code-1 scale: 2000 W gives 2 and 10 HP gives
    ''' 7.457. Codes 5 to 8 apply their own scaling, multiply by value2 and divide by 9550, so code
    ''' 5 with 100 and value2 955 gives 10. Any other code returns value unchanged.
    ''' </summary>
    Public Shared Function ToPower(ByVal value, Optional value2 = 1) As Double
        Select Case CInt(Power)
            Case 1 : Return value
            Case 2 : Return value / 1000
            Case 3 : Return value * 0.7457
            Case 4 : Return value * 0.7355
            Case 5 : Return value / 9550 * value2
            Case 6 : Return value / 100 / 9550 * value2
            Case 7 : Return value * value2 * 2.54 / 214728.04
            Case 8 : Return value * value2 * 0.3048 / 2147.2804

        End Select
        Return value
    End Function

    ''' <summary>
    ''' Inverse of ToPower under the same code and value2. For codes 5 to 8, value2 is a divisor, so
    ''' code 5 with 10 and value2 955 gives 100.
    ''' </summary>
    Public Shared Function FromPower(ByVal value, Optional value2 = 1) As Double
        Select Case CInt(Power)
            Case 1 : Return value
            Case 2 : Return value * 1000
            Case 3 : Return value / 0.7457
            Case 4 : Return value / 0.7355
            Case 5 : Return value * 9550 / value2
            Case 6 : Return value * 100 * 9550 / value2
            Case 7 : Return value / value2 / 2.54 * 214728.04
            Case 8 : Return value / value2 / 0.3048 * 2147.2804
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Code "1" passes through; otherwise the value is divided by 2.2046 and multiplied by 9.80665,
    ''' so 22.046 becomes 98.0665. FromTension reverses the same arithmetic.
    ''' </summary>
    Public Shared Function ToTension(ByVal value) As Double
        If _Force = "1" Then
            Return value
        Else
            Return value / 2.2046 * 9.80665
        End If
    End Function

    Public Shared Function FromTension(ByVal value) As Double
        If _Force = "1" Then
            Return value
        Else
            Return value * 2.2046 / 9.80665
        End If
    End Function

    ''' <summary>
    ''' Follows the length code rather than a separate velocity code; with a non-metric length, 1000
    ''' becomes 5.08.
    ''' </summary>
    Public Shared Function ToVelocity(ByVal value) As Double
        If _Length = "1" Then
            Return value
        Else
            Return value * 0.00508
        End If
    End Function

    Public Shared Function FromVelocity(ByVal value) As Double
        If _Length = "1" Then
            Return value
        Else
            Return value / 0.00508
        End If
    End Function

    Public Shared Function ToInch(ByVal value As Double) As Double
        Return value / 25.4
    End Function

    Public Shared Function ToMm(ByVal value As Double) As Double
        Return value * 25.4
    End Function

    Public Shared Function ToAngle(ByVal value) As Double
        Return value * 180 / pai
    End Function

    Public Shared Function ToRadian(ByVal value) As Double
        Return value / 180 * pai
    End Function

    ''' <summary>
    ''' Both convergence limits depend only on the length code: 0.005 for code "1" and 0.132
    ''' otherwise.
    ''' </summary>
    Public Shared Function GetConverge_V() As Double
        If _Length = "1" Then
            Return 0.005
        Else
            Return 0.132
        End If
    End Function

    Public Shared Function GetConverge_RIB() As Double
        If _Length = "1" Then
            Return 0.005
        Else
            Return 0.132
        End If
    End Function

    ''' <summary>
    ''' Scales by 0.9, so 100 becomes 90.
    ''' </summary>
    Public Shared Function ToCatalogVal(ByVal val As Double) As Double
        Return val * 0.9
    End Function

    Public Shared Property PrintLanguage() As String
        Get
            Return _PrintLanguage
        End Get
        Set(ByVal Value As String)
            _PrintLanguage = Value
        End Set
    End Property

    Public Shared Property PrintSize() As String
        Get
            Return _PrintSize
        End Get
        Set(ByVal Value As String)
            _PrintSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Codes other than "1" and "2" leave the current UI culture unchanged.
    ''' </summary>
    Public Shared Sub ReSetChangeUICulture()
        Select Case UILanguage
            Case "1"
                My.Application.ChangeUICulture("ja-JP")
            Case "2"
                My.Application.ChangeUICulture("en-US")
        End Select
    End Sub

    ''' <summary>
    ''' Matches ToPower for codes 1 to 4 but takes no second factor. Codes 5 and 6 only rescale by 1
    ''' or 1/100, and codes 7 and 8 use ToPower's factor times 9550, so all four torque codes end on
    ''' the scale that code 5 passes through. FromPowerFs applies the reverse arithmetic.
    ''' </summary>
    Public Shared Function ToPowerFs(ByVal value) As Double
        Select Case CInt(Power)
            Case 1 : Return value
            Case 2 : Return value / 1000
            Case 3 : Return value * 0.7457
            Case 4 : Return value * 0.7355
            Case 5 : Return value
            Case 6 : Return value / 100
            Case 7 : Return value * 2.54 / 214728.04 * 9550
            Case 8 : Return value * 0.3048 / 2147.2804 * 9550

        End Select
        Return value
    End Function

    Public Shared Function FromPowerFs(ByVal value) As Double
        Select Case CInt(Power)
            Case 1 : Return value
            Case 2 : Return value * 1000
            Case 3 : Return value / 0.7457
            Case 4 : Return value / 0.7355
            Case 5 : Return value
            Case 6 : Return value * 100
            Case 7 : Return value / 9550 / 2.54 * 214728.04
            Case 8 : Return value / 9550 / 0.3048 * 2147.2804
        End Select
        Return value
    End Function

    ''' <summary>
    ''' Three process-wide flags. IsShow and IsShow_FSMenu have reset helpers, while IsEnd is
    ''' cleared only by assigning False.
    ''' </summary>
    Public Class BeltDesignConfig
        Private Shared _IsShow As Boolean = False
        Private Shared _IsShow_FSMenu As Boolean = False
        Private Shared _IsEnd As Boolean = False

        Public Shared Property IsShow() As Boolean
            Get
                Return _IsShow
            End Get
            Set(ByVal Value As Boolean)
                _IsShow = Value
            End Set
        End Property

        Public Shared Sub InitIsShow()
            _IsShow = False
        End Sub

        Public Shared Property IsShow_FSMenu() As Boolean
            Get
                Return _IsShow_FSMenu
            End Get
            Set(ByVal Value As Boolean)
                _IsShow_FSMenu = Value
            End Set
        End Property

        Public Shared Sub InitIsShow_FSMenu()
            _IsShow_FSMenu = False
        End Sub

        Public Shared Property IsEnd() As Boolean
            Get
                Return _IsEnd
            End Get
            Set(ByVal Value As Boolean)
                _IsEnd = Value
            End Set
        End Property
    End Class

End Class
