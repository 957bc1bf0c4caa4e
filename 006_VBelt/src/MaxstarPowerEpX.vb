' Builds standard names for this belt in a format chosen by form, and gives its picture file.
' Forms 1 and 2 use tenths of an inch, forms 3 to 6 the mm length followed by Lw, and forms 7 to 9
' the plain inch value; any other form gets an empty string.
Imports ClassLibrary
Public Class MaxstarPowerEpX
    Inherits VBelt
    Public Sub New(ByVal mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub

    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim StdBeltName As String = ""

        Dim inchval As Double = IIf(Len.inch = 0, config.ToInch(Len.mm), Len.inch)

        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms(FormID)
        Dim formName As String = beltForm.Name

        Select Case FormID
            Case 1, 2
                StdBeltName = formName & "-" & (inchval * 10).ToString

            Case 3, 4, 5, 6
                'Lw
                StdBeltName = formName & Len.mm & "Lw"

            Case 7, 8, 9
                ' Here 42.5 inches gives name-42.5, whereas forms 1 and 2 give name-425.
                StdBeltName = formName & "-" & inchval.ToString

        End Select

        Return StdBeltName
    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_MAXSTAR_EPX.png"
    End Function
End Class
