' Edits the service factor choices and shows their total as they change. Load fills the machine
' list from whichever UseMachine resources exist between 01 and 50, fills the four applications
' and sets every control from Main.ServiceFactor. Every change of a choice runs ShowTotal, which
' builds a fresh ServiceFactor through Choices and lets Main.VFact.GetSF compute its total.
' Choosing a machine only sets the application from that machine's class. OK stores the fresh
' object in Main.ServiceFactor and Cancel leaves it unchanged; the chosen machine is not part of
' that object, so the machine list opens with nothing selected.
Imports V_Belt.My.Resources

''' <summary>
''' Service factor: the use machine's load class, driving unit, running time, use environments and
''' idlers that VFact.GetSF, FileIO and PrintForm read from Main.ServiceFactor.
''' </summary>
Public Class frmServiceFactor

    ''' <summary>Machine numbers of the UseMachine resources (there is no 34).</summary>
    Private ReadOnly _Machines As New List(Of Integer)

    Private Sub frmServiceFactor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text = ResourceNames1.ServiceFactor
        lblUseMachine.Text = ResourceNames1.lblUseMachine
        lblApplication.Text = ResourceNames1.lblApplication
        grpDrivingUnit.Text = ResourceNames1.grpDrivingUnit
        grpRunningTime.Text = ResourcePrint.RunningTime
        grpUseEnv.Text = ResourcePrint.UseEnv
        grpIdlers.Text = ResourceNames1.grpIdlers
        btnOK.Text = ResourceNames1.btnOK
        btnCancel.Text = ResourceNames1.btnCancel
        optDrivingUnit1.Text = ResourcePrint.DrivingUnit01
        optDrivingUnit2.Text = ResourcePrint.DrivingUnit02
        optRunningTime1.Text = ResourcePrint.RunningTime01
        optRunningTime2.Text = ResourcePrint.RunningTime02
        optRunningTime3.Text = ResourcePrint.RunningTime03
        chkUseEnv1.Text = ResourcePrint.UseEnv01
        chkUseEnv2.Text = ResourcePrint.UseEnv02
        chkUseEnv3.Text = ResourcePrint.UseEnv03
        chkUseEnv4.Text = ResourcePrint.UseEnv04
        chkUseEnv5.Text = ResourcePrint.UseEnv05
        lblIdler1.Text = ResourcePrint.Idler01
        lblIdler2.Text = ResourcePrint.Idler02
        lblIdler3.Text = ResourcePrint.Idler03
        lblIdler4.Text = ResourcePrint.Idler04
        cboUseMachine.Items.Clear()
        ' _Machines and the combo's items are cleared and filled together, so item i is always
        ' machine _Machines(i). If 1 to 33 all exist, index 33 holds machine 35.
        _Machines.Clear()
        For i As Integer = 1 To 50
            ' GetString gives Nothing for a missing name, which is how the gaps are skipped.
            Dim name As String = UseMachine.ResourceManager.GetString("UseMachine" & i.ToString("00"), UseMachine.Culture)
            If name IsNot Nothing Then
                _Machines.Add(i)
                cboUseMachine.Items.Add(name)
            End If
        Next
        cboApplication.Items.Clear()
        For i As Integer = 1 To 4
            ' Item index 0 to 3 stands for application 1 to 4.
            cboApplication.Items.Add(UseMachine.ResourceManager.GetString("Application" & i.ToString("00"), UseMachine.Culture))
        Next

        ' Setting the controls below fires Choice_Changed many times, each time computing a total
        ' from a half-set form; the ShowTotal at the end gives the final one.
        Dim sf As V_Belt.ServiceFactor = Main.ServiceFactor
        ' Application 0 gives -1 (no selection); a value above 4 makes the assignment throw.
        cboApplication.SelectedIndex = sf.Application - 1
        ' A value other than 1 or 2 leaves both unchecked, and Choices then stores 0.
        optDrivingUnit1.Checked = (sf.DrivingUnit = 1)
        optDrivingUnit2.Checked = (sf.DrivingUnit = 2)
        optRunningTime1.Checked = (sf.RunningTime = 1)
        optRunningTime2.Checked = (sf.RunningTime = 2)
        optRunningTime3.Checked = (sf.RunningTime = 3)
        Dim envs As CheckBox() = Environments()
        For i As Integer = 0 To envs.Length - 1
            ' The check box at position i stands for environment i + 1.
            envs(i).Checked = sf.UseEnvironments.Contains(i + 1)
        Next
        Dim nuds As NumericUpDown() = Idlers()
        For Each n As GarneLor.NumberOfIdlers In sf.GetNumberOfIdlers()
            ' Entries whose Idx is outside 1 to 4 are ignored; a Num outside the box's Minimum and
            ' Maximum makes the Value assignment throw.
            If n.Idx >= 1 AndAlso n.Idx <= nuds.Length Then
                nuds(n.Idx - 1).Value = n.Num
            End If
        Next
        ShowTotal()
    End Sub

    Private Function Environments() As CheckBox()
        Return New CheckBox() {chkUseEnv1, chkUseEnv2, chkUseEnv3, chkUseEnv4, chkUseEnv5}
    End Function

    Private Function Idlers() As NumericUpDown()
        Return New NumericUpDown() {nudIdler1, nudIdler2, nudIdler3, nudIdler4}
    End Function

    ''' <summary>A machine sets its load class (UseMachineC resources).</summary>
    Private Sub cboUseMachine_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboUseMachine.SelectedIndexChanged
        ' SelectedIndex is -1 after Items.Clear, so this skips the case of no selection.
        If cboUseMachine.SelectedIndex >= 0 Then
            ' The class is read from UseMachineC plus the machine number. In DialogTests index 20
            ' is machine 21, whose class 2 selects application index 1. A missing resource gives
            ' CInt of Nothing, which is 0, and so index -1.
            Dim cls As String = UseMachine.ResourceManager.GetString("UseMachineC" & _Machines(cboUseMachine.SelectedIndex).ToString("00"), UseMachine.Culture)
            cboApplication.SelectedIndex = CInt(cls) - 1
        End If
    End Sub

    Private Sub Choice_Changed(ByVal sender As Object, ByVal e As EventArgs) Handles cboApplication.SelectedIndexChanged,
        optDrivingUnit1.CheckedChanged, optDrivingUnit2.CheckedChanged, optRunningTime1.CheckedChanged, optRunningTime2.CheckedChanged,
        optRunningTime3.CheckedChanged, chkUseEnv1.CheckedChanged, chkUseEnv2.CheckedChanged, chkUseEnv3.CheckedChanged,
        chkUseEnv4.CheckedChanged, chkUseEnv5.CheckedChanged, nudIdler1.ValueChanged, nudIdler2.ValueChanged, nudIdler3.ValueChanged,
        nudIdler4.ValueChanged
        ' Setting cboApplication from the machine also lands here, so the total follows a machine
        ' choice too.
        ShowTotal()
    End Sub

    ''' <summary>The choices as a ServiceFactor, its TotalSF from VFact.GetSF.</summary>
    Public Function Choices() As V_Belt.ServiceFactor
        ' A new object on each call, so Main.ServiceFactor is not touched until Apply.
        Dim sf As New V_Belt.ServiceFactor()
        sf.Application = cboApplication.SelectedIndex + 1
        ' No option checked gives 0.
        sf.DrivingUnit = If(optDrivingUnit1.Checked, 1, If(optDrivingUnit2.Checked, 2, 0))
        sf.RunningTime = If(optRunningTime1.Checked, 1, If(optRunningTime2.Checked, 2, If(optRunningTime3.Checked, 3, 0)))
        Dim envs As CheckBox() = Environments()
        For i As Integer = 0 To envs.Length - 1
            If envs(i).Checked Then
                sf.UseEnvironments.Add(i + 1)
            End If
        Next
        Dim nuds As NumericUpDown() = Idlers()
        For i As Integer = 0 To nuds.Length - 1
            ' All four counts are set, zeros included.
            sf.SetNumberOfIdlers(New GarneLor.NumberOfIdlers With {.Idx = i + 1, .Num = CInt(nuds(i).Value)})
        Next
        ' GetSF gives 0 when a choice is missing, as FileAndFactorTests shows for a missing
        ' running time.
        sf.TotalSF = Main.VFact.GetSF(sf)
        Return sf
    End Function

    Private Sub ShowTotal()
        Dim sf As V_Belt.ServiceFactor = Choices()
        ' A total of 0 or less leaves the label empty; otherwise it shows one decimal, e.g. 1.7
        ' shows "SF = 1.7" and 12.34 shows "SF = 12.3".
        lblTotal.Text = If(sf.TotalSF > 0, "SF = " & sf.TotalSF.ToString("##0.0"), "")
    End Sub

    ''' <summary>
    ''' Stores the choices in Main.ServiceFactor; with a choice missing GetSF gives 0, which the next
    ''' calculation refuses (the sibling dialog checks nothing either).
    ''' </summary>
    Public Function Apply() As Boolean
        ' Stored even when the total is 0; there is no failing path, so Apply always gives True.
        Main.ServiceFactor = Choices()
        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If Apply() Then
            ' Setting DialogResult lets a caller of ShowDialog tell OK from Cancel.
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
