' Drives the program's start menu through its private handlers to check how it reads and checks
' the application and user settings, fills its choices on a first run or from saved values,
' enables regions and standards by belt program, and on Start saves the choice, opens the chosen
' tool and then either shows itself again or ends as the tool's IsShow asks. The handlers are
' reached by reflection through Run, and each test writes its settings straight into the shared
' settings object before the form is made.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports BeltDesignProgram
Imports Settings = BeltDesignProgram.My.MySettings

''' <summary>
''' The menu's jobs through frmMenu's own handlers. My.Settings and ClassLibrary.config are
''' process-wide, so every test reloads the settings first.
''' </summary>
Public Class FrmMenuTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this drops whatever earlier tests wrote into
    ''' the settings without saving.
    ''' </summary>
    Public Sub New()
        Settings.Default.Reload()
    End Sub

    ''' <summary>
    ''' Invokes a non-public instance method by name and rethrows the inner exception with its own
    ''' stack, so Assert.Throws sees the handler's exception type instead of
    ''' TargetInvocationException.
    ''' </summary>
    Private Shared Sub Run(f As frmMenu, name As String, ParamArray args() As Object)
        Try
            GetType(frmMenu).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
        Catch ex As TargetInvocationException
            ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the six saved user choices under test; the print language and size get fixed values.
    ''' </summary>
    Private Shared Sub SetUser(language As String, length As String, force As String, area As String,
                               standard As String, program As String)
        Settings.Default("UILanguage") = language
        Settings.Default("UILength") = length
        Settings.Default("UIForce") = force
        Settings.Default("UIArea") = area
        Settings.Default("UIStandard") = standard
        Settings.Default("UIBeltDesignProgram") = program
        Settings.Default("PrintLanguage") = "2"
        Settings.Default("PrintSize") = "2"
    End Sub

    <Fact>
    Public Sub ChkAppConfig_StoresValidValues()
        ' UserType 2 with OutUserType 1 is accepted; the theory below shows that either one
        ' changed alone is reported as OutUserType.
        Settings.Default("UserType") = "2"
        Settings.Default("OutUserType") = "1"
        Using f As New frmMenu()
            Run(f, "chkAppConfig")
        End Using
        ' The values come from the config file beside the program's assembly.
        Assert.Equal("1", AppConfig.OS_Type)
        Assert.Equal("3.1", AppConfig.Version_TGi)
        Assert.Equal("1", AppConfig.OutUserType)
    End Sub

    <Theory>
    <InlineData("OS_Type", "", "OS_Type", False)>
    <InlineData("Version_V", "", "Version_V", False)>
    <InlineData("OS_Type", "3", "OS_Type", True)>
    <InlineData("UserType", "2", "OutUserType", True)>
    <InlineData("OutUserType", "1", "OutUserType", True)>
    Public Sub ChkAppConfig_NamesTheFaultyItem(key As String, value As String, item As String, invalid As Boolean)
        Settings.Default(key) = value
        Using f As New frmMenu()
            ' An out-of-range value names the item and the config file; an empty one throws
            ' ValueNothingException naming the item.
            If invalid Then
                Dim ex = Assert.Throws(Of InvaildDataException)(Sub() Run(f, "chkAppConfig"))
                Assert.Equal(item, ex.ItemNM)
                Assert.Equal("BeltDesignProgram.exe.config", ex.FileNM)
            Else
                Dim ex = Assert.Throws(Of ValueNothingException)(Sub() Run(f, "chkAppConfig"))
                Assert.Equal(item, ex.ItemNM)
            End If
        End Using
    End Sub

    <Fact>
    Public Sub ChkAppConfig_MissingConfigFile()
        ' The config file sits beside the assembly; it is moved away for the test and moved back
        ' in Finally so later tests still find it.
        Dim path As String = GetType(frmMenu).Assembly.Location & ".config"
        File.Move(path, path & ".away")
        Try
            Using f As New frmMenu()
                Assert.Throws(Of NotExistsException)(Sub() Run(f, "chkAppConfig"))
            End Using
        Finally
            File.Move(path & ".away", path)
        End Try
    End Sub

    <Fact>
    Public Sub ChkUserConfig_FirstRunDefaultsFollowOsType()
        ' On a first run, with no saved choice, OS_Type 2 gives English, millimetres, newtons and
        ' Japan, with JIS first among the other standards.
        AppConfig.OS_Type = "2"
        Using f As New frmMenu()
            Run(f, "chkUserConfig")
            Assert.True(f.optEnglish.Checked)
            Assert.True(f.optMM.Checked)
            Assert.True(f.optN.Checked)
            Assert.True(f.optJapan.Checked)
            Assert.Equal(New Object() {"JIS", "DIN", "ARPM"}, f.cboOther.Items.Cast(Of Object).ToArray())
            Assert.Equal("JIS", f.cboOther.SelectedItem)
        End Using
        Assert.Equal("2", config.UILanguage)
        Assert.Equal("2", config.PrintLanguage)
        Assert.Equal("1", config.UIBeltDesinProgram)
        ' Closed without Start, the settings are saved at exit; the next start restores the same defaults.
        Settings.Default.Save()
        Try
            Settings.Default.Reload()
            Using f As New frmMenu()
                Run(f, "chkUserConfig")
                Assert.True(f.optEnglish.Checked)
                Assert.Equal("JIS", f.cboOther.SelectedItem)
            End Using
            Assert.Equal("2", config.PrintLanguage)
            Assert.Equal("1", config.UIBeltDesinProgram)
        Finally
            ' Mono's settings provider writes it under a folder named after this test assembly.
            For Each d In Directory.GetDirectories(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)).SelectMany(Function(c) Directory.GetDirectories(c, "BeltDesignProgram.Tests_*"))
                File.Delete(Path.Combine(d, "user.config"))
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ChkUserConfig_RestoresSavedChoiceAndRibMovesOtherToJapan()
        ' English, inch, pound, area 4 with standard 1, and program 3, which checks optRBelt.
        SetUser("2", "2", "2", "4", "1", "3")
        Using f As New frmMenu()
            Run(f, "chkUserConfig")
            Assert.True(f.optEnglish.Checked)
            Assert.True(f.optINCH.Checked)
            Assert.True(f.optLB.Checked)
            Assert.True(f.optRBelt.Checked)
            ' With this program the other-region option is disabled and Japan is shown, while
            ' config keeps area 4; standard 1 shows as the second entry, DIN.
            Assert.False(f.optOther.Enabled)
            Assert.True(f.optJapan.Checked)
            Assert.Equal("DIN", f.cboOther.SelectedItem)
        End Using
        Assert.Equal("4", config.UIArea)
        Assert.Equal("in", config.Unit1)
    End Sub

    <Fact>
    Public Sub ChkUserConfig_RejectsSavedValueOutOfRangeOrEmpty()
        ' Area 5 is outside the accepted codes and is reported against user.config.
        SetUser("1", "1", "1", "5", "0", "1")
        Using f As New frmMenu()
            Dim ex = Assert.Throws(Of InvaildDataException)(Sub() Run(f, "chkUserConfig"))
            Assert.Equal("user.config", ex.FileNM)
            Assert.Equal("UIArea", ex.ItemNM)
        End Using
        ' A saved empty value is not a first run.
        SetUser("", "9", "1", "1", "0", "1")
        Using f As New frmMenu()
            Assert.Equal("UILanguage", Assert.Throws(Of ValueNothingException)(Sub() Run(f, "chkUserConfig")).ItemNM)
        End Using
    End Sub

    <Fact>
    Public Sub FlatBelt_DisablesEuropeAndUsaAndLeavesOnlyBlankStandard()
        Using f As New frmMenu()
            ' Europe is checked first to show that the FS belt moves the choice to Japan when it
            ' disables Europe and the USA.
            f.optEurope.Checked = True
            Run(f, "optBeltDesignProgram_Click", f.optFSBelt, EventArgs.Empty)
            Assert.False(f.optEurope.Enabled)
            Assert.False(f.optUSA.Enabled)
            Assert.True(f.optJapan.Checked)
            Assert.Equal(New Object() {""}, f.cboOther.Items.Cast(Of Object).ToArray())
            ' Switching to GarneLor enables Europe again and brings back four standard entries.
            Run(f, "optBeltDesignProgram_Click", f.optGarneLor, EventArgs.Empty)
            Assert.True(f.optEurope.Enabled)
            Assert.Equal(4, f.cboOther.Items.Count)
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Start_StoresChoiceOpensToolAndReturnsAsToolAsks(showAgain As Boolean)
        Dim f As New frmMenu()
        Dim tool As Form = Nothing
        f.optFSBelt.Checked = True
        f.optINCH.Checked = True
        f.optUSA.Checked = True
        ' Next_Click returns only after the tool closes, so this timer, ticking inside the running
        ' message loop, finds the tool window, sets what the tool would set and closes it.
        Dim t As New Timer() With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms
                                   If o IsNot f Then tool = o
                               Next
                               If tool Is Nothing Then Return
                               t.Stop()
                               ' IsShow decides whether the menu shows again; the print language
                               ' set here must reach the saved settings.
                               config.BeltDesignConfig.IsShow = showAgain
                               config.PrintLanguage = "2"
                               tool.Close()
                           End Sub
        t.Start()
        Run(f, "Next_Click", f.btnStart, EventArgs.Empty)
        Assert.Equal("FSBelt.frmMenuSelect", tool.GetType().FullName)
        ' Start saved program code 4, length code 2 and area 3, plus the print language the tool
        ' set while it was open.
        Assert.Equal("4", Settings.Default("UIBeltDesignProgram"))
        Assert.Equal("2", Settings.Default("UILength"))
        Assert.Equal("3", Settings.Default("UIArea"))
        Assert.Equal("2", Settings.Default("PrintLanguage"))
        ' Asked to show again, the menu stays and the tool is disposed; otherwise the menu is
        ' disposed and the tool is not.
        Assert.Equal(showAgain, f.Visible)
        Assert.Equal(showAgain, tool.IsDisposed)
        Assert.Equal(Not showAgain, f.IsDisposed)
        f.Dispose()
    End Sub

End Class
