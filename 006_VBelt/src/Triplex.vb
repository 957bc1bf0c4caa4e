''' <summary>
''' Decides when this belt fits a selection and builds its standard names, using its own format for
''' form 4 and the base-class format for all other forms. GetStdBeltNames walks the form's stored
''' length list and asks MakeStdBeltName for one name per entry, so any naming change flows into
''' that list. The constructor keeps the spec table in the inherited _BeltSpecs.
''' </summary>
Public Class Triplex
    Inherits VBelt
    Public Sub New(ByVal mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub

    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        '引数:選定条件のビーン
        '返り値:ベルト使用可能ならtrue、選定条件を満たさない場合false

        'ベルト仕様の選定条件
        Dim SelectCond01 As Boolean '目標寿命：300未満
        Dim SelectCond02 As Boolean '目標寿命：300以上、500未満
        Dim SelectCond03 As Boolean '目標寿命：500以上

        '選定条件判定
        SelectCond01 = IsSelectCond01(Bean)
        SelectCond02 = IsSelectCond02(Bean)
        SelectCond03 = IsSelectCond03(Bean)
        Dim SelectCond04 = IsSelectCond04(Bean)
        Dim SelectCond051 = IsSelectCond05(Bean)

        'フォームに応じてベルト使用可一判定
        Dim flg1 As Boolean
        Dim flg2 As Boolean
        Select Case Bean.FormID
            ' Form 4 ignores check 04: it needs 01 and 02 plus either 03 or 05. Forms 1 and 2 need
            ' 01 and 04 plus 03, or 02 with 05. Form 3 needs 01, 02 and 04.
            Case 4
                'フォームE
                flg1 = IIf(SelectCond01 And SelectCond02 And SelectCond03, True, False)
                flg2 = IIf(SelectCond01 And SelectCond02 And SelectCond051, True, False)
                Return IIf(flg1 Or flg2, True, False)

            Case 1, 2
                'フォームL,L
                flg1 = IIf(SelectCond01 And SelectCond04 And SelectCond03, True, False)
                flg2 = IIf(SelectCond01 And SelectCond04 And SelectCond02 And SelectCond051, True, False)
                Return IIf(flg1 Or flg2, True, False)

            Case 3
                'フォームV
                flg1 = IIf(SelectCond01 And SelectCond02 And SelectCond04, True, False)
                Return IIf(flg1, True, False)

            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Returns one entry per BeltList item of the form, in stored order, each pairing its mm length
    ''' with its name; an empty list gives an empty result.
    ''' </summary>
    Public Overrides Function GetStdBeltNames(SpecID As Integer, FormID As String, Optional flgMmIn As String = "2") As List(Of StdBeltNames)
        '使用可能な標準長さリスト作成

        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms(FormID)
        Dim beltList As List(Of BeltList) = beltForm.BeltList

        '標準品リストに登録
        Dim rtnList As New List(Of StdBeltNames)
        For Each mst In beltList
            Dim StdBeltNames As New StdBeltNames

            StdBeltNames.StdBeltLength = mst.mm
            ' This call dispatches to the override below, so form 4 entries get the 10X format.
            StdBeltNames.StdBeltName = MakeStdBeltName(SpecID, FormID, mst)

            '標準長さリストに登録
            rtnList.Add(StdBeltNames)
        Next

        Return rtnList
    End Function

    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim StdBeltName As String = ""

        Dim strLen As String

        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms(FormID)
        Dim formName As String = beltForm.Name

        ' Built for every form but used only by form 4; it takes the stored inch value as is, with
        ' no fallback from mm.
        strLen = Len.mm & "Li" & " " & formName & "-" & Len.inch

        Select Case FormID
            ' Example: 1000 mm, 39 inches and form name N give 10X1000Li N-39.
            Case 4
                '10XE, 10XEP...
                StdBeltName = "10X" & strLen

            Case Else
                StdBeltName = MyBase.MakeStdBeltName(SpecID, FormID, Len)

        End Select

        Return StdBeltName
    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_TRIPLEX.png"
    End Function


End Class
