' Helpers that let tests drive the WinForms V-belt tool without a user. Tests run one at a time,
' which matters because Open writes config and the V_Belt.Main objects that all tests share.
' Master.Open fills those objects as the tool's window does, and TwoPulleyInput then builds a
' drive on the shared Input. MessageCatcher and DialogDriver poll open forms on a timer, so they
' can close message boxes or act on a dialog while the calling code is blocked.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Closes every message box a call shows and keeps its text, so error paths run without a user.
''' </summary>
Public NotInheritable Class MessageCatcher
    Implements IDisposable

    ''' <summary>
    ''' Ticks run on the UI thread's message loop, including the loop a modal message box runs, so
    ''' the box can be closed while its caller waits.
    ''' </summary>
    Private ReadOnly _Timer As New Timer With {.Interval = 100}
    Public ReadOnly Texts As New List(Of String)

    Public Sub New()
        AddHandler _Timer.Tick, Sub(s, e)
                                    ' Copies OpenForms to a list first, since closing a form
                                    ' removes it from that collection during enumeration.
                                    For Each f As System.Windows.Forms.Form In New List(Of System.Windows.Forms.Form)(Application.OpenForms.Cast(Of System.Windows.Forms.Form)())
                                        If f.GetType().Name.Contains("MessageBox") Then
                                            ' Reads the box's text from a non-public msgbox_text
                                            ' field when the form type has one, otherwise uses the
                                            ' form caption.
                                            Dim fi = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                            Texts.Add(If(fi IsNot Nothing, CStr(fi.GetValue(f)), f.Text))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
        ' Polling starts here, so the catcher must exist before the call that shows a message.
        _Timer.Start()
    End Sub

    Public ReadOnly Property All() As String
        Get
            Return String.Join(vbLf, Texts)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Stop()
        _Timer.Dispose()
    End Sub
End Class

''' <summary>
''' Loads the master data and creates the shared objects as the tool's window does when it opens.
''' </summary>
Public Module Master

    ''' <summary>Folder of the test assembly, where the build copies Mst/ and Image/.</summary>
    Public ReadOnly Property Dir() As String
        Get
            Return Path.GetDirectoryName(GetType(Master).Assembly.Location)
        End Get
    End Property

    Public Sub Open(Optional ByVal area As String = "1", Optional ByVal standard As Integer = 0)
        config.UIArea = area
        config.UIStandard = standard
        config.UILanguage = "2"
        config.UILength = "1"
        config.UIForce = "1"
        config.Power = "1"
        ' This VBelt instance is the one handed to Calc below.
        V_Belt.Main.VBelt = New VBelt()
        V_Belt.Main.VBelt.GetMst(area, standard)
        V_Belt.Main.VFact = New VFact()
        V_Belt.Main.VFact.GetMst()
        V_Belt.Main.Calc = New Calc()
        V_Belt.Main.Calc.VBelt = V_Belt.Main.VBelt
        V_Belt.Main.Input = New Input()
        V_Belt.Main.Inputc = New Input()
        V_Belt.Main.Recommend = New Recommend()
        V_Belt.Main.Adjust = New Adjust()
        V_Belt.Main.Result = New Result()
        V_Belt.Main.ServiceFactor = New V_Belt.ServiceFactor()
        V_Belt.Main.PreparePrint = New GarneLor.PreparePrint()
    End Sub

    ''' <summary>A two-pulley drive: 100 mm at 1450 rpm driving 200 mm at 500 mm centres, 2.2 kW.</summary>
    Public Function TwoPulleyInput(Optional ByVal specId As Integer = 0, Optional ByVal formId As Integer = 0) As Input
        ' Uses the shared Input that Open created rather than a new one, so Open must run first.
        Dim input As Input = V_Belt.Main.Input
        input.AreaID = CInt(config.UIArea)
        input.SpecID = specId
        input.FormID = formId
        input.Rotation = 0
        input.SF = 1.2
        input.PowerUnit = 1
        input.InputMode = 0
        input.AddLayout(New Layout With {.No = 1, .Xcoord = 0, .Ycoord = 0, .InOut = 0, .PulleyDia = 100})
        input.AddLayout(New Layout With {.No = 2, .Xcoord = 500, .Ycoord = 0, .InOut = 0, .PulleyDia = 200})
        input.AddDrive(New GarneLor.Drive With {.Cond = 1, .Rpm = 1450})
        input.AddTransPower(0, 1)
        input.AddTransPower(2.2, 1)
        input.AddLoadList(New GarneLor.Load With {.No = 1, .LoadChk = 1})
        input.AddLoadList(New GarneLor.Load With {.No = 2, .LoadChk = 1})
        Return input
    End Function

End Module

''' <summary>
''' Runs an action on the first shown form of type T, as a user would in a modal dialog.
''' </summary>
Public NotInheritable Class DialogDriver(Of T As System.Windows.Forms.Form)
    Implements IDisposable

    Private ReadOnly _Timer As New Timer With {.Interval = 50}
    Public Done As Boolean

    Public Sub New(ByVal action As Action(Of T))
        AddHandler _Timer.Tick, Sub(s, e)
                                    For Each f As T In Application.OpenForms.OfType(Of T)().ToList()
                                        ' Done is set before the action runs, so the action fires
                                        ' at most once even if a later tick arrives while it is
                                        ' still running, for example inside a nested modal loop.
                                        If f.Visible AndAlso Not Done Then
                                            Done = True
                                            action(f)
                                        End If
                                    Next
                                End Sub
        _Timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Stop()
        _Timer.Dispose()
    End Sub
End Class
