' Holds the data objects passed between selection steps and the factor tables used to work out a
' service factor. VBeltBean carries the spec and form IDs, and SelectCondBean and AKWBean extend
' it with their own values. GetMst must be called on a new VFact to read an XML master into the
' Ke, Ki and Ko tables and a load tolerance. GetSF then combines a Ko value chosen by application,
' running time and driving unit with summed Ke and Ki values.
Imports System.IO
Imports ClassLibrary
''' <summary>
''' Base bean holding the SpecID and FormID keys that the belt classes use to find a spec and form.
''' </summary>
<Serializable>
Public Class VBeltBean
    Public Property SpecID As Integer
    Public Property FormID As Integer

End Class
''' <summary>
''' Selection input: IsSelectCond in each belt class receives one of these and branches on its
''' FormID.
''' </summary>
<Serializable>
Public Class SelectCondBean
    Inherits VBeltBean
    Public Property Rpm As Double
    Public Property Load As Double
    Public Property LoadTolerance As Double


End Class
<Serializable>
Public Class AKWBean
    Inherits VBeltBean

    ''' <summary>
    ''' Get returns a shallow MemberwiseClone of this object typed as VBeltBean, so changes to the
    ''' copy leave this bean alone; Set copies only SpecID and FormID and leaves the factor
    ''' properties as they are.
    ''' </summary>
    Public Property MyBaseVal As VBeltBean
        Get
            Return DirectCast(MemberwiseClone(), VBeltBean)
        End Get
        Set(value As VBeltBean)
            Me.SpecID = value.SpecID
            Me.FormID = value.FormID
        End Set
    End Property

    Public Property AKW As Double
    Public Property CorrAKW As Double
    Public Property ArcContactFact As Double

    Public Property KrFact As Double
    Public Property Kr As Double
    Public Property LengthFact As Double

End Class
<Serializable>
Public Class VFact
    Inherits GarneLor.TGFact
    ''' <summary>
    ''' One row of Ko factors; GetKoFact picks hr1, hr2 or hr3 for RunningTime 1, 2 or 3.
    ''' </summary>
    <Serializable>
    Public Structure Ko
        Public hr1 As Double
        Public hr2 As Double
        Public hr3 As Double
    End Structure
    ''' <summary>
    ''' Two Ko tables keyed by application index: Less serves DrivingUnit 1 and More serves
    ''' DrivingUnit 2.
    ''' </summary>
    <Serializable>
    Public Structure KoList
        Public Less As Dictionary(Of Integer, Ko)
        Public More As Dictionary(Of Integer, Ko)
    End Structure
    Private _KeList As Dictionary(Of Integer, Double)
    Private _KiList As Dictionary(Of Integer, Double)
    ''' <summary>
    ''' Because KoList is a structure, its two dictionaries are created field by field in the
    ''' constructor before GetMst adds rows.
    ''' </summary>
    Private _KoList As KoList
    Private _LoadTolerance As Double
    Private _Flg As Boolean

    ''' <summary>
    ''' Fills the tables from the XML master in document order and only ever adds, so calling it
    ''' twice on one object fails on the first repeated key. nodeName is updated before each read so
    ''' the catch blocks can report which element failed.
    ''' </summary>
    Public Sub GetMst()

        Dim doc As New Xml.XmlDocument
        Dim fileName As String
        Dim nodeName As String = ""
        Dim value As String = ""
        Dim attr As String = ""
        Dim el As Xml.XmlNode = Nothing
        Dim errMsg As String
        ' The file sits under Mst/V_Belt in the application directory, and its name comes from the
        ' resources.
        fileName = My.Application.Info.DirectoryPath & "/Mst/V_Belt/" & My.Resources.ResourceNames1.V_Fact
        Dim fName = Path.GetFileName(fileName)
        errMsg = My.Resources.ResourceMessage.MSG_001 & vbCrLf

        Try
            'XMLファイルを開く
            doc = FileXML.LoadXML(fileName)

            '<VFactor>確認
            nodeName = "VFactor"
            ' Every later lookup uses el as its parent, so this root check must run first.
            FileXML.chkItem(doc, el, nodeName)

            '<KeList>
            nodeName = "KeList"
            Dim KeListNode = FileXML.getNode(el, nodeName)
            '<Ke>
            nodeName = "Ke"
            Dim KeList = FileXML.getNodeList(KeListNode, nodeName)
            For Each KeElement As Xml.XmlElement In KeList
                '属性値
                nodeName = "Ke"
                value = FileXML.getValue(KeElement)
                ' Each Ke text must pass the numeric check, and its Idx attribute must be present,
                ' numeric and not yet in the table; both strings are converted implicitly when
                ' added.
                Check.IsNum2(value, 0)
                '値
                nodeName = "Idx"
                FileXML.hasAttribute(KeElement, nodeName)
                attr = FileXML.getAttribute(KeElement, nodeName)
                Check.IsNum2(attr, 2)
                Check.chkDup(attr, _KeList)
                Me._KeList.Add(attr, value)
            Next

            '<KiList>
            nodeName = "KiList"
            FileXML.chkItem(el, nodeName)
            Dim KiListNode = FileXML.getNode(el, nodeName)
            '<Ki>
            nodeName = "Ki"
            Dim KiList = FileXML.getNodeList(KiListNode, nodeName)
            For Each KiElement As Xml.XmlElement In KiList
                '属性値
                nodeName = "Ki"
                value = FileXML.getValue(KiElement)
                Check.IsNum2(value, 0)
                '値
                nodeName = "Idx"
                FileXML.hasAttribute(KiElement, nodeName)
                attr = FileXML.getAttribute(KiElement, nodeName)
                Check.IsNum2(attr, 2)
                Check.chkDup(attr, _KiList)
                Me._KiList.Add(attr, value)
            Next

            '<KoList><Ko>Less
            '<Idx>, <hr1>, <hr2>
            nodeName = "KoList"
            FileXML.chkItem(el, nodeName)
            Dim KoNode = FileXML.getNode(el, nodeName)
            nodeName = "Ko"
            ' Both the Less and the More rows are children of this single Ko element, and the More
            ' loop below also reads from it.
            Dim KoLessListNode = FileXML.getNode(KoNode, nodeName)
            nodeName = "Less"
            Dim KoLessList = FileXML.getNodeList(KoLessListNode, nodeName)
            For Each KoLessElement As Xml.XmlElement In KoLessList
                Dim koItem As New Ko

                '<KoList><Ko><Less>Idx
                nodeName = "Idx"
                FileXML.hasAttribute(KoLessElement, nodeName)
                attr = FileXML.getAttribute(KoLessElement, nodeName)
                Check.IsNum2(attr, 2)
                ' The key is checked against the Ko table with this class's own chkDup, and the
                ' row is added only after hr1, hr2 and hr3 have all passed.
                chkDup(attr, Me._KoList.Less)

                nodeName = "hr1"
                FileXML.hasAttribute(KoLessElement, nodeName)
                value = FileXML.getAttribute(KoLessElement, nodeName)
                Check.IsNum2(value, 0)
                koItem.hr1 = Utils.ToDouble(value)

                nodeName = "hr2"
                FileXML.hasAttribute(KoLessElement, nodeName)
                value = FileXML.getAttribute(KoLessElement, nodeName)
                Check.IsNum2(value, 0)
                koItem.hr2 = Utils.ToDouble(value)

                nodeName = "hr3"
                FileXML.hasAttribute(KoLessElement, nodeName)
                value = FileXML.getAttribute(KoLessElement, nodeName)
                Check.IsNum2(value, 0)
                koItem.hr3 = Utils.ToDouble(value)

                '登録
                Me._KoList.Less.Add(attr, koItem)
            Next

            '<KoList><Ko>More
            '<Idx>, <hr1>, <hr2>
            nodeName = "More"
            Dim KoMoreList = FileXML.getNodeList(KoLessListNode, nodeName)
            For Each KoMoreElement As Xml.XmlElement In KoMoreList
                Dim koItem As New Ko

                '<KoList><Ko><More>Idx
                nodeName = "Idx"
                FileXML.hasAttribute(KoMoreElement, nodeName)
                attr = FileXML.getAttribute(KoMoreElement, nodeName)
                Check.IsNum2(attr, 2)
                chkDup(attr, Me._KoList.More)

                nodeName = "hr1"
                FileXML.hasAttribute(KoMoreElement, nodeName)
                value = FileXML.getAttribute(KoMoreElement, nodeName)
                Check.IsNum2(value, 0)
                koItem.hr1 = Utils.ToDouble(value)

                nodeName = "hr2"
                FileXML.hasAttribute(KoMoreElement, nodeName)
                value = FileXML.getAttribute(KoMoreElement, nodeName)
                Check.IsNum2(value, 0)
                koItem.hr2 = Utils.ToDouble(value)

                nodeName = "hr3"
                FileXML.hasAttribute(KoMoreElement, nodeName)
                value = FileXML.getAttribute(KoMoreElement, nodeName)
                Check.IsNum2(value, 0)
                koItem.hr3 = Utils.ToDouble(value)

                '登録
                Me._KoList.More.Add(attr, koItem)
            Next

            '<LoadTolerance>
            nodeName = "LoadTolerance"
            FileXML.chkItem(el, nodeName)
            value = FileXML.getValue(el, nodeName)
            Check.IsNum2(value, 0)
            Me._LoadTolerance = value

        Catch ex As FileReadException
            ' FileReadException, NotExistsException and any other exception are rethrown
            ' unchanged, while the four below are replaced by new exceptions carrying the file
            ' name and the node name current at failure.
            Throw
        Catch ex As NotExistsException
            Throw
        Catch ex As NoItemException
            Throw New NoItemException(fName, nodeName)
        Catch ex As ValueNothingException
            Throw New ValueNothingException(fName, nodeName)
        Catch ex As InvaildDataException
            Throw New InvaildDataException(fName, nodeName)
        Catch ex As DataDuplicateException
            Throw New DataDuplicateException(fName, nodeName)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Throws a bare DataDuplicateException when the key string, converted to Integer, is already
    ''' present; GetMst then attaches the file and node names.
    ''' </summary>
    Public Shared Sub chkDup(ByVal key As String, ByVal dic As Dictionary(Of Integer, Ko))
        If dic.ContainsKey(key) Then
            Throw New DataDuplicateException()
        End If
    End Sub

    ''' <summary>
    ''' Sums the Ke value of each listed index and counts repeats each time. An empty list gives 0,
    ''' and an index not in the table raises KeyNotFoundException. For example, indices 1 and 3
    ''' holding 0.1 and 0.2 give 0.3.
    ''' </summary>
    Public Function GetKe(ByVal UseEnv As List(Of Integer)) As Double
        Dim Ke As Double = 0
        For Each e In UseEnv
            Ke = Ke + _KeList(e)
        Next
        Return Ke
    End Function

    ''' <summary>
    ''' Adds each idler's Ki factor times its count; for example, index 2 with factor 0.5 and Num 2
    ''' contributes 1, and an empty list gives 0.
    ''' </summary>
    Private Function GetKi(NumberOfIdlers As List(Of GarneLor.NumberOfIdlers)) As Double
        Dim Ki As Double = 0
        For i = 0 To NumberOfIdlers.Count - 1
            Dim e = NumberOfIdlers(i)
            Ki += _KiList(e.Idx) * e.Num
        Next
        Return Ki
    End Function

    ''' <summary>
    ''' DrivingUnit 1 chooses the Less table and 2 the More table, Application is the row key and
    ''' RunningTime 1 to 3 picks the column. Any other DrivingUnit or RunningTime leaves 0, and a
    ''' missing Application key raises KeyNotFoundException.
    ''' </summary>
    Private Function GetKoFact(Application As Integer, RunningTime As Integer, DrivingUnit As Integer) As Double
        Dim KoFact As Double = 0
        Select Case DrivingUnit
            Case 1
                Select Case RunningTime
                    Case 1
                        KoFact = _KoList.Less(Application).hr1
                    Case 2
                        KoFact = _KoList.Less(Application).hr2
                    Case 3
                        KoFact = _KoList.Less(Application).hr3
                End Select
            Case 2
                Select Case RunningTime
                    Case 1
                        KoFact = _KoList.More(Application).hr1
                    Case 2
                        KoFact = _KoList.More(Application).hr2
                    Case 3
                        KoFact = _KoList.More(Application).hr3
                End Select
        End Select
        Return KoFact
    End Function

    Public Function GetSF(SF As ServiceFactor) As Double
        ' If any of the three selectors is 0, no service factor applies, so 0 is returned before
        ' any table lookup.
        If (SF.Application = 0 Or SF.RunningTime = 0 Or SF.DrivingUnit = 0) Then Return 0
        'TGBeltはsvKoをそのまま足せばよいが、TrapezoidalBeltは各項目毎に異なる

        Dim SF_ = GetKoFact(SF.Application, SF.RunningTime, SF.DrivingUnit) + GetKe(SF.UseEnvironments) + GetKi(SF.GetNumberOfIdlers())

        ' Formatting to one decimal and converting back rounds the sum; for example, Ko 1.2, Ke
        ' 0.1 and Ki 0.04 give 1.34, which is returned as 1.3.
        SF_ = SF_.ToString("##0.0")
        Return SF_
    End Function
    Public Function GetLoadTolerance() As Double
        Return _LoadTolerance
    End Function

    '-------------------------------------------------
    '     New/Initialize
    '-------------------------------------------------
    Public Sub New()
        _Flg = True
        ' Creates the empty tables GetMst adds to; the KoList dictionaries are assigned one by one
        ' because the structure starts with both set to Nothing.
        _KeList = New Dictionary(Of Integer, Double)
        _KiList = New Dictionary(Of Integer, Double)
        _KoList.Less = New Dictionary(Of Integer, Ko)
        _KoList.More = New Dictionary(Of Integer, Ko)

    End Sub

End Class
