''' <summary>
''' Builds standard names for this belt and gives its picture file. For FormID 1 or 2
''' MakeStdBeltName joins the form name, the mm length and Lw, so 1250 mm gives name1250Lw; any
''' other form yields an empty string.
''' </summary>
Public Class MaxstarPowerBluePlus
    Inherits VBelt
    Public Sub New(ByVal mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub

    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim StdBeltName As String = ""

        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms(FormID)
        Dim formName As String = beltForm.Name

        Select Case FormID
            Case 1, 2
                'Lw
                StdBeltName = formName & Len.mm & "Lw"
        End Select

        Return StdBeltName
    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_MAXSTAR_BLUEPLUS.png"
    End Function
End Class
