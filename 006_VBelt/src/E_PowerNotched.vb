''' <summary>
''' Lets this belt be chosen on forms 1 to 4 and names its picture file, and the constructor keeps
''' the given spec table in the inherited _BeltSpecs. IsSelectCond evaluates all five base-class
''' checks up front. For those forms it then requires 01 and 04 plus either 03, or 02 together with
''' 05, and any other FormID is rejected.
''' </summary>
Public Class E_PowerNotched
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
            Case 1, 2, 3, 4
                'フォームT,D,SP,R
                flg1 = IIf(SelectCond01 And SelectCond04 And SelectCond03, True, False)
                flg2 = IIf(SelectCond01 And SelectCond04 And SelectCond02 And SelectCond051, True, False)
                Return IIf(flg1 Or flg2, True, False)
            Case Else
                Return False
        End Select

    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_e-POWER_Notched.png"
    End Function
End Class
