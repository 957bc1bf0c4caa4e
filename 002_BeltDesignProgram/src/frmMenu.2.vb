' Start-up menu form that validates the application and per-user configuration, restores the saved
' choices into its option buttons and combo, and launches the selected belt design program. On
' load, chkAppConfig must run before chkUserConfig, because the user-level defaults branch on
' AppConfig.OS_Type. Any configuration exception shows a message and ends the application. The
' belt-type click handler rebuilds the standard combo and enables or disables regions, and
' chkUserConfig replays it so the restored choice gets matching lists. On start, the choices are
' copied into config and My.Settings, the chosen program runs as a modal dialog, and
' config.BeltDesignConfig.IsShow decides whether this menu returns or is disposed.
Imports System.Configuration
Imports ClassLibrary
Imports ClassLibrary.Utils
Imports System.IO
Imports System.Reflection
Imports System
Public Class frmMenu
    ''' <summary>
    ''' Instance of AppConfig; the validation code in this class reads and writes AppConfig's
    ''' members through the type name, not through this field.
    ''' </summary>
    Public clsAppConf As New AppConfig
    ''' <summary>
    ''' Shared, so the helper is reachable without a form reference; it is created in the load
    ''' handler and is Nothing until then.
    ''' </summary>
    Public Shared Message As Message

    Private Sub frmMenu_load(sender As Object, e As EventArgs) Handles MyBase.Load
        Message = New Message()

        ' Common first line of every error message; each catch below appends its own resource
        ' text.
        Dim strMessage As String = My.Resources.ResourceMessage.MSG_001 & vbCrLf
        Try
            '構成ファイル読込
            chkAppConfig()
            ' Order matters: chkUserConfig reads AppConfig.OS_Type, which only chkAppConfig sets.
            chkUserConfig()
        Catch ex As ClassLibrary.NotExistsException

            ' Raised when BeltDesignProgram.exe.config is absent beside the executable, so only
            ' the file name is passed to the message.
            Message.MessageShow(strMessage & My.Resources.ResourceMessage.MSG_006, "BeltDesignProgram.exe.config")
            '強制終了
            Application.Exit()
        Catch ex As ClassLibrary.ValueNothingException

            ' Empty setting: the exception carries the file and key name so the message can point
            ' at the exact item.
            Message.MeaageShow(strMessage & My.Resources.ResourceMessage.MSG_002, ex.FileNM, ex.ItemNM)
            '強制終了
            Application.Exit()
        Catch ex As ClassLibrary.InvaildDataException

            ' Setting present but outside its allowed values, e.g. OS_Type "3".
            Message.MeaageShow(strMessage & My.Resources.ResourceMessage.MSG_003, ex.FileNM, ex.ItemNM)
            '強制終了
            Application.Exit()
        Catch ex As Exception

            ' Any other failure, such as an error opening the user configuration, cannot be tied
            ' to one file, so both file names are reported.
            Dim strItemNM As String

            strItemNM = My.Resources.ResourceMessage.MSG_005
            Dim strFileNM As String = "BeltDesignProgram.exe.config or user.config"
            Message.MessageShow(strMessage & strItemNM, strFileNM)
            Application.Exit()
        End Try
    End Sub

    Private Sub optOther_CheckedChanged(sender As Object, e As EventArgs) Handles optOther.CheckedChanged
        ' The standard combo only matters for the Other region; this also fires when chkUserConfig
        ' changes optOther.Checked during load.
        If optOther.Checked Then
            cboOther.Enabled = True
        Else
            cboOther.Enabled = False
        End If
    End Sub

    Private Sub Next_Click(sender As Object, e As EventArgs) Handles btnStart.Click

        ' Called before the child program runs; IsShow is read again after the dialog closes to
        ' decide whether this menu returns.
        config.BeltDesignConfig.InitIsShow()

        '-------------------------------------------
        ' 強制設定
        '-------------------------------------------
        If optJapanse.Checked Then
            '設計検討UI
            config.UILanguage = "1"
            ' Japanese gives UILanguage "1", ja-JP culture and a 9 point font; the English branch
            ' gives "2", en-US and 7 point, so anything not Japanese is treated as English.
            My.Application.ChangeUICulture("ja-JP")
            config.Font = New System.Drawing.Font("MS UI Gothic", 9)
        Else
            config.UILanguage = "2"
            My.Application.ChangeUICulture("en-US")
            config.Font = New System.Drawing.Font("MS UI Gothic", 7)
        End If

        ' Same two-state encoding as the language: millimetres is "1", otherwise "2".
        If optMM.Checked Then
            '設計検討UI
            config.UILength = "1"
        Else
            config.UILength = "2"
        End If

        ' Newtons is "1", otherwise "2".
        If optN.Checked Then
            '設計検討UI
            config.UIForce = "1"
        Else
            config.UIForce = "2"
        End If


        ' Regions map to "1" to "4", with Japan's "1" as the fallback when no region button is
        ' checked.
        If optJapan.Checked Then
            '選択項目
            '設計検討UI
            config.UIArea = "1"
        ElseIf optEurope.Checked Then
            config.UIArea = "2"
        ElseIf optUSA.Checked Then
            config.UIArea = "3"
        ElseIf optOther.Checked Then
            config.UIArea = "4"
        Else
            config.UIArea = "1"
        End If

        '設計検討UI
        Select Case cboOther.SelectedItem
            ' Chosen by the displayed text; the blank entry maps to None, which is the result for
            ' the FS belt list because it holds only the blank item.
            Case "JIS"
                config.UIStandard = cls_Standard.JIS
            Case "DIN"
                config.UIStandard = cls_Standard.DIN
            Case "ARPM"
                config.UIStandard = cls_Standard.ARPM
            Case ""
                config.UIStandard = cls_Standard.None
        End Select

        ' Separate Ifs; if none of these buttons is checked, the value set in chkUserConfig stays.
        If optVBelt.Checked = True Then
            config.UIBeltDesinProgram = clsBeltType.VBelt
        End If

        If optGarneLor.Checked = True Then
            config.UIBeltDesinProgram = clsBeltType.GarneLor
        End If

        If optRBelt.Checked = True Then
            config.UIBeltDesinProgram = clsBeltType.RBelt
        End If

        If optFSBelt.Checked = True Then
            config.UIBeltDesinProgram = clsBeltType.FSBelt
        End If
        'installer用処理開始
        '====================================================================================================
        '選択した項目をこれ以降デフォルト値としてユーザー設定ファイルに保存を行う()
        My.Settings("UILanguage") = config.UILanguage
        My.Settings("UILength") = config.UILength
        My.Settings("UIForce") = config.UIForce
        My.Settings("UIArea") = config.UIArea
        ' The standard and belt type are stored as text via ToString; chkUserConfig reads them
        ' back through ToInt.
        My.Settings("UIStandard") = config.UIStandard.ToString()
        My.Settings("UIBeltDesignProgram") = config.UIBeltDesinProgram.ToString()

        ' Declared as Object, so ShowDialog and Dispose below are resolved at run time on
        ' whichever form is created.
        Dim Objrect As Object   '警告回避のため変更
        If optVBelt.Checked Then
            Objrect = New V_Belt.Main
        ElseIf optGarneLor.Checked = True Then
            Objrect = New GarneLor.Main
        ElseIf optRBelt.Checked = True Then
            Objrect = New RIB_Belt.Main
        Else
            ' FS belt is the fallback when none of the other three buttons is checked.
            Objrect = New FSBelt.frmMenuSelect
        End If


        ' The menu is hidden while the chosen program runs; ShowDialog blocks until that form
        ' closes.
        Me.Hide()
        Objrect.ShowDialog()

        ' Print choices are saved only after the dialog closes, so values placed in config during
        ' the child program are the ones kept.
        My.Settings("PrintLanguage") = config.PrintLanguage
        My.Settings("PrintSize") = config.PrintSize

        ' If IsShow is set, the menu comes back and the child form is released; otherwise the menu
        ' disposes itself.
        If config.BeltDesignConfig.IsShow Then
            Me.Show()
            Objrect.Dispose()
        Else
            Dispose()
        End If

        'このコードがないと作業中のフォルダの削除ができず残ってしまう
        GC.Collect()

        '=========================================================================================
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs)
        Close()
    End Sub

    Private Sub chkAppConfig()

        Dim strKeyNM As String = ""

        ' The path is built from the executing assembly's folder, so the file must sit beside the
        ' program rather than in the working directory.
        Dim strFilePath As String

        '設定ファイルパスを取得
        strFilePath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) & "/BeltDesignProgram.exe.config"

        '設定ファイルが存在するか
        If File.Exists(strFilePath) = False Then
            ' Caught in the load handler as the missing-file case.
            Throw New NotExistsException()
        End If

        ' Values are held in locals and copied to AppConfig only after every check passes, so a
        ' failed check leaves AppConfig as it was.
        Dim strOS_Type As String
        Dim strVersion_TG As String
        Dim strVersion_V As String
        Dim strVersion_RIB As String
        Dim strVersion_FS As String
        Dim strURL_J As String
        Dim strURL_E As String
        Dim strAddress_J As String
        Dim strAddress_E As String
        Dim strDisclaimer_J As String
        Dim strDisclaimer_E As String
        Dim strUserType As String

        'OS種別
        strKeyNM = "OS_Type"
        strOS_Type = My.Settings(strKeyNM)
        ' A blank value raises ValueNothingException naming this file and key; most keys below
        ' repeat this pattern.
        If strOS_Type = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        ' Only "1" and "2" are accepted; the empty cases just let the value pass and anything else
        ' raises InvaildDataException.
        Select Case strOS_Type
            Case "1"
            Case "2"
            Case Else
                Throw New InvaildDataException("BeltDesignProgram.exe.config", strKeyNM)
        End Select
        'TGバージョン
        strKeyNM = "Version_TG"
        strVersion_TG = My.Settings(strKeyNM)
        If strVersion_TG = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        'Vのバージョン
        strKeyNM = "Version_V"
        strVersion_V = My.Settings(strKeyNM)
        ' Check.chkNull is given the value, key name and file name for its own test.
        Check.chkNull(strVersion_V, strKeyNM, "BeltDesignProgram.exe.config")

        'RIBのバージョン
        strKeyNM = "Version_RIB"
        strVersion_RIB = My.Settings(strKeyNM)
        Check.chkNull(strVersion_RIB, strKeyNM, "BeltDesignProgram.exe.config")

        'FSバージョン
        strKeyNM = "Version_FS"
        strVersion_FS = My.Settings(strKeyNM)
        If strVersion_FS = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '日本語リンク先
        strKeyNM = "URL_J"
        strURL_J = My.Settings(strKeyNM)
        If strURL_J = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '英語リンク先
        strKeyNM = "URL_E"
        strURL_E = My.Settings(strKeyNM)
        If strURL_E = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '日本語問い合わせアドレス
        strKeyNM = "Address_J"
        strAddress_J = My.Settings(strKeyNM)
        If strAddress_J = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '英語問い合わせアドレス
        strKeyNM = "Address_E"
        strAddress_E = My.Settings(strKeyNM)
        If strAddress_E = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '日本語免責事項
        strKeyNM = "Disclaimer_J"
        strDisclaimer_J = My.Settings(strKeyNM)
        If strDisclaimer_J = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '英語免責事項
        strKeyNM = "Disclaimer_E"
        strDisclaimer_E = My.Settings(strKeyNM)
        If strDisclaimer_E = "" Then
            Throw New ValueNothingException("BeltDesignProgram.exe.config", strKeyNM)
        End If

        '使用者タイプ
        strKeyNM = "UserType"
        strUserType = My.Settings(strKeyNM)
        Check.chkNull(strUserType, strKeyNM, "BeltDesignProgram.exe.config")

        ' UserType has the same allowed set as OS_Type.
        Select Case strUserType
            Case "1"
            Case "2"
            Case Else
                Throw New InvaildDataException("BeltDesignProgram.exe.config", strKeyNM)
        End Select

        ' The OS_Type published here is what chkUserConfig uses to pick default languages on a
        ' first run.
        AppConfig.OS_Type = strOS_Type
        AppConfig.Version_TG = strVersion_TG
        AppConfig.Version_V_ = strVersion_V
        AppConfig.Version_RIB = strVersion_RIB
        AppConfig.Version_FS = strVersion_FS
        AppConfig.URL_J = strURL_J
        AppConfig.URL_E = strURL_E
        AppConfig.Address_J = strAddress_J
        AppConfig.Address_E = strAddress_E
        AppConfig.Disclaimer_J = strDisclaimer_J
        AppConfig.Disclaimer_E = strDisclaimer_E
        AppConfig.UserType = strUserType

    End Sub

    Private Sub chkUserConfig()

        Dim strKeyNM As String = ""

        ' Each local starts with the value used when nothing is read; both branches below fill
        ' them, and the end of the method copies them into config.
        Dim strUILanguage As String = "" 'UI_言語
        Dim strUILength As String = "" 'UI_単位
        Dim strUIForce As String = "" 'UI_力単位
        Dim strUIArea As String = "" 'UI_海外地域
        Dim intUIStandard As Integer = 0 'UI_規格
        Dim strPrintLanguage As String = "" '印刷_言語
        Dim strPrintSize As String = "" '印刷_紙規格
        'V-0092修正-----------------------------------------------------Start
        Dim intBeltType As Integer = 0
        'V-0092修正-----------------------------------------------------End

        Dim objUserConfig As System.Configuration.Configuration
        ' Opened to learn where user.config would be; whether that file exists decides between
        ' loading defaults and validating saved values.
        objUserConfig = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)

        '設定ファイルが存在するか
        If File.Exists(objUserConfig.FilePath) = False Then

            'ユーザー設定ファイルを生成せず、デフォルト値読込
            If "1" = AppConfig.OS_Type Then
                ' With no user file, OS_Type "1" gives Japanese UI and print language "1"; any
                ' other OS_Type gives English and "2".
                strUILanguage = "1"
                optJapanse.Checked = True
                optEnglish.Checked = False
            Else
                strUILanguage = "2"
                optJapanse.Checked = False
                optEnglish.Checked = True
            End If

            strUILength = "1"
            optMM.Checked = True
            optINCH.Checked = False
            strUIForce = "1"
            optN.Checked = True
            optLB.Checked = False

            strUIArea = "1"
            optJapan.Checked = True
            optEurope.Checked = False
            optUSA.Checked = False
            optOther.Checked = False

            intUIStandard = 0
            cboOther.SelectedIndex = intUIStandard
            If "1" = AppConfig.OS_Type Then
                strPrintLanguage = "1"
            Else
                strPrintLanguage = "2"
            End If

            strPrintSize = "1"

            'デフォルトはVベルト
            intBeltType = clsBeltType.VBelt
            ' Replays the belt-type click so the region buttons and standard list match the V
            ' belt; this rebuilds cboOther and selects its first item.
            optBeltDesignProgram_Click(optVBelt, New EventArgs)

        Else

            '言語
            strKeyNM = "UILanguage"
            ' From here each user setting must be present and in range, otherwise loading stops
            ' with the key name, e.g. UILength "3" raises InvaildDataException.
            strUILanguage = My.Settings(strKeyNM)
            If strUILanguage = "" Then
                Throw New ValueNothingException("user.config", strKeyNM)
            End If

            If strUILanguage = "1" Then
                optJapanse.Checked = True
                optEnglish.Checked = False
            ElseIf strUILanguage = "2" Then
                optJapanse.Checked = False
                optEnglish.Checked = True
            Else
                Throw New InvaildDataException("user.config", strKeyNM)
            End If

            '単位
            strKeyNM = "UILength"
            strUILength = My.Settings(strKeyNM)
            If strUILength = "" Then
                Throw New ValueNothingException("user.config", strKeyNM)
            End If

            If strUILength = "1" Then
                optMM.Checked = True
                optINCH.Checked = False
            ElseIf strUILength = "2" Then
                optMM.Checked = False
                optINCH.Checked = True
            Else
                Throw New InvaildDataException("user.config", strKeyNM)
            End If

            '力単位
            strKeyNM = "UIForce"
            strUIForce = My.Settings(strKeyNM)
            If strUIForce = "" Then
                Throw New ValueNothingException("user.config", strKeyNM)
            End If

            If strUIForce = "1" Then
                optN.Checked = True
                optLB.Checked = False
            ElseIf strUIForce = "2" Then
                optN.Checked = False
                optLB.Checked = True
            Else
                Throw New InvaildDataException("user.config", strKeyNM)
            End If

            '地域
            strKeyNM = "UIArea"
            strUIArea = My.Settings(strKeyNM)
            Check.chkNull(strUIArea, strKeyNM, "user.config")

            Select Case strUIArea
                Case "1"
                    optJapan.Checked = True
                Case "2"
                    optEurope.Checked = True
                Case "3"
                    optUSA.Checked = True
                Case "4"
                    ' Checking optOther here also enables the combo through
                    ' optOther_CheckedChanged.
                    optOther.Checked = True
                Case Else
                    Throw New InvaildDataException("user.config", strKeyNM)
            End Select

            '規格
            strKeyNM = "UIStandard"
            Dim strUIStandard As String = My.Settings(strKeyNM)
            Check.chkNull(strUIStandard, strKeyNM, "user.config")
            Try
                ' Conversion failures are rethrown as InvaildDataException so the load handler
                ' reports the key rather than a generic error.
                intUIStandard = ToInt(strUIStandard)
            Catch ex As Exception
                Throw New InvaildDataException("user.config", strKeyNM)
            End Try

            Select Case intUIStandard
                Case cls_Standard.JIS, cls_Standard.DIN, cls_Standard.ARPM, cls_Standard.None
                    ' Interim selection by numeric value; the belt-type replay below rebuilds the
                    ' list, so the standard is applied again by name at the end.
                    cboOther.SelectedIndex = intUIStandard
                Case Else
                    Throw New InvaildDataException("user.config", strKeyNM)
            End Select


            '印刷言語
            strKeyNM = "PrintLanguage"
            strPrintLanguage = My.Settings(strKeyNM)
            If strPrintLanguage = "" Then
                Throw New ValueNothingException("user.config", strKeyNM)
            Else
                ' Print values are only validated here; no control shows them.
                If strPrintLanguage = "1" Or strPrintLanguage = "2" Then

                Else
                    Throw New InvaildDataException("user.config", strKeyNM)
                End If
            End If

            '印刷サイズ
            strKeyNM = "PrintSize"
            strPrintSize = My.Settings(strKeyNM)
            If strPrintSize = "" Then
                Throw New ValueNothingException("user.config", strKeyNM)
            Else
                If strPrintSize = "1" Or strPrintSize = "2" Then

                Else
                    Throw New InvaildDataException("user.config", strKeyNM)
                End If
            End If
            'V-0092修正-----------------------------------------------------Start
            strKeyNM = "UIBeltDesignProgram"
            Dim objtmp As Object   '警告回避のため変更
            objtmp = My.Settings(strKeyNM)
            Check.chkNull(objtmp, strKeyNM, "user.config")
            Try
                ' A stored belt type of 1 to 4 selects V, GarneLor, R or FS; each case checks the
                ' button and replays its click to set the dependent controls.
                intBeltType = ToInt(objtmp)
            Catch ex As Exception
                Throw New InvaildDataException("user.config", strKeyNM)
            End Try

            Select Case intBeltType
                Case 1
                    optVBelt.Checked = True
                    optBeltDesignProgram_Click(optVBelt, New EventArgs)
                Case 2
                    optGarneLor.Checked = True
                    optBeltDesignProgram_Click(optGarneLor, New EventArgs)
                Case 3
                    optRBelt.Checked = True
                    optBeltDesignProgram_Click(optRBelt, New EventArgs)
                Case 4
                    optFSBelt.Checked = True
                    optBeltDesignProgram_Click(optFSBelt, New EventArgs)
                Case Else
                    Throw New InvaildDataException("user.config", strKeyNM)
            End Select
            'V-0092修正-----------------------------------------------------End

        End If

        ' Runs after the belt-type replay has reset the combo, restoring the standard by its text.
        Select Case intUIStandard
            Case cls_Standard.JIS
                cboOther.SelectedItem = "JIS"
            Case cls_Standard.DIN
                cboOther.SelectedItem = "DIN"
            Case cls_Standard.ARPM
                cboOther.SelectedItem = "ARPM"
            Case cls_Standard.None
                cboOther.SelectedItem = ""
        End Select


        '設計検討UI
        config.UILanguage = strUILanguage
        ' PrintLanguage and PrintSize come from no control, so these loaded values are what
        ' Next_Click saves unless config changes during the child program.
        config.UILength = strUILength
        config.UIForce = strUIForce
        config.UIArea = strUIArea
        config.UIStandard = intUIStandard
        config.PrintLanguage = strPrintLanguage
        config.PrintSize = strPrintSize
        'V-0092修正-----------------------------------------------------Start
        config.UIBeltDesinProgram = intBeltType
        'V-0092修正-----------------------------------------------------End

    End Sub
    'V-0092修正-----------------------------------------------------Start
    Private Sub optBeltDesignProgram_Click(sender As Object, e As EventArgs) Handles optVBelt.Click, optGarneLor.Click, optRBelt.Click, optFSBelt.Click
        ' FS belt: Europe and USA are disabled, the standard list holds only a blank item, and a
        ' checked Europe or USA falls back to Japan.
        If sender Is optFSBelt Then
            optEurope.Enabled = False
            optUSA.Enabled = False

            cboOther.Items.Clear()
            cboOther.Items.Add("")
            cboOther.SelectedIndex = 0

            If optEurope.Checked Or optUSA.Checked Then
                optJapan.Checked = True
            End If

        Else
            ' All other belts: every region enabled and the list JIS, DIN, ARPM, blank, with JIS
            ' selected.
            optEurope.Enabled = True
            optUSA.Enabled = True

            cboOther.Items.Clear()
            cboOther.Items.Add("JIS")
            cboOther.Items.Add("DIN")
            cboOther.Items.Add("ARPM")
            cboOther.Items.Add("")
            cboOther.SelectedIndex = 0
        End If
        'V-0092修正-----------------------------------------------------End
        'V-0114修正-----------------------------------------------------Start
        If sender Is optVBelt Then
            ' V belt drops the blank entry, leaving JIS, DIN, ARPM; the index is set again after
            ' the removal so JIS stays selected.
            cboOther.Items.Remove("")
            cboOther.SelectedIndex = 0
        End If
        'V-0114修正-----------------------------------------------------End

        'V-0123修正-----------------------------------------------------Start
        If sender Is optRBelt Then
            ' R belt disables Other; e.g. switching to it with Other checked moves the choice to
            ' Japan. This check runs independently of the FS branch above.
            optOther.Enabled = False

            If optOther.Checked Then
                optJapan.Checked = True
            End If

        Else
            optOther.Enabled = True
        End If
        'V-0123修正-----------------------------------------------------End

    End Sub
End Class
