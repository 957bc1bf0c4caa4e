' Loads V-belt master data from an XML file picked by area and standard into a dictionary of Spec
' objects keyed by spec ID, each holding its forms keyed by form ID, and then answers lookups and
' selection calculations from that table. The constructor leaves the dictionary empty, so GetMst
' must run before any lookup; it resolves the file through MstFilePath and parses it node by node,
' recording the node being read so errors can name it. The SpecID property holds a current spec
' that CurrentSpec, GetForms() and GetForm(wFormID) read, and GetForms(wSpecID) changes it.
' Calculation methods take IDs from a bean or as strings converted with CInt, and most are
' Overridable so derived classes can supply the selection rules; here IsSelectCond returns False
' and GetBeltImage returns Nothing.
Imports System.IO
Imports System.Xml
Imports ClassLibrary

''' <summary>
'''　V-Belt選定計算用クラス
''' </summary>
<Serializable> Public Class VBelt

    ''' <summary>
    ''' エリアID
    ''' </summary>
    Private _AreaID As String

    ''' <summary>
    ''' プーリ指定用マスタ情報
    ''' </summary>
    Protected _BeltSpecs As Dictionary(Of Integer, Spec)

    Public ReadOnly Property AreaID() As String
        Get
            Return _AreaID
        End Get
    End Property

    ''' <summary>
    ''' Returns the internal dictionary itself, not a copy, so any entry a caller adds or removes
    ''' changes the master data this object uses.
    ''' </summary>
    Public ReadOnly Property GetSpecs() As Dictionary(Of Integer, Spec)
        Get
            Return _BeltSpecs
        End Get
    End Property

    ''' <summary>
    ''' Goes through the default property, so it throws until GetMst has loaded a spec whose ID
    ''' equals the current _SpecID, which starts at 0.
    ''' </summary>
    Public ReadOnly Property CurrentSpec() As Spec
        Get
            Return Me(_SpecID)
        End Get
    End Property

    ''' <summary>
    ''' Me(id) elsewhere in this class calls this property; an unknown ID raises a plain Exception
    ''' with no message instead of the KeyNotFoundException that direct dictionary indexing gives.
    ''' </summary>
    Default Public ReadOnly Property GetSpec(ByVal SpecId As Integer) As Spec
        Get
            If Not _BeltSpecs.ContainsKey(SpecId) Then
                Throw New Exception
            End If

            Return _BeltSpecs.Item(SpecId)
        End Get
    End Property
    Public ReadOnly Property GetForms() As Dictionary(Of Integer, Form)
        Get
            ' Reads the forms of the current SpecID without changing it.
            Return Me(SpecID).Forms
        End Get
    End Property
    Public ReadOnly Property GetForms(ByVal wSpecID As Integer) As Dictionary(Of Integer, Form)
        Get
            ' This getter has a side effect. It sets SpecID, which throws for an unknown ID, and
            ' later calls to CurrentSpec and GetForm(wFormID) then use that spec.
            SpecID = wSpecID
            Return Me(SpecID).Forms
        End Get
    End Property
    Public ReadOnly Property GetForm(ByVal wFormID As Integer) As Form
        Get
            ' The form ID is not validated here, so an unknown ID raises the Forms dictionary's
            ' KeyNotFoundException.
            Return Me(SpecID).Forms(wFormID)
        End Get
    End Property

    Public ReadOnly Property GetForm(ByVal wSpecID As Integer, ByVal wFormID As Integer) As Form
        Get
            ' Uses the given spec ID only for this read and leaves the current SpecID unchanged.
            Return Me(wSpecID).Forms(wFormID)
        End Get
    End Property

    ''' <summary>
    ''' Starts at 0 without validation; only the setter below checks IDs.
    ''' </summary>
    Private _SpecID As Integer = 0

    Public Property SpecID() As Integer
        Get
            Return _SpecID
        End Get
        Set(ByVal value As Integer)
            ' The setter only accepts IDs already present in _BeltSpecs, so setting it before
            ' GetMst has loaded that ID always throws.
            If Not _BeltSpecs.ContainsKey(value) Then
                Throw New Exception
            End If

            _SpecID = value
        End Set
    End Property

    Private _FormID As Integer = 0
    ''' <summary>
    ''' Unlike SpecID, any value is stored without checking it against the loaded forms.
    ''' </summary>
    Public Property FormID() As Integer
        Get
            Return _FormID
        End Get
        Set(ByVal value As Integer)
            _FormID = value
        End Set
    End Property


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        ' The dictionary starts empty; GetMst fills it and never clears it.
        _BeltSpecs = New Dictionary(Of Integer, Spec)
    End Sub

    ''' <summary>
    ''' 仕様の名称を取得する
    ''' </summary>
    ''' <param name="SpecID">仕様ID</param>
    ''' <returns>仕様の名称</returns>
    Public ReadOnly Property SpecNm(ByVal SpecID As Integer) As String
        Get
            Dim curSpec As Spec
            curSpec = _BeltSpecs(SpecID)
            ' A UILanguage of "1" selects the Japanese name and any other value the English one;
            ' an unknown SpecID fails at the line above with KeyNotFoundException.
            If ClassLibrary.config.UILanguage = "1" Then
                Return curSpec.NameJp
            Else
                Return curSpec.NameEn
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overwritten on every MstFilePath call; GetMst declares a local with the same name, which
    ''' shadows this field inside that method.
    ''' </summary>
    Private _MstFilePath As String

    ''' <summary>
    ''' マスタファイルの名称に必要なエリアを取得する
    ''' </summary>
    ''' <param name="area">地域</param>
    ''' <param name="Standard">規格</param>
    Public ReadOnly Property MstFilePath(ByVal area As String, Optional ByVal Standard As Integer = 0) As String
        Get
            ' Areas "1" to "3" each map to one resource file name and ignore Standard; area "4"
            ' chooses by Standard 0, 1 or 2.
            Dim MstFileName As String = ""

            Select Case area
                Case "1"
                    MstFileName = My.Resources.ResourceNames1.V_Belt_jp
                Case "2"
                    MstFileName = My.Resources.ResourceNames1.V_Belt_euro
                Case "3"
                    MstFileName = My.Resources.ResourceNames1.V_Belt_nam
                Case "4"
                    Dim subArea As String = ""

                    ' For a Standard outside 0 to 2 the name stays empty, the path built below
                    ' ends at the folder, and File.Exists returns False for a folder, so the check
                    ' below throws NotExistsException.
                    Select Case Standard
                        Case 0
                            MstFileName = My.Resources.ResourceNames1.V_Belt_jis
                        Case 1
                            MstFileName = My.Resources.ResourceNames1.V_Belt_din
                        Case 2
                            MstFileName = My.Resources.ResourceNames1.V_Belt_arpm
                    End Select

                Case Else
                    ' An unknown area code fails here before any path is built.
                    Throw New NotExistsException("MasterFile")
            End Select

            ' The file is expected under Mst/V_Belt in the application's directory; Windows
            ' accepts the forward slashes.
            _MstFilePath = My.Application.Info.DirectoryPath & "/Mst/V_Belt/" & MstFileName

            If Not File.Exists(_MstFilePath) Then
                Throw New NotExistsException(MstFileName)
            End If

            Return _MstFilePath
        End Get
    End Property

    ''' <summary>
    ''' マスタデータの取得
    ''' </summary>
    ''' <param name="area">エリア</param>
    ''' <param name="stand">規格</param>
    ''' <exception cref="NoItemException">必要なノードが存在しない場合</exception>
    ''' <exception cref="ValueNothingException">値が存在しない場合</exception>
    ''' <exception cref="InvaildDataException">値が不正な場合</exception>
    ''' <exception cref="DataDuplicateException">重複する場合</exception>
    Public Sub GetMst(ByVal area As String, ByVal stand As Integer)
        Dim xmlDoc As New XmlDocument()
        Dim TargetNode As String = ""
        Dim ParentNode As XmlNode

        Dim FileName As String
        Dim val As String = ""
        Dim SpecID As Integer   '機能ID
        Dim FormID As Integer   '形ID
        Dim NodeList As XmlNodeList
        Dim NodeList01 As XmlNodeList
        ParentNode = Nothing
        Dim _MstFilePath As String
        ' The path is resolved before the Try, so a NotExistsException from MstFilePath reaches
        ' the caller unchanged instead of being wrapped with a node name.
        _MstFilePath = Me.MstFilePath(area, stand)
        FileName = Path.GetFileName(_MstFilePath)
        Try
            xmlDoc = FileXML.LoadXML(_MstFilePath)
            ' TargetNode is updated before each read so that the Catch blocks below can report
            ' which node was being processed when parsing stopped.
            TargetNode = "Vbelt"
            FileXML.chkItem(xmlDoc, ParentNode, TargetNode)

            TargetNode = "Specs"
            FileXML.chkItem(ParentNode, TargetNode)

            TargetNode = "Spec"
            NodeList = FileXML.getNodeList(xmlDoc, TargetNode)
            ' Each Spec element yields one Spec, which is added to _BeltSpecs only after all its
            ' forms and ratios are parsed, so a failure part way keeps specs already added and
            ' drops the one being read.
            For Each ndlSpec As XmlElement In NodeList
                '機能
                Dim curSpec As New Spec

                TargetNode = "SpecID"
                FileXML.hasAttribute(ndlSpec, TargetNode)
                val = FileXML.getAttribute(ndlSpec, TargetNode)
                Check.IsNum2(val, 2)
                SpecID = Utils.ToInt(val)
                TargetNode = "NameJP"
                FileXML.hasAttribute(ndlSpec, TargetNode)
                val = FileXML.getAttribute(ndlSpec, TargetNode)
                curSpec.NameJp = val
                TargetNode = "NameEN"
                FileXML.hasAttribute(ndlSpec, TargetNode)
                val = FileXML.getAttribute(ndlSpec, TargetNode)
                ' An English name for which Utils.IsZenkaku returns True is rejected; the Japanese
                ' name above has no such check.
                If Utils.IsZenkaku(val) Then
                    Throw New InvaildDataException()
                End If
                curSpec.NameEn = val

                '形状
                TargetNode = "Forms"
                Dim ndlForms As XmlElement
                ndlForms = FileXML.getNode(ndlSpec, TargetNode)
                TargetNode = "Form"
                NodeList01 = FileXML.getNodeList(ndlForms, TargetNode)
                ' A fresh form dictionary per spec means form IDs need to be unique only within
                ' one spec.
                curSpec.Forms = New Dictionary(Of Integer, Form)

                For Each ndlFrom As XmlElement In NodeList01
                    Dim curForm As New Form

                    TargetNode = "FormID"
                    FileXML.hasAttribute(ndlFrom, TargetNode)
                    val = FileXML.getAttribute(ndlFrom, TargetNode)
                    Check.IsNum2(val, 2)
                    FormID = CInt(val)
                    TargetNode = "Name"
                    FileXML.hasAttribute(ndlFrom, TargetNode)
                    val = FileXML.getAttribute(ndlFrom, TargetNode)
                    If Utils.IsZenkaku(val) Then
                        Throw New InvaildDataException()
                    End If
                    curForm.Name = val

                    ' From here the numeric form values are child element values read with
                    ' getValue, while IDs and names above are attributes.
                    TargetNode = "NominalDiff"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.NominalDiff = CDbl(val)

                    TargetNode = "OutsideDiff"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.OutsideDiff = CDbl(val)

                    TargetNode = "BeltWeight"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.BeltWeight = CDbl(val)

                    TargetNode = "MinPulley"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MinPulley = CDbl(val)

                    TargetNode = "MinInnerIdlerPulley"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MinInnerIdlerPulley = CDbl(val)

                    TargetNode = "MinIdlerPulley"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MinIdlerPulley = CDbl(val)

                    TargetNode = "MinRpm"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MinRpm = CDbl(val)

                    TargetNode = "MaxRpm"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MaxRpm = CDbl(val)


                    TargetNode = "MaxLoad"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MaxLoad = CDbl(val)

                    '許容張力
                    TargetNode = "MinLimit"

                    Dim ndlLimit As XmlElement
                    ' Limit1 and Limit2 of MinLimit and MaxLimit become the slope and offset that
                    ' the MinLimit and MaxLimit methods evaluate against Rpm.
                    ndlLimit = FileXML.getNode(ndlFrom, TargetNode)


                    TargetNode = "Limit1"
                    FileXML.hasAttribute(ndlLimit, TargetNode)
                    val = FileXML.getAttribute(ndlLimit, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MinLimit.Limit1 = CDbl(val)

                    TargetNode = "Limit2"
                    FileXML.hasAttribute(ndlLimit, TargetNode)
                    val = FileXML.getAttribute(ndlLimit, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MinLimit.Limit2 = CDbl(val)

                    TargetNode = "MaxLimit"

                    ndlLimit = FileXML.getNode(ndlFrom, TargetNode)

                    TargetNode = "Limit1"
                    FileXML.hasAttribute(ndlLimit, TargetNode)
                    val = FileXML.getAttribute(ndlLimit, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MaxLimit.Limit1 = CDbl(val)

                    TargetNode = "Limit2"
                    FileXML.hasAttribute(ndlLimit, TargetNode)
                    val = FileXML.getAttribute(ndlLimit, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.MaxLimit.Limit2 = CDbl(val)


                    '基準動力
                    TargetNode = "Kfact"
                    Dim ndlKFact As XmlElement
                    ' K1 to K4 are the coefficients of CalcAKW, and K2 is also used by Kr.
                    ndlKFact = FileXML.getNode(ndlFrom, TargetNode)

                    TargetNode = "K1"
                    FileXML.hasAttribute(ndlKFact, TargetNode)
                    val = FileXML.getAttribute(ndlKFact, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.Kfact.K1 = CDbl(val)
                    TargetNode = "K2"
                    FileXML.hasAttribute(ndlKFact, TargetNode)
                    val = FileXML.getAttribute(ndlKFact, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.Kfact.K2 = CDbl(val)

                    TargetNode = "K3"
                    FileXML.hasAttribute(ndlKFact, TargetNode)
                    val = FileXML.getAttribute(ndlKFact, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.Kfact.K3 = CDbl(val)

                    TargetNode = "K4"

                    ' K4 is optional: val is preset to "0" and a NoItemException raised while
                    ' reading it is swallowed, so a form without K4 gets 0 and the logarithm term
                    ' of CalcAKW then adds nothing.
                    Try
                        val = CStr(0)
                        FileXML.hasAttribute(ndlKFact, TargetNode)
                        val = FileXML.getAttribute(ndlKFact, TargetNode)
                        Check.IsNum2(val, 0)
                    Catch ex As NoItemException
                        'デバック用
                    End Try
                    curForm.Kfact.K4 = CDbl(val)

                    '長さ補正列
                    TargetNode = "LengthCorrect"
                    Dim ndlLengthCorrect As XmlElement
                    ndlLengthCorrect = FileXML.getNode(ndlFrom, TargetNode)

                    TargetNode = "Criteria"
                    FileXML.hasAttribute(ndlLengthCorrect, TargetNode)
                    val = FileXML.getAttribute(ndlLengthCorrect, TargetNode)
                    Check.IsNum2(val, 0)
                    ' Criteria is stored as the checked string, and LengthCorrect converts it with
                    ' CDbl on every call.
                    curForm.LengthCorrect.Criteria = val

                    TargetNode = "Less"
                    FileXML.hasAttribute(ndlLengthCorrect, TargetNode)
                    val = FileXML.getAttribute(ndlLengthCorrect, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.LengthCorrect.Less = CDbl(val)

                    TargetNode = "More"
                    FileXML.hasAttribute(ndlLengthCorrect, TargetNode)
                    val = FileXML.getAttribute(ndlLengthCorrect, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.LengthCorrect.More = CDbl(val)

                    'ベルト
                    TargetNode = "BeltList"

                    Dim ndlBeltList01 As XmlElement
                    Dim NodeList02 As XmlNodeList
                    ndlBeltList01 = FileXML.getNode(ndlFrom, TargetNode)

                    TargetNode = "Belt"
                    NodeList02 = FileXML.getNodeList(ndlBeltList01, TargetNode)

                    Dim _BeltList As New List(Of BeltList)

                    For Each ndlBelt As XmlElement In NodeList02
                        Dim wBeltList As New BeltList

                        ' The inch attribute is optional; when it is absent inch is 0, which
                        ' MakeStdBeltName treats as a signal to convert the mm value instead.
                        TargetNode = "in"
                        val = CStr(0)
                        If FileXML.IsAttribute(ndlBelt, TargetNode) Then
                            val = FileXML.getAttribute(ndlBelt, TargetNode)
                            Check.IsNum2(val, 0)
                        End If
                        wBeltList.inch = CDbl(val)

                        TargetNode = "mm"
                        FileXML.hasAttribute(ndlBelt, TargetNode)
                        val = FileXML.getAttribute(ndlBelt, TargetNode)
                        Check.IsNum2(val, 0)
                        wBeltList.mm = CDbl(val)

                        _BeltList.Add(wBeltList)

                    Next
                    curForm.BeltList = _BeltList

                    TargetNode = "ValueY"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.ValueY = CDbl(val)

                    '長さ係数
                    TargetNode = "KLFacts"

                    Dim ndlKLFacts01 As XmlElement
                    Dim NodeList03 As XmlNodeList
                    ndlKLFacts01 = FileXML.getNode(ndlFrom, TargetNode)

                    TargetNode = "KLFact"
                    NodeList03 = FileXML.getNodeList(ndlKLFacts01, TargetNode)

                    ' Entries keep file order; LengthFact walks this list from last to first and
                    ' takes the first Length not above its input, so it returns the largest such
                    ' Length only when the file lists lengths in ascending order.
                    Dim lstLengthList As New List(Of KlFact)

                    For Each ndlKLFact As XmlElement In NodeList03
                        Dim wLengthList As New KlFact

                        TargetNode = "Length"
                        FileXML.hasAttribute(ndlKLFact, TargetNode)
                        val = FileXML.getAttribute(ndlKLFact, TargetNode)
                        Check.IsNum2(val, 0)
                        wLengthList.Length = CDbl(val)

                        TargetNode = "Value"
                        FileXML.hasAttribute(ndlKLFact, TargetNode)
                        val = FileXML.getAttribute(ndlKLFact, TargetNode)
                        Check.IsNum2(val, 0)
                        wLengthList.Value = CDbl(val)

                        lstLengthList.Add(wLengthList)

                    Next
                    curForm.LengthList = lstLengthList

                    ' FormID重複による例外処理
                    TargetNode = "FormID"
                    ' Only forms already added to the current spec are compared, so the same
                    ' FormID may appear under different specs; the check runs after the rest of
                    ' the form has been parsed.
                    If curSpec.Forms.ContainsKey(FormID) Then
                        Throw New DataDuplicateException()
                    End If

                    TargetNode = "BeltSpeedLimit"
                    FileXML.chkItem(ndlFrom, TargetNode)
                    val = FileXML.getValue(ndlFrom, TargetNode)
                    Check.IsNum2(val, 0)
                    curForm.BeltSpeedLimit = CDbl(val)


                    '基本動力表
                    TargetNode = "BasicPowerTable"
                    Dim ndlBasicPowerTable As XmlElement
                    ndlBasicPowerTable = FileXML.getNode(ndlFrom, TargetNode)
                    Dim wBeltList01 As New List(Of BasicPowerTable)
                    ' Only RpmLimit is read into a single BasicPowerTable, so every form's list
                    ' holds exactly one entry.
                    Dim curPowerTable As New BasicPowerTable

                    TargetNode = "RpmLimit"
                    FileXML.chkItem(ndlBasicPowerTable, TargetNode)
                    val = FileXML.getValue(ndlBasicPowerTable, TargetNode)
                    Check.IsNum2(val, 0)
                    ' CInt rounds halves to even, so a value of "2.5" is stored as 2 and "3.5" as
                    ' 4.
                    curPowerTable.RpmLimit = CInt(val)

                    wBeltList01.Add(curPowerTable)
                    curForm.BasicPowerTable = wBeltList01
                    ' The form is added only once every field has parsed, so a failing form never
                    ' appears in Forms.
                    curSpec.Forms.Add(FormID, curForm)

                Next

                TargetNode = "RotationRatio"
                Dim ndlRotationRatio As XmlElement
                ' The Border and Value pairs read here are the table KrFact searches for its
                ' rotation ratio factor.
                ndlRotationRatio = FileXML.getNode(ndlSpec, TargetNode)
                TargetNode = "Ratio"
                Dim NodeList04 As XmlNodeList
                NodeList04 = FileXML.getNodeList(ndlRotationRatio, TargetNode)
                Dim _Ratio As New List(Of Ratio)
                For Each rotationRatio As XmlElement In NodeList04
                    Dim curRatio As New Ratio

                    TargetNode = "Border"
                    FileXML.hasAttribute(rotationRatio, TargetNode)
                    val = FileXML.getAttribute(rotationRatio, TargetNode)
                    Check.IsNum2(val, 0)
                    curRatio.Border = CDbl(val)

                    TargetNode = "Value"
                    FileXML.hasAttribute(rotationRatio, TargetNode)
                    val = FileXML.getAttribute(rotationRatio, TargetNode)
                    Check.IsNum2(val, 0)
                    curRatio.Value = CDbl(val)

                    _Ratio.Add(curRatio)
                Next

                curSpec.RotationRatio = _Ratio

                'SpecIDの数値が重複していても例外処理
                TargetNode = "SpecID"
                ' Because _BeltSpecs is never cleared, calling GetMst a second time on the same
                ' object fails here on the first spec ID that the first call already loaded.
                If _BeltSpecs.ContainsKey(SpecID) Then
                    Throw New DataDuplicateException
                End If
                _BeltSpecs.Add(SpecID, curSpec)
            Next
        Catch ex As FileReadException
            ' File read failures and exceptions of other types pass through unchanged; the four
            ' data exceptions below are recreated with the file name and the last TargetNode, and
            ' the original exception is not attached to them.
            Throw
        Catch ex As NoItemException
            Throw New NoItemException(FileName, TargetNode)
        Catch ex As ValueNothingException
            Throw New ValueNothingException(FileName, TargetNode)
        Catch ex As InvaildDataException
            Throw New InvaildDataException(FileName, TargetNode)
        Catch ex As DataDuplicateException
            Throw New DataDuplicateException(FileName, TargetNode)
        Catch ex As Exception
            Throw
        Finally
        End Try
    End Sub

    ''' <summary>
    '''Vベルト指定の機能数を取得する
    ''' </summary>
    ''' <returns>機能数</returns>
    Public Function GetCntSpec() As Integer
        ' Counts loaded specs, so it is 0 before GetMst or when the file has no Spec elements.
        Return _BeltSpecs.Count
    End Function

    ''' <summary>
    '''　Vベルト指定の機能数を取得する
    ''' </summary>
    ''' <returns>機能数</returns>
    Public Function GetStdList() As Integer
        ' Returns the same count as GetCntSpec.
        Return _BeltSpecs.Count
    End Function


    ''' <summary>
    ''' 最小プーリ径
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' mmを引数としてmmで返す
    ''' </remarks>
    Public Function MinPulley(ByVal SpecID As Integer, ByVal FormID As Integer) As Double
        ' Direct dictionary indexing, so an unknown spec or form ID raises KeyNotFoundException;
        ' the other lookups below that index _BeltSpecs directly behave the same.
        Return _BeltSpecs(SpecID).Forms(FormID).MinPulley

    End Function

    ''' <summary>
    ''' 最小内掛けプーリ径
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' mmを引数としてmmで返す
    ''' </remarks>
    Public Function MinInnerIdlerPulley(ByVal SpecID As Integer, ByVal FormID As Integer) As Double
        Return _BeltSpecs(SpecID).Forms(FormID).MinInnerIdlerPulley
    End Function


    ''' <summary>
    '''　単位長さあたりのベルト重量
    ''' </summary>
    ''' <param name="bean">V-Beltの基本情報</param>
    Public Function BeltWeight(ByVal bean As VBeltBean) As Double
        ' The spec and form are taken from the bean, not from this object's SpecID and FormID
        ' properties.
        Return _BeltSpecs(bean.SpecID).Forms(bean.FormID).BeltWeight
    End Function

    ''' <summary>
    ''' 長さ補正列取得
    ''' </summary>
    ''' <param name="bean">基本情報</param>
    ''' <param name="val">LxN</param>
    Public Overridable Function LengthCorrect(ByVal bean As VBeltBean, ByVal val As Double) As Double
        Dim chkSpec As Spec = _BeltSpecs(bean.SpecID)
        Dim chkForm As Form = chkSpec.Forms(bean.FormID)
        Dim keyLength As KCFact = chkForm.LengthCorrect

        ' The boundary belongs to Less: with Criteria "100", a val of 100 returns Less and 100.1
        ' returns More.
        If val <= CDbl(keyLength.Criteria) Then
            Return keyLength.Less
        Else
            Return keyLength.More
        End If
    End Function

    ''' <summary>
    '''　長さ係数
    ''' </summary>
    ''' <param name="bean">V-Beltの基本情報</param>
    ''' <param name="val">cLn</param>
    Public Overridable Function LengthFact(ByVal bean As VBeltBean, ByVal val As Double) As Double
        Dim lengthFactor As Double = 0
        Dim result As Double
        Dim curForm As Form = _BeltSpecs(bean.SpecID).Forms(bean.FormID)
        ' The input is rounded to one decimal place, halves away from zero, before comparing, so
        ' 1749.96 becomes 1750.0.
        Dim cLn As Double = Utils.Round(CDec(val), 1, MidpointRounding.AwayFromZero)

        Try
            ' The shared list is reversed in place to walk it from the end, and the Finally block
            ' below reverses it back even when an exception occurs, so its stored order is
            ' unchanged afterwards.
            curForm.LengthList.Reverse()
            For Each curLength As KlFact In curForm.LengthList
                lengthFactor = curLength.Value
                If curLength.Length <= cLn Then
                    result = lengthFactor
                    Exit For
                End If
            Next
            ' After a match lengthFactor still holds the matched Value, so this keeps it; with no
            ' match it holds the Value of the first entry in file order, and 0 for an empty list.
            ' With lengths 1000, 1500 and 2000 mapped to 0.9, 1.0 and 1.1, an input of 1750 gives
            ' 1.0 and an input of 800 gives 0.9.
            result = lengthFactor
        Finally
            curForm.LengthList.Reverse()
        End Try

        Return result
    End Function

    ''' <summary>
    '''　回転比係数
    ''' </summary>
    ''' <param name="bean">V-Beltの基本情報</param>
    ''' <param name="LayoutList">対象の軸一覧</param>
    ''' <param name="Input">V-Beltの選定条件</param>
    ''' <returns>入力された回転比係数(Input.InputMode=3の場合は自動計算された回転比係数</returns>
    Public Overridable Function KrFact(ByVal bean As VBeltBean, _
                                       ByVal LayoutList As List(Of Layout), _
                                       ByVal Input As Input _
                                       ) As Double
        Dim maxPitch As Double = 0      ' ピッチ系の最大
        Dim KrRatio As Double           ' 回転比係数
        Dim beltPitchRatioSmall As Double
        Dim beltPitchRatioBig As Double
        Dim beltPitchRatio As Double



        ' Shaft 0 is the reference and is excluded from both loops, which start at index 1; mode 0
        ' skips output shafts and zero-power shafts, and any other mode also skips shafts whose
        ' GetLoadChk is 0.
        If Input.InputMode = 0 Then
            For i As Integer = 1 To LayoutList.Count - 1
                If LayoutList(i).InOut = 1 Then
                    Continue For    ' 出力軸はスキップ

                ElseIf Input.IsTransPower0(LayoutList(i).No) Then
                    Continue For    ' 動力０で内掛けの為、スキップ

                ElseIf maxPitch < LayoutList(i).Pitch Then
                    maxPitch = LayoutList(i).Pitch
                End If
            Next
        Else
            For i As Integer = 1 To LayoutList.Count - 1
                If LayoutList(i).InOut = 1 Or Input.GetLoadChk(LayoutList(i).No) = 0 Then
                    Continue For    ' 出力軸又は計算不要の軸はスキップ

                ElseIf Input.IsTransPower0(LayoutList(i).No) Then
                    Continue For
                    ' 動力０で内掛けの為、スキップ

                ElseIf maxPitch < LayoutList(i).Pitch Then
                    maxPitch = LayoutList(i).Pitch
                End If
            Next

        End If


        beltPitchRatioSmall = 0
        ' When no shaft qualifies, maxPitch stays 0 and this Double division yields Infinity, so
        ' the reversed walk below matches its first entry.
        beltPitchRatioSmall = LayoutList(0).Pitch / maxPitch
        beltPitchRatioBig = 0
        beltPitchRatioBig = maxPitch / LayoutList(0).Pitch
        ' Takes the larger of the two reciprocal ratios, so the result is always at least 1:
        ' pitches 100 and 250 give 0.4 and 2.5, and 2.5 is used.
        beltPitchRatio = IIf(beltPitchRatioSmall > beltPitchRatioBig, beltPitchRatioSmall, beltPitchRatioBig)

        Dim RotationRationSpecIDs As List(Of Ratio) = _BeltSpecs(bean.SpecID).RotationRatio

        Try
            ' Reversed in place to search from the last Border down; the Finally block restores
            ' file order, and it runs even when the Return inside the loop is taken.
            RotationRationSpecIDs.Reverse()
            For Each RotationRation As Ratio In RotationRationSpecIDs
                If RotationRation.Border <= beltPitchRatio Then '値が一致するものを探す
                    KrRatio = RotationRation.Value
                    Return KrRatio
                End If

            Next

        Finally
            RotationRationSpecIDs.Reverse()
        End Try

        ' Reached only when no Border is at or below the ratio; the list is back in file order by
        ' then, so this returns the Value of the last entry in the file.
        Return RotationRationSpecIDs.Last.Value
    End Function

    ''' <summary>
    '''　回転比係数
    ''' </summary>
    ''' <param name="bean">V-Beltの基本情報</param>
    ''' <param name="Rpm">各軸の速度</param>
    ''' <returns>入力された回転比係数(Input.InputMode=3の場合は自動計算された回転比係数</returns>
    Public Overridable Function Kr(ByVal bean As AKWBean, _
                                   ByVal Rpm As Double _
                                   ) As Double
        ' With K2 = 2, Rpm = 10 and bean.KrFact = 1.25 the result is 2 × 10 × (1 − 0.8) = 4; a
        ' KrFact of 1 gives 0.
        Dim chkForm As Form = _BeltSpecs(bean.SpecID).Forms(bean.FormID)

        ''ベルト速度と軸の速度とが異なるなら、
        ''ベルト効率であるKrfactを加味する必要があり、下記の通りの計算を行う
        Return chkForm.Kfact.K2 * Rpm * (1 - 1 / bean.KrFact)

    End Function

    ''' <summary>
    '''　接触角
    ''' </summary>
    ''' <param name="ContactAngle">入力された接触角</param>
    ''' <returns>入力された接触角にもとづいた数値</returns>
    Public Overridable Function ContactAngleFact(ByVal ContactAngle As Double) As Double
        Dim value As Double = 0

        ' Angles of 180 or more are capped at a factor of 1.
        If 180 <= ContactAngle Then
            value = 1
        Else
            ' Below the cap the result rises with the angle, starting from 0 at an angle of 0; a
            ' negative angle gives a negative factor.
            value = 1.25 * (1 - (1 / (1.00898 ^ ContactAngle)))
        End If
        Return value
    End Function

    ''' <summary>
    '''　最大回転数
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function MaxRpm(ByVal SpecID As String, ByVal FormID As String) As Double
        ' The IDs arrive as strings and are converted with CInt, so a non-numeric string raises
        ' InvalidCastException before any lookup; the IsSelectCond methods pass CStr of the bean's
        ' integer IDs.
        Return _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).MaxRpm
    End Function

    ''' <summary>
    '''　最小回転数
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function MinRpm(ByVal SpecID As String, ByVal FormID As String) As Double
        Return _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).MinRpm
    End Function
    ''' <summary>
    '''　最大荷重
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function MaxLoad(ByVal SpecID As String, ByVal FormID As String) As Double
        Return _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).MaxLoad
    End Function

    ''' <summary>
    '''　ベルト速度限界
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function BeltSpeedLimit(ByVal SpecID As String, ByVal FormID As String) As Double
        Return _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).BeltSpeedLimit
    End Function

    ''' <summary>
    '''　基本動力表
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function BasicPowerTable(ByVal SpecID As String, ByVal FormID As String) As List(Of BasicPowerTable)
        Return _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).BasicPowerTable
    End Function

    ''' <summary>
    '''　最大許容張力
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function MaxLimit(ByVal SpecID As String, ByVal FormID As String, _
                                         ByVal Rpm As Double, ByVal LoadTolerance As Double) As Double
        Dim keyLimit As Limit = _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).MaxLimit
        ' The allowed tension is linear in Rpm: Limit1 = 0.5, Limit2 = 100 and Rpm = 200 give 200.
        Dim val As Double = (Rpm * keyLimit.Limit1) + keyLimit.Limit2

        ' LoadTolerance widens the upper bound: 200 with a tolerance of 0.1 becomes 220.
        Return val * (1.0 + LoadTolerance)
    End Function

    ''' <summary>
    '''　最小許容張力
    ''' </summary>
    ''' <param name="SpecID">機能ID</param>
    ''' <param name="FormID">形ID</param>
    Public Overridable Function MinLimit(ByVal SpecID As String, ByVal FormID As String, _
                                         ByVal Rpm As Double, ByVal LoadTolerance As Double) As Double
        Dim keyLimit As Limit = _BeltSpecs(CInt(SpecID)).Forms(CInt(FormID)).MinLimit
        ' The lower bound uses the same linear form as MaxLimit, with this form's MinLimit
        ' coefficients.
        Dim val As Double = (Rpm * keyLimit.Limit1) + keyLimit.Limit2

        ' LoadTolerance lowers the bound: 200 with a tolerance of 0.1 becomes 180.
        Return val * (1.0 - LoadTolerance)
    End Function

    ''' <summary>
    ''' 標準Vベルトのリストを取得する処理
    ''' </summary>
    ''' <param name="SpecID">仕様(Ｖベルトの機能のIDが入っています)</param>
    ''' <param name="FormID">形(Ｖベルトの形のIDが入っています)</param>
    ''' <param name="flgMmIn">ミリインチ区分</param>
    ''' <returns>標準Vベルトの情報のリスト</returns>
    Public Overridable Function GetStdBeltNames(ByVal SpecID As Integer, _
                                                ByVal FormID As String, Optional ByVal flgMmIn As String = "2") As List(Of StdBeltNames)
        ' An unknown spec raises the plain Exception of the default property, and an unknown form
        ' raises KeyNotFoundException.
        Dim chkSpec As Spec = Me(SpecID)
        Dim chkForm As Form = chkSpec.Forms(CInt(FormID))
        Dim lstBelt As List(Of BeltList) = chkForm.BeltList

        Dim StdBeltslst As New List(Of StdBeltNames)
        Dim StdBelts As StdBeltNames
        ' One entry per BeltList item in file order; StdBeltLength is always the mm value,
        ' whatever flgMmIn says.
        For Each len As BeltList In lstBelt
            StdBelts = New StdBeltNames
            StdBelts.StdBeltLength = len.mm
            StdBelts.StdBeltName = MakeStdBeltName(SpecID, FormID, len, flgMmIn)
            StdBeltslst.Add(StdBelts)
        Next
        Return StdBeltslst
    End Function

    ''' <summary>
    ''' 標準のベルト名称を生成する
    ''' </summary>
    ''' <param name="SpecID">Ｖベルトの機能のIDが入っています</param>
    ''' <param name="FormID">Ｖベルトの形のIDが入っています</param>
    ''' <param name="Len"></param>
    ''' <param name="flgMmIn">ミリインチ区分</param>
    ''' <returns>標準のベルト名称</returns>
    Public Overridable Function MakeStdBeltName(ByVal SpecID As Integer, _
                                                ByVal FormID As String, _
                                                ByVal Len As BeltList, Optional ByVal flgMmIn As String = "2") As String
        Dim stdBeltNames As String = ""
        Dim inch As Double

        '選定条件によって、表示。
        If flgMmIn = "1" Then
            'ミリ表示
            stdBeltNames = Me(SpecID).Forms(CInt(FormID)).Name & "-" & Len.mm.ToString()

        Else
            ' Any flag other than "1", including the default "2", shows inches; an inch value of 0
            ' in the file means the attribute was missing, so the mm value is converted with
            ' config.ToInch. With form name "A" and mm 1000, flag "1" gives "A-1000".
            inch = IIf(Len.inch = 0, ClassLibrary.config.ToInch(Len.mm), Len.inch)
            stdBeltNames = Me(SpecID).Forms(CInt(FormID)).Name & "-" & inch.ToString()
        End If

        Return stdBeltNames
    End Function


    ''' <summary>
    '''　ＡＫＷ　V-Belt
    ''' </summary>
    ''' <param name="bean">必要な値の取得のための基本情報</param>
    ''' <param name="PitchDia">ピッチ径</param>
    ''' <param name="Rpm">歯車毎の軸速度</param>
    Public Overridable Function CalcAKW(ByVal bean As VBeltBean, _
                                        ByVal PitchDia As Double, _
                                        ByVal Rpm As Double) As Double
        Dim chkForm As Form = _BeltSpecs(bean.SpecID).Forms(bean.FormID)

        ' The bracket applies K1 minus K2 divided by the pitch diameter, minus K3 times the
        ' squared product of diameter and speed, minus K4 times the base-10 log of that product;
        ' PitchDia and Rpm must both be positive for the division and the logarithm to give finite
        ' values.
        Return PitchDia * Rpm * _
    (chkForm.Kfact.K1 - chkForm.Kfact.K2 / PitchDia - _
     chkForm.Kfact.K3 * (PitchDia * Rpm) ^ 2 - _
     chkForm.Kfact.K4 * Math.Log10(PitchDia * Rpm))

    End Function
    ''' <summary>
    '''　補正されたＡＫＷ　V-Belt
    ''' </summary>
    ''' <param name="bean">必要な値の取得のための基本情報</param>
    Public Overridable Function CalcCorrAKW(ByVal bean As AKWBean) As Double
        With bean
            ' With AKW 2, Kr 0.5, ArcContactFact 0.9 and LengthFact 1.0 the result is 2.5 × 0.9 ×
            ' 1.0 = 2.25.
            Return (.AKW + .Kr) * .ArcContactFact * .LengthFact
        End With
    End Function

    ''' <summary>
    '''　選定すべきＶベルトであるかを確認する処理
    ''' </summary>
    ''' <param name="Bean">選定するためのパラメタを格納している情報</param>
    ''' <returns>選定すべきＶベルトであれば[True]、それ以外の場合は[False]</returns>
    Public Overridable Function IsSelectCond(ByVal Bean As SelectCondBean) As Boolean
        ' The base class rejects every belt; derived classes override this and can combine the
        ' Protected checks below.
        Return False
    End Function

    ''' <summary>
    ''' V-Belt選定用条件-選定条件の成否を返す
    ''' </summary>
    ''' <param name="Bean">系列毎に判定ルーチン内で利用するパラメタを取得する</param>
    ''' <returns>選定条件を満たした場合は[True]</returns>
    Protected Overridable Function IsSelectCond01(ByVal Bean As SelectCondBean) As Boolean
        With Bean
            ' The limit is inclusive: an Rpm equal to MaxRpm passes.
            If .Rpm <= MaxRpm(CStr(.SpecID), CStr(.FormID)) Then
                Return True
            Else
                Return False
            End If
        End With

    End Function
    ''' <summary>
    ''' V-Belt選定用条件-選定条件の成否を返す
    ''' </summary>
    ''' <param name="Bean">系列毎に判定ルーチン内で利用するパラメタを取得する</param>
    ''' <returns>選定条件を満たした場合は[True]</returns>
    Protected Overridable Function IsSelectCond02(ByVal Bean As SelectCondBean) As Boolean
        With Bean
            ' The limit is inclusive: a Load equal to MaxLoad passes.
            If .Load <= MaxLoad(CStr(.SpecID), CStr(.FormID)) Then
                Return True
            Else
                Return False
            End If
        End With
    End Function

    ''' <summary>
    ''' V-Belt選定用条件-選定条件の成否を返す
    ''' </summary>
    ''' <param name="Bean">系列毎に判定ルーチン内で利用するパラメタを取得する</param>
    ''' <returns>選定条件を満たした場合は[True]</returns>
    Protected Overridable Function IsSelectCond03(ByVal Bean As SelectCondBean) As Boolean
        With Bean
            ' Compares the load with the tolerance-widened maximum tension; equality passes.
            If .Load <= MaxLimit(CStr(.SpecID), CStr(.FormID), .Rpm, .LoadTolerance) Then
                Return True
            Else
                Return False
            End If
        End With

    End Function

    ''' <summary>
    ''' V-Belt選定用条件-選定条件の成否を返す
    ''' </summary>
    ''' <param name="Bean">系列毎に判定ルーチン内で利用するパラメタを取得する</param>
    ''' <returns>選定条件を満たした場合は[True]</returns>
    Protected Overridable Function IsSelectCond04(ByVal Bean As SelectCondBean) As Boolean
        With Bean
            ' Strict comparison: a Load exactly equal to the tolerance-lowered minimum fails.
            If .Load > MinLimit(CStr(.SpecID), CStr(.FormID), .Rpm, .LoadTolerance) Then
                Return True
            Else
                Return False
            End If
        End With
    End Function

    ''' <summary>
    ''' V-Belt選定用条件-選定条件の成否を返す
    ''' </summary>
    ''' <param name="Bean">系列毎に判定ルーチン内で利用するパラメタを取得する</param>
    ''' <returns>選定条件を満たした場合は[True]</returns>
    Protected Overridable Function IsSelectCond05(ByVal Bean As SelectCondBean) As Boolean
        With Bean
            ' Strict comparison: an Rpm exactly equal to MinRpm fails, unlike the inclusive upper
            ' check in IsSelectCond01.
            If .Rpm > MinRpm(CStr(.SpecID), CStr(.FormID)) Then
                Return True
            Else
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' ベルトの画像を取得する処理
    ''' </summary>
    ''' <returns>Vベルトの画像</returns>
    Public Overridable Function GetBeltImage() As String
        ' The base class has no image, so callers receive Nothing unless a derived class overrides
        ' this.
        Return Nothing
    End Function

End Class
