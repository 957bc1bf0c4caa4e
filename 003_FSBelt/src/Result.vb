' Holds the outcome of one belt calculation as a serializable set of properties: identifiers,
' widths, tensions, spring numbers, a list of Conds with their nested Results, belt file names and
' warning messages. Callers fill it through the properties, which store and return the given
' values and list references directly. FromXML rebuilds the initial tension pair by converting
' between the unit settings passed in and those currently in config. ResetAll empties the object
' for reuse, and FlashLog writes its contents out as CRLF-terminated text.
Imports System.Text
Imports ClassLibrary

''' <summary>
''' Because of the Serializable attribute, every field must itself be serializable for a serializer
''' that honours it. That includes the Conds items in _CondList and any objects put into the untyped
''' _BeltFileName.
''' </summary>
<Serializable()> Public Class [Result]
    Private _CondList As List(Of Conds)
    Private _RecommendID As Integer
    Private _SpecID As Integer
    Private _ProfileID As Integer
    Private _Width As Double
    Private _FWidth As Double
    Private _SelectTension As Integer
    Private _FSelectTension As Integer
    Private _InitialTension As Double
    Private _DInitialTension As Double
    Private _FDInitialTension As Double
    Private _SpringNo As Integer
    Private _FSpringNo As Integer
    Private _InitMaxTension As Double
    Private _InitMinTension As Double
    Private _SafeFact As Double
    Private _SelectCon As Integer
    Private _NeedWidth As Double
    Private _BeltSize As String
    Private _StdBeltWidths As String
    Private _BeltFileName As ArrayList
    Private _WarningMessage As List(Of String)
    Private _PrintFlg As Boolean = False

    ''' <summary>
    ''' Neither the constructor nor ResetAll touches _ReCalcTension or _PrintFlg. Both therefore
    ''' keep their values across a ResetAll and must be cleared separately.
    ''' </summary>
    Private _ReCalcTension As Double
    Public Property ReCalcTension() As Double
        Get
            Return _ReCalcTension
        End Get
        Set(ByVal value As Double)
            _ReCalcTension = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the three collections up front, so FlashLog and callers can iterate them without a
    ''' null check. _StdBeltWidths stays Nothing until it is set, or until ResetAll makes it an
    ''' empty string.
    ''' </summary>
    Public Sub New()
        _CondList = New List(Of Conds)
        _BeltFileName = New ArrayList
        _WarningMessage = New List(Of String)
        _BeltSize = ""


    End Sub

    Public Property RecommendID() As Integer
        Get
            Return _RecommendID
        End Get
        Set(ByVal value As Integer)
            _RecommendID = value
        End Set
    End Property

    Public Property SpecID() As Integer
        Get
            Return _SpecID
        End Get
        Set(ByVal value As Integer)
            _SpecID = value
        End Set
    End Property

    Public Property ProfileID() As Integer
        Get
            Return _ProfileID
        End Get
        Set(ByVal value As Integer)
            _ProfileID = value
        End Set
    End Property

    Public Property Width() As Double
        Get
            Return _Width
        End Get
        Set(ByVal value As Double)
            _Width = value
        End Set
    End Property

    Public Property FWidth() As Double
        Get
            Return _FWidth
        End Get
        Set(ByVal value As Double)
            _FWidth = value
        End Set
    End Property


    Public Property SelectTension() As Integer
        Get
            Return _SelectTension
        End Get
        Set(ByVal value As Integer)
            _SelectTension = value
        End Set
    End Property


    Public Property FSelectTension() As Integer
        Get
            Return _FSelectTension
        End Get
        Set(ByVal value As Integer)
            _FSelectTension = value
        End Set
    End Property

    Public Property InitialTension() As Double
        Get
            Return _InitialTension
        End Get
        Set(ByVal value As Double)
            _InitialTension = value
        End Set
    End Property

    Public Property DInitialTension() As Double
        Get
            Return _DInitialTension
        End Get
        Set(ByVal value As Double)
            _DInitialTension = value
        End Set
    End Property

    Public Property FDInitialTension() As Double
        Get
            Return _FDInitialTension
        End Get
        Set(ByVal value As Double)
            _FDInitialTension = value
        End Set
    End Property

    Public Property SpringNo() As Integer
        Get
            Return _SpringNo
        End Get
        Set(ByVal value As Integer)
            _SpringNo = value
        End Set
    End Property

    Public Property FSpringNo() As Integer
        Get
            Return _FSpringNo
        End Get
        Set(ByVal value As Integer)
            _FSpringNo = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the internal list itself, so callers that add or remove Conds change
    ''' this object. The setter also accepts Nothing, which would make the For Each in
    ''' FlashLog_CondList throw.
    ''' </summary>
    Public Property CondList() As List(Of Conds)
        Get
            Return _CondList
        End Get
        Set(ByVal value As List(Of Conds))
            _CondList = value
        End Set
    End Property

    Public Property InitMaxTension() As Double
        Get
            Return _InitMaxTension
        End Get
        Set(ByVal value As Double)
            _InitMaxTension = value
        End Set
    End Property

    Public Property InitMinTension() As Double
        Get
            Return _InitMinTension
        End Get
        Set(ByVal value As Double)
            _InitMinTension = value
        End Set
    End Property

    Public Property SafeFact() As Double
        Get
            Return _SafeFact
        End Get
        Set(ByVal value As Double)
            ' The value is passed through Utils.IsInfinity before it is stored. The getter
            ' therefore returns that function's result, which is not necessarily the value that
            ' was assigned.
            _SafeFact = Utils.IsInfinity(value)
        End Set
    End Property

    Public Property SelectCon() As Integer
        Get
            Return _SelectCon
        End Get
        Set(ByVal value As Integer)
            _SelectCon = value
        End Set
    End Property

    Public Property NeedWidth() As Double
        Get
            Return _NeedWidth
        End Get
        Set(ByVal value As Double)
            _NeedWidth = value
        End Set
    End Property

    Public Property BeltSize() As String
        Get
            Return _BeltSize
        End Get
        Set(ByVal value As String)
            _BeltSize = value
        End Set
    End Property

    Public Property StdBeltWidths() As String
        Get
            Return _StdBeltWidths
        End Get
        Set(ByVal value As String)
            _StdBeltWidths = value
        End Set
    End Property

    ''' <summary>
    ''' An untyped ArrayList: FlashLog reads each element through a For Each declared As String, so
    ''' every element must convert to a String.
    ''' </summary>
    Public Property BeltFileName() As ArrayList
        Get
            Return _BeltFileName
        End Get
        Set(ByVal value As ArrayList)
            _BeltFileName = value
        End Set
    End Property

    Public Property WarningMessage() As List(Of String)
        Get
            Return _WarningMessage
        End Get
        Set(ByVal value As List(Of String))
            _WarningMessage = value
        End Set
    End Property

    Public Property PrintFlg() As Boolean
        Get
            Return _PrintFlg
        End Get
        Set(ByVal value As Boolean)
            _PrintFlg = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the shared config unit settings as a switch. It sets them to the passed UILength and
    ''' UIForce, converts the stored display value _DInitialTension into _InitialTension, puts the
    ''' previous settings back, and then converts _InitialTension back into a display value under
    ''' those settings.
    ''' </summary>
    Public Sub FromXML(ByVal UILength As String, ByVal UIForce As String)

        Dim OLDUILength As String
        Dim OLDUIForce As String

        OLDUILength = config.UILength
        OLDUIForce = config.UIForce

        ' The order matters: ToTension must run under the passed units and FromTension under the
        ' restored ones, or both values would be expressed in the same units. There is no
        ' Try/Finally, so an exception from ToTension leaves config holding the passed units.
        config.UILength = UILength
        config.UIForce = UIForce
        _InitialTension = config.ToTension(_DInitialTension)

        config.UILength = OLDUILength
        config.UIForce = OLDUIForce

        _DInitialTension = config.FromTension(_InitialTension)
        ' _FDInitialTension is overwritten with the freshly converted display value, so after this
        ' call the two display fields are equal.
        _FDInitialTension = _DInitialTension

    End Sub

    ''' <summary>
    ''' Overridable, so a subclass can clear its own state as well. Numbers go to 0 and strings to
    ''' an empty string. Note that _StdBeltWidths ends as an empty string here, while the
    ''' constructor leaves it Nothing.
    ''' </summary>
    Public Overridable Sub ResetAll()
        ' Fresh collections are created instead of calling Clear. Any caller still holding the old
        ' CondList, BeltFileName or WarningMessage reference keeps the old contents, and that list
        ' is no longer connected to this object.
        _CondList = New List(Of Conds)
        _RecommendID = 0
        _SpecID = 0
        _ProfileID = 0
        _Width = 0
        _FWidth = 0
        _SelectTension = 0
        _FSelectTension = 0
        _InitialTension = 0
        _DInitialTension = 0
        _FDInitialTension = 0
        _SpringNo = 0
        _FSpringNo = 0
        _InitMaxTension = 0
        _InitMinTension = 0
        _SafeFact = 0
        _SelectCon = 0
        _NeedWidth = 0
        _BeltSize = ""
        _StdBeltWidths = ""
        _BeltFileName = New ArrayList
        _WarningMessage = New List(Of String)


    End Sub

    ''' <summary>
    ''' Writes SpecID, ProfileID and each belt file name between marker lines, then appends the
    ''' FlashLog_CondList text. Every line ends in vbCrLf. It throws if _BeltFileName or _CondList
    ''' has been set to Nothing.
    ''' </summary>
    Public Function FlashLog() As String
        Dim sb As New StringBuilder
        Dim Indent As String = "     "
        With sb
            .Append("Class Result >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)


            .Append("仕様ID SpecID:").Append(_SpecID.ToString).Append(vbCrLf)
            .Append("歯形ID ProfileID:").Append(_ProfileID.ToString).Append(vbCrLf)
            ' Each file name is framed by indented ----->> and <<----- lines, so an empty list
            ' produces no lines between ProfileID and the CondList block.
            For Each BeltFileName As String In _BeltFileName
                .Append(Indent).Append("----->>").Append(vbCrLf)
                .Append(Indent).Append(BeltFileName).Append(vbCrLf)
                .Append(Indent).Append("<<-----").Append(vbCrLf)

            Next

            .Append(FlashLog_CondList)
            .Append("Class Result <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return sb.ToString
    End Function

    ''' <summary>
    ''' For each Conds it writes the Cond, Velocity and CentTension values. For each Results in that
    ''' Cond's ResultList, only No is written; other fields of Results are not logged.
    ''' </summary>
    Public Function FlashLog_CondList() As String
        Dim sb As New StringBuilder
        Dim Indent As String = "     "
        Dim Cond As Conds
        Dim Result As Results
        With sb
            .Append("CondList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(vbCrLf)

            .Append("結果一覧データ CondList:").Append(vbCrLf)
            For Each Cond In _CondList
                .Append("----->>").Append(vbCrLf)
                .Append("条件番号 Cond:").Append(Cond.Cond.ToString).Append(vbCrLf)
                .Append("ベルト速度 Velocity:").Append(Cond.Velocity.ToString).Append(vbCrLf)
                .Append("遠心張力 CentTension:").Append(Cond.CentTension.ToString).Append(vbCrLf)
                .Append("軸毎の結果一覧 ResultList:").Append(vbCrLf)

                ' Nested entries use the five-space Indent to show which Conds they belong to. A
                ' Cond with an empty ResultList writes only its label line.
                For Each Result In Cond.ResultList

                    .Append(Indent).Append("----->>").Append(vbCrLf)
                    .Append(Indent).Append("軸番号 No:").Append(Result.No.ToString).Append(vbCrLf)

                    .Append(Indent).Append("<<-----").Append(vbCrLf)

                Next

                .Append("<<-----").Append(vbCrLf)
            Next

            .Append("CondList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(vbCrLf)
        End With
        Return sb.ToString
    End Function
End Class
