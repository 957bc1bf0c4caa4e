''' <summary>
''' Adjustment data with agriculture input and continuous-run flag; constructor sets Flg True.
''' </summary>
<Serializable()>
Public Class LCAdjust
    Inherits Adjust

#Region " プロパティー "
    '農業機械入力データ
    Public Property Agriculture() As Agriculture

    '連続実行フラグ
    Public Property MoveFlg() As Integer
#End Region

    Public Sub New()
        Me.Flg = True
    End Sub
End Class
