' Holds the selection rules, standard-name format and picture file for this belt, over the spec
' table the constructor places in the inherited _BeltSpecs. IsSelectCond computes all five
' base-class checks first and combines them per FormID, so each form has its own formula.
' MakeStdBeltName finds the form through the spec and appends the length in tenths of an inch.
Imports ClassLibrary
Public Class E_PowerWedge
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
            ' Form 1 never consults check 04: it needs 01 and 02, plus either 03 or 05.
            Case 1
                'フォームX
                flg1 = IIf(SelectCond01 And SelectCond02 And SelectCond03, True, False)
                flg2 = IIf(SelectCond01 And SelectCond02 And SelectCond051, True, False)
                Return IIf(flg1 Or flg2, True, False)
            Case 2
                'フォームWP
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

    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, Len As BeltList, Optional flgMmIn As String = "2") As String

        Dim StdBeltName As String = ""

        '標準長さ(inch)を求める
        Dim inchval As Double
        ' IIf evaluates both branches, so the mm conversion runs even when an inch value is
        ' stored; an inch value of 0 counts as missing and the converted mm length is used.
        inchval = IIf(Len.inch = 0, config.ToInch(Len.mm), Len.inch)

        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms(FormID)
        Dim formName As String = beltForm.Name

        ' For example, 42.5 inches gives the form name, a hyphen and 425.
        StdBeltName = formName & "-" & (inchval * 10).ToString

        Return StdBeltName
    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_e-POWER_WEDGE.png"
    End Function
End Class
