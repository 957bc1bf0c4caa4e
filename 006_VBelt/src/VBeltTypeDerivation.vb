' Defines the belt types as subclasses of V_Belt.VBelt. Each is built from a dictionary of Spec
' keyed by spec ID and stores it in the inherited _BeltSpecs field, which later lookups by SpecID
' and FormID read. So the constructor has to run before any calculation or naming. Every class
' overrides IsSelectCond to combine the five inherited checks IsSelectCond01 to 05 differently for
' each FormID, and returns its own image file name. Only Standard and Red override CalcAKW. The
' others override the naming methods, or neither.
Imports ClassLibrary
Public Class Standard
    Inherits V_Belt.VBelt
    ''' <summary>
    ''' Keeps a reference to the caller's dictionary rather than a copy, so later changes the caller
    ''' makes to it show up in every lookup this object makes.
    ''' </summary>
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' With v = PitchDia * Rpm, the result is v * (K1 * v^-0.09 - K2 / PitchDia - K3 * v^2), using
    ''' the K factors of the chosen form. For example, PitchDia 100 and Rpm 1000 give v = 100000 and
    ''' v^-0.09 ≈ 0.355. A zero PitchDia or Rpm makes the Double terms go to Infinity or NaN instead
    ''' of raising an error.
    ''' </summary>
    Public Overrides Function CalcAKW(ByVal bean As VBeltBean, ByVal PitchDia As Double, ByVal Rpm As Double) As Double
        ' Item throws KeyNotFoundException when either the spec ID or the form ID is missing from
        ' the dictionaries.
        Dim K = _BeltSpecs.Item(bean.SpecID).Forms.Item(bean.FormID)
        CalcAKW = PitchDia * Rpm * (K.Kfact.K1 * (PitchDia * Rpm) ^ (-0.09) - K.Kfact.K2 / PitchDia - K.Kfact.K3 * (PitchDia * Rpm) ^ 2.0)
    End Function

    ''' <summary>
    ''' All five checks are evaluated up front for every call, whichever FormID is given, so each of
    ''' them must cope with any bean passed in.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        ' Forms 1 to 4 pass when cond01 and cond04 both hold together with either cond03 or both
        ' cond02 and cond05. For example, cond03 False and cond02, cond05 True still passes
        ' through pattern2. Form 5 needs cond01, cond02 and cond04, and any other form ID is
        ' rejected.
        Select Case Bean.FormID
                Case 1, 2, 3, 4
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    ' IIf returns Object, so retchk3 is an Object holding a Boolean, and it is
                    ' converted back to Boolean on return.
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 5
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function
    ''' <summary>
    ''' Standard and Sgc return the same image name.
    ''' </summary>
    Public Overrides Function GetBeltImage() As String
        Return "BELT_CLASSICAL.png"
    End Function
End Class
Public Class Red
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' Form 6 uses the same curve as Standard. Every other form drops the v^-0.09 factor on K1 and
    ''' subtracts K4 * log10(v) instead, with v = PitchDia * Rpm.
    ''' </summary>
    Public Overrides Function CalcAKW(ByVal bean As VBeltBean, ByVal PitchDia As Double, ByVal Rpm As Double) As Double
        Dim K = _BeltSpecs.Item(bean.SpecID).Forms.Item(bean.FormID)
        If bean.FormID = 6 Then
            CalcAKW = PitchDia * Rpm * (K.Kfact.K1 * (PitchDia * Rpm) ^ (-0.09) - K.Kfact.K2 / PitchDia - K.Kfact.K3 * (PitchDia * Rpm) ^ 2.0)
        Else
            ' For v = 100000, log10 gives 5, so 5 * K4 is subtracted inside the bracket. A zero v
            ' gives log10 of negative infinity, so the result is no longer a finite number.
            CalcAKW = PitchDia * Rpm * (K.Kfact.K1 - K.Kfact.K2 / PitchDia - K.Kfact.K3 * (PitchDia * Rpm) ^ 2.0 - K.Kfact.K4 * Math.Log10((PitchDia * Rpm)))
        End If
    End Function

    ''' <summary>
    ''' Same rules as Standard, plus form 6, which passes only when cond01, cond02 and cond03 all
    ''' hold. cond04 plays no part for that form.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 6
                    Return IIf(cond01 And cond02 And cond03, True, False)
                Case 1, 2, 3, 4
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 5
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function
    Public Overrides Function GetBeltImage() As String
        Return "BELT_RED.png"
    End Function
End Class

''' <summary>
''' CalcAKW is not overridden here, so the base class's calculation applies. Selection follows the
''' same rules as Red, including form 6.
''' </summary>
Public Class Sgc
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' Form 6 needs cond01, cond02 and cond03. Forms 1 to 4 need cond01 and cond04 plus either
    ''' cond03 or cond02 with cond05. Form 5 needs cond01, cond02 and cond04.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 6
                    Return IIf(cond01 And cond02 And cond03, True, False)
                Case 1, 2, 3, 4
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 5
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function
    Public Overrides Function GetBeltImage() As String
        Return "BELT_CLASSICAL.png"
    End Function
End Class

''' <summary>
''' Sgi overrides both GetStdBeltNames and MakeStdBeltName, and its selection rules match Sgc.
''' </summary>
Public Class Sgi
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 6
                    Return IIf(cond01 And cond02 And cond03, True, False)
                Case 1, 2, 3, 4
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 5
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function

    ''' <summary>
    ''' Produces one entry per BeltList row of the chosen form, in list order, pairing the row's mm
    ''' length with the name built by this class's MakeStdBeltName. A form with an empty BeltList
    ''' gives an empty list.
    ''' </summary>
    Public Overrides Function GetStdBeltNames(SpecID As Integer, FormID As String, Optional flgMmIn As String = "2") As System.Collections.Generic.List(Of StdBeltNames)
        ' Reads the spec through the base class's default indexer rather than _BeltSpecs directly.
        Dim beltSpec As Spec = Me(SpecID)
        ' FormID arrives as a String, so CInt must convert it to the integer key. A non-numeric
        ' value throws InvalidCastException before any list is built.
        Dim beltForm As Form = CType(beltSpec.Forms.Item(CInt(FormID)), Form)
        Dim l As List(Of BeltList) = beltForm.BeltList
        Dim l1 As List(Of StdBeltNames) = New List(Of StdBeltNames)
        For Each t As BeltList In l
            Dim bean As New StdBeltNames
            bean.StdBeltLength = t.mm
            bean.StdBeltName = MakeStdBeltName(SpecID, FormID, t)
            l1.Add(bean)
        Next
        Return l1
    End Function
    ''' <summary>
    ''' Builds "&lt;prefix&gt;&lt;mm&gt;Li &lt;form name&gt;-&lt;inch&gt;" from the belt row. For
    ''' example, FormID "1" with mm 1000, inch 39 and form name N gives "13X1000Li N-39".
    ''' </summary>
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        Dim beltSpec As Spec = Me(SpecID)
        ' The form lookup runs before the Select, so an unknown form ID throws here rather than
        ' falling through to the empty default.
        Dim beltForm As Form = beltSpec.Forms.Item(CInt(FormID))
        Dim formName = beltForm.Name
        Dim str1 = Len.mm & "Li " & formName & "-" & Len.inch

        ' FormID is a String compared with numeric Case values, so VB converts it to a number for
        ' each comparison, and "6" matches Case 6. Forms 1 to 6 each get a fixed prefix, and any
        ' other numeric form leaves the name as an empty string.
        Select Case FormID
            Case 6
                RetMakeStdBeltName = "10X" & str1
            Case 1
                RetMakeStdBeltName = "13X" & str1
            Case 2
                RetMakeStdBeltName = "17X" & str1
            Case 3
                RetMakeStdBeltName = "22X" & str1
            Case 4
                RetMakeStdBeltName = "32X" & str1
            Case 5
                RetMakeStdBeltName = "40X" & str1
        End Select

        Return RetMakeStdBeltName
    End Function

    ''' <summary>
    ''' Sgi and Sgu share this image.
    ''' </summary>
    Public Overrides Function GetBeltImage() As String
        Return "BELT_SGI_SGU.png"
    End Function
End Class

Public Class Sgu
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub

    ''' <summary>
    ''' Sgu has no form 6 branch, so form 6 falls to Case Else and is never selectable here.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 1, 2, 3, 4
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 5
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_SGI_SGU.png"
    End Function
End Class

Public Class Narrow
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' Form 1 does not use cond04 at all. It passes with cond01 and cond02 plus either cond03 or
    ''' cond05.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        ' Forms 2 and 3 follow the cond01 and cond04 rule, which also needs cond03 or cond02 with
        ' cond05. Form 4 needs cond01, cond02 and cond04, and form 5 or higher is rejected.
        Select Case Bean.FormID
                Case 1
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond02 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond02 And cond05, True, False)
                    Dim retchk = IIf(pattern1 Or pattern2, True, False)
                    Return retchk
                Case 2, 3
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 4
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function

    ''' <summary>
    ''' Concatenates the form name, the mm length and "Lw" with no separators. For example, form
    ''' name N with mm 1250 gives "N1250Lw". The inch value and flgMmIn play no part.
    ''' </summary>
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms.Item(CInt(FormID))
        Dim formName = beltForm.Name
        ' Only forms 1 to 4 get a name. Any other form that exists in the dictionary yields an
        ' empty string.
        Select Case FormID
            Case 1, 2, 3, 4
                RetMakeStdBeltName = formName & Len.mm & "Lw"
        End Select
        Return RetMakeStdBeltName
    End Function

    Public Overrides Function GetBeltImage() As String
        Return "BELT_NARROW.png"
    End Function
End Class

''' <summary>
''' Selection rules and naming are identical to Narrow. Only the image differs.
''' </summary>
Public Class MaxstarPower
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' Form 1 ignores cond04. Forms 2 and 3 require cond04, and form 4 requires cond01, cond02 and
    ''' cond04.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 1
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond02 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond02 And cond05, True, False)
                    Dim retchk = IIf(pattern1 Or pattern2, True, False)
                    Return retchk
                Case 2, 3
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 4
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function
    ''' <summary>
    ''' Same layout as Narrow, form name then mm then "Lw". For example, mm 2000 with form name N
    ''' gives "N2000Lw".
    ''' </summary>
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms.Item(CInt(FormID))
        Dim formName = beltForm.Name
        Select Case FormID
            Case 1, 2, 3, 4
                RetMakeStdBeltName = formName & Len.mm & "Lw"
        End Select
        Return RetMakeStdBeltName
    End Function
    Public Overrides Function GetBeltImage() As String
        Return "BELT_MAXSTAR_RED.png"
    End Function
End Class

''' <summary>
''' Selection rules and naming match Narrow and MaxstarPower.
''' </summary>
Public Class NarrowCog
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)
        Select Case Bean.FormID
                Case 1
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond02 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond02 And cond05, True, False)
                    Dim retchk = IIf(pattern1 Or pattern2, True, False)
                    Return retchk
                Case 2, 3
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 4
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        Dim beltSpec As Spec = Me(SpecID)
        Dim beltForm As Form = beltSpec.Forms.Item(CInt(FormID))
        Dim formName = beltForm.Name
        Select Case FormID
            Case 1, 2, 3, 4
                RetMakeStdBeltName = formName & Len.mm & "Lw"
        End Select
        ' Assigning to the function name instead of using Return gives the same result, because
        ' nothing runs after it.
        MakeStdBeltName = RetMakeStdBeltName
    End Function
    Public Overrides Function GetBeltImage() As String
        Return "BELT_NARROW_COG.png"
    End Function
End Class

Public Class MaxstarWedge
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' The form numbering is shifted compared with Narrow. Form 1 uses the cond01 and cond02 rule
    ''' with cond03 or cond05. Form 2 uses the cond01 and cond04 rule. Form 3 needs cond01, cond02
    ''' and cond04, and form 4 or higher is rejected.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 1
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond02 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond02 And cond05, True, False)
                    Dim retchk = IIf(pattern1 Or pattern2, True, False)
                    Return retchk
                Case 2
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 3
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select

    End Function
    ''' <summary>
    ''' Builds "&lt;form name&gt;-&lt;inch × 10&gt;" for any form present in the dictionary, since
    ''' FormID is not filtered. For example, inch 40 gives "N-400" and inch 40.5 gives "N-405".
    ''' </summary>
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        ' A stored inch of zero means the length comes from config.ToInch applied to the mm value
        ' instead.
        Dim inch1 As Double = IIf(Len.inch = 0, config.ToInch(Len.mm), Len.inch)
        Dim formName = Me(SpecID).Forms.Item(CInt(FormID)).Name
        ' ToString follows the current culture, so a product that is still fractional after
        ' multiplying by 10 is printed with that culture's decimal separator.
        RetMakeStdBeltName = formName & "-" & (inch1 * 10).ToString
        Return RetMakeStdBeltName
    End Function
    Public Overrides Function GetBeltImage() As String
        Return "BELT_MAXSTAR_WED.png"
    End Function
End Class

''' <summary>
''' Only two forms are selectable, and naming works the same way as MaxstarWedge.
''' </summary>
Public Class SuperWedge2
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' Form 1 needs cond01 and cond04 plus either cond03 or both cond02 and cond05. Form 2 needs
    ''' cond01, cond02 and cond04, and every other form is rejected.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)

        Select Case Bean.FormID
                Case 1
                    Dim pattern1, pattern2 As Boolean
                    pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                    pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                    Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                    Return retchk3
                Case 2
                    Return IIf(cond01 And cond02 And cond04, True, False)
                Case Else
                    Return False
            End Select
    End Function
    ''' <summary>
    ''' The inch value falls back to config.ToInch(mm) when the stored inch is zero, and the result
    ''' is formatted as "&lt;form name&gt;-&lt;inch × 10&gt;".
    ''' </summary>
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        Dim inch1 As Double = IIf(Len.inch = 0, config.ToInch(Len.mm), Len.inch)
        Dim formName = Me(SpecID).Forms.Item(CInt(FormID)).Name
        RetMakeStdBeltName = formName & "-" & (inch1 * 10).ToString
        Return RetMakeStdBeltName
    End Function
    Public Overrides Function GetBeltImage() As String
        Return "BELT_SUPER_WED2.png"
    End Function
End Class

''' <summary>
''' Only forms 1 and 2 are selectable, and naming matches MaxstarWedge.
''' </summary>
Public Class Supreme
    Inherits V_Belt.VBelt
    Sub New(mst As Dictionary(Of Integer, Spec))
        _BeltSpecs = mst
    End Sub
    ''' <summary>
    ''' Form 1 passes on cond01 and cond02 with cond03 or cond05. Form 2 passes on cond01 and cond04
    ''' with cond03 or with cond02 and cond05. Unlike the other classes, there is no branch needing
    ''' only cond01, cond02 and cond04.
    ''' </summary>
    Public Overrides Function IsSelectCond(Bean As SelectCondBean) As Boolean
        Dim cond01 = IsSelectCond01(Bean)
        Dim cond02 = IsSelectCond02(Bean)
        Dim cond03 = IsSelectCond03(Bean)
        Dim cond04 = IsSelectCond04(Bean)
        Dim cond05 = IsSelectCond05(Bean)
        Select Case Bean.FormID
            Case 1
                Dim pattern1, pattern2 As Boolean
                pattern1 = IIf(cond01 And cond02 And cond03, True, False)
                pattern2 = IIf(cond01 And cond02 And cond05, True, False)
                Dim retchk = IIf(pattern1 Or pattern2, True, False)
                Return retchk
            Case 2
                Dim pattern1, pattern2 As Boolean
                pattern1 = IIf(cond01 And cond04 And cond03, True, False)
                pattern2 = IIf(cond01 And cond04 And cond02 And cond05, True, False)
                Dim retchk3 = IIf(pattern1 Or pattern2, True, False)
                Return retchk3
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' An inch value of zero triggers the mm conversion, and the name is formatted as "&lt;form
    ''' name&gt;-&lt;inch × 10&gt;". The form lookup throws for an unknown SpecID or FormID.
    ''' </summary>
    Public Overrides Function MakeStdBeltName(SpecID As Integer, FormID As String, ByVal Len As BeltList, Optional flgMmIn As String = "2") As String
        Dim RetMakeStdBeltName As String = ""
        Dim inch1 As Double = IIf(Len.inch = 0, config.ToInch(Len.mm), Len.inch)
        Dim formName = Me(SpecID).Forms.Item(CInt(FormID)).Name
        RetMakeStdBeltName = formName & "-" & (inch1 * 10).ToString
        Return RetMakeStdBeltName
    End Function
    ''' <summary>
    ''' Each class returns a fixed image file name, which callers resolve on their own.
    ''' </summary>
    Public Overrides Function GetBeltImage() As String
        Return "BELT_SUPREME.png"
    End Function
End Class
