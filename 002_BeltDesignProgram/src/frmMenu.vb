' Validates the application-wide settings and then the per-user settings when the start menu
' loads. It then lets the user pick language, units, region, standard and belt design program,
' saves those picks and opens the chosen belt program's window modally. Load calls chkAppConfig
' before chkUserConfig because the first-run defaults in chkUserConfig read the OS_Type that
' chkAppConfig stores in ClassLibrary.AppConfig. The Start handler writes the picks into the
' shared ClassLibrary.config members and into My.Settings, hides this menu during the child
' dialog, then reshows or disposes it according to BeltDesignConfig.IsShow.
Imports System.Configuration

Public Class frmMenu
    Public clsAppConf As New ClassLibrary.AppConfig

    ''' <summary>
    ''' Shared message helper, created anew on each Load; it is Nothing until the form has loaded.
    ''' </summary>
    Public Shared Message As Message
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Form Loadイベント
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub frmMenu_load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' メッセージクラスインスタンス生成
        Message = New Message()
        ' Common heading with a trailing line break, placed before every specific error text shown
        ' by the handlers below.
        Dim sMsg1 As String = My.Resources.ResourceMessage.MSG_001 & vbCrLf

        ' Both checks throw on the first bad item, so a failure in chkAppConfig means
        ' chkUserConfig never runs and AppConfig values are not stored.
        Try
            ' アプリケーション設定の妥当性チェック
            Call chkAppConfig()
            ' ユーザ設定の妥当性チェック
            Call chkUserConfig()

        Catch ex As ClassLibrary.NotExistsException
            ' 対象のファイルが存在しない場合

            Message.MeaageShow(sMsg1 & My.Resources.ResourceMessage.MSG_006, "BeltDesignProgram.exe.config")
            ' The specific exception types are caught before the general Exception, so each gets
            ' its own message; every branch shows its message first and then ends the application.
            Application.Exit()

        Catch ex As ClassLibrary.ValueNothingException
            ' 設定値が未設定の場合

            Message.MeaageShow(sMsg1 & My.Resources.ResourceMessage.MSG_002, ex.FileNM, ex.ItemNM)
            Application.Exit()

        Catch ex As ClassLibrary.InvaildDataException
            ' 設定値の範囲外の場合

            Message.MeaageShow(sMsg1 & My.Resources.ResourceMessage.MSG_003, ex.FileNM, ex.ItemNM)
            Application.Exit()
        Catch ex As Exception
            ' Any other failure, including one from the settings store itself, cannot be tied to
            ' one file, so both configuration files are named in the message.
            Dim sMsg2 As String = My.Resources.ResourceMessage.MSG_005
            Dim sMsg3 As String = "BeltDesignProgram.exe.config or user.config"
            Message.MeaageShow(sMsg1 & sMsg2, sMsg3)
            Application.Exit()

        End Try
    End Sub

    ''' <summary>
    ''' The standard combo box can only be used while the Other region is chosen; every other region
    ''' disables it.
    ''' </summary>
    Private Sub optOther_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOther.CheckedChanged
        If optOther.Checked = True Then
            cboOther.Enabled = True
        Else
            cboOther.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the current form choices into ClassLibrary.config, persists them, runs the chosen
    ''' belt program as a modal dialog, and afterwards decides whether the menu comes back.
    ''' </summary>
    Private Sub Next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click

        ' IsShow is read after the child dialog closes to decide whether to show this menu again,
        ' so it is initialised here before the dialog opens.
        ClassLibrary.config.BeltDesignConfig.InitIsShow()

        ' Language code "1" means Japanese and "2" means English; the UI culture is changed before
        ' the child form is created, so resources it loads follow the choice, and the English font
        ' is given a smaller size.
        If optJapanse.Checked Then
            ClassLibrary.config.UILanguage = "1"
            My.Application.ChangeUICulture("ja-JP")
            ClassLibrary.config.Font = New System.Drawing.Font("MS UI Gothic", 9)
        Else
            ClassLibrary.config.UILanguage = "2"
            My.Application.ChangeUICulture("en-US")
            ClassLibrary.config.Font = New System.Drawing.Font("MS UI Gothic", 7)
        End If

        If optMM.Checked Then
            ClassLibrary.config.UILength = "1"
        Else
            ClassLibrary.config.UILength = "2"
        End If

        If optN.Checked Then
            ClassLibrary.config.UIForce = "1"
        Else
            ClassLibrary.config.UIForce = "2"
        End If

        ' If no region option is checked, the region falls back to "1", the same code as Japan.
        If optJapan.Checked Then
            ClassLibrary.config.UIArea = "1"
        ElseIf optEurope.Checked Then
            ClassLibrary.config.UIArea = "2"
        ElseIf optUSA.Checked Then
            ClassLibrary.config.UIArea = "3"
        ElseIf optOther.Checked Then
            ClassLibrary.config.UIArea = "4"
        Else
            ClassLibrary.config.UIArea = "1"
        End If

        ' The item text is mapped back to an index 0 to 3 in the order optBeltDesignProgram_Click
        ' adds the items, which is the same index chkUserConfig later feeds to SelectedIndex.
        Select Case cboOther.SelectedItem
            Case "JIS"
                ClassLibrary.config.UIStandard = 0
            Case "DIN"
                ClassLibrary.config.UIStandard = 1
            Case "ARPM"
                ClassLibrary.config.UIStandard = 2
            Case ""
                ClassLibrary.config.UIStandard = 3
        End Select

        ' These are separate checks rather than an ElseIf chain; if none of the four options is
        ' checked, UIBeltDesinProgram keeps its earlier value.
        If optVBelt.Checked Then
            ClassLibrary.config.UIBeltDesinProgram = 1
        End If

        If optGarneLor.Checked Then
            ClassLibrary.config.UIBeltDesinProgram = 2
        End If

        If optRBelt.Checked Then
            ClassLibrary.config.UIBeltDesinProgram = 3
        End If

        If optFSBelt.Checked Then
            ClassLibrary.config.UIBeltDesinProgram = 4
        End If

        '--- ユーザー設定にデータを登録する ---
        My.Settings("UILanguage") = ClassLibrary.config.UILanguage
        My.Settings("UILength") = ClassLibrary.config.UILength
        My.Settings("UIForce") = ClassLibrary.config.UIForce
        My.Settings("UIArea") = ClassLibrary.config.UIArea
        ' Numeric values are saved as strings because chkUserConfig reads them back as strings and
        ' parses them with Utils.ToInt.
        My.Settings("UIStandard") = ClassLibrary.config.UIStandard.ToString
        My.Settings("UIBeltDesignProgram") = ClassLibrary.config.UIBeltDesinProgram.ToString

        ' obj has no declared type, so ShowDialog and Dispose are bound at run time across the
        ' four project classes; the final Else opens the FS form whenever none of the first three
        ' options is checked.
        Dim obj
        If optVBelt.Checked = True Then
            obj = New V_Belt.Main()
        ElseIf optGarneLor.Checked = True Then
            obj = New GarneLor.Main()
        ElseIf optRBelt.Checked = True Then
            obj = New RIB_Belt.Main()
        Else
            obj = New FSBelt.frmMenuSelect()
        End If

        ' 他プロジェクト呼び出し
        Me.Hide()
        ' ShowDialog blocks until the child closes, so the print settings are copied afterwards
        ' and pick up any value held in ClassLibrary.config at that point.
        obj.ShowDialog()
        My.Settings("PrintLanguage") = ClassLibrary.config.PrintLanguage
        My.Settings("PrintSize") = ClassLibrary.config.PrintSize

        ' IsShow true brings the hidden menu back and releases only the child; false disposes this
        ' form instead.
        If ClassLibrary.config.BeltDesignConfig.IsShow Then
            ' 再表示
            Me.Show()
            obj.Dispose()
        Else
            ' メニュー画面で終了
            Me.Dispose()
        End If
        System.GC.Collect()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks that the executable's config file exists next to the assembly, then checks each
    ''' required item in turn and throws with the item name on the first problem. Only after every
    ''' item passes are the values copied into the shared ClassLibrary.AppConfig members.
    ''' </summary>
    Private Sub chkAppConfig()
        ' アプリケーション設定ファイルのパス
        Dim FilePath As String
        ' 項目名をクリア
        Dim sItemNM As String

        ' sItemNM always holds the key currently being checked, so each exception thrown carries
        ' the name of the offending item.
        sItemNM = ""

        ' The path is built from the running assembly's folder, not the working directory, so the
        ' check does not depend on where the program was started.
        FilePath = System.IO.Path.GetDirectoryName( _
            System.Reflection.Assembly.GetExecutingAssembly.Location) + "/BeltDesignProgram.exe.config"
        ' File情報の取得
        If Not System.IO.File.Exists(FilePath) Then

            Throw New ClassLibrary.NotExistsException()
        End If
        sItemNM = "OS_Type"
        Dim strOS_Type As String = CType(My.Settings(sItemNM), String)
        ' OS_Typeの入力がありません。
        If strOS_Type = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        ' OS_Type accepts exactly "1" or "2"; cases with empty bodies are valid values, and any
        ' other text throws.
        Select Case strOS_Type
            Case "1"
            Case "2"
            Case Else
                Throw New ClassLibrary.InvaildDataException("BeltDesignProgram.exe.config", sItemNM)
        End Select


        sItemNM = "Version_TG"
        Dim strVersion_TG As String = CType(My.Settings(sItemNM), String)
        ' Versionの入力がありません。
        If strVersion_TG = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "Version_V"
        Dim strVersion_V As String = CType(My.Settings(sItemNM), String)
        ' Versionの入力がありません。
        ClassLibrary.Check.chkNull(strVersion_V, sItemNM, "BeltDesignProgram.exe.config")

        sItemNM = "Version_RIB"
        Dim strVersion_RIB As String = CType(My.Settings(sItemNM), String)
        ' Versionの入力がありません。
        ClassLibrary.Check.chkNull(strVersion_RIB, sItemNM, "BeltDesignProgram.exe.config")

        sItemNM = "Version_FS"
        Dim strVersion_FS As String = CType(My.Settings(sItemNM), String)
        ' Versionの入力がありません。
        If strVersion_FS = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "URL_J"
        Dim strURL_J As String = CType(My.Settings(sItemNM), String)
        ' URLの入力がありません。
        If strURL_J = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "URL_E"
        Dim strURL_E As String = CType(My.Settings(sItemNM), String)
        ' URLの入力がありません。
        If strURL_E = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "Address_J"
        Dim strAddress_J As String = CType(My.Settings(sItemNM), String)
        ' Addressの入力がありません。
        If strAddress_J = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "Address_E"
        Dim strAddress_E As String = CType(My.Settings(sItemNM), String)
        ' Addressの入力がありません。
        If strAddress_E = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "Disclaimer_J"
        Dim strDisclaimer_J As String = CType(My.Settings(sItemNM), String)
        ' Disclaimerの入力がありません。
        If strDisclaimer_J = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If

        sItemNM = "Disclaimer_E"
        Dim strDisclaimer_E As String = My.Settings(sItemNM)
        ' Disclaimerの入力がありません。
        If strDisclaimer_E = "" Then
            Throw New ClassLibrary.ValueNothingException("BeltDesignProgram.exe.config", sItemNM)
        End If


        sItemNM = "UserType"
        Dim strUserType As String = CType(My.Settings(sItemNM), String)
        ' UserTypeの入力がありません。
        ClassLibrary.Check.chkNull(strUserType, sItemNM, "BeltDesignProgram.exe.config")

        ' UserType accepts only "1" or "2", and OutUserType below is validated against it.
        Select Case strUserType
            Case "1"
            Case "2"
            Case Else
                Throw New ClassLibrary.InvaildDataException("BeltDesignProgram.exe.config", sItemNM)
        End Select

        ' OutUserType must be empty when UserType is "1", and must be "1" or "2" when UserType is
        ' "2". Example: UserType "2" with OutUserType "" throws, and UserType "1" with OutUserType
        ' "2" also throws.
        sItemNM = "OutUserType"
        Dim strOutUserType As String = CType(My.Settings(sItemNM), String)
        Select Case strOutUserType
            Case ""
                If strUserType <> "1" Then
                    Throw New ClassLibrary.InvaildDataException("BeltDesignProgram.exe.config", sItemNM)
                End If
            Case "1", "2"
                If strUserType = "1" Then
                    Throw New ClassLibrary.InvaildDataException("BeltDesignProgram.exe.config", sItemNM)
                End If
            Case Else

                Throw New ClassLibrary.InvaildDataException("BeltDesignProgram.exe.config", sItemNM)
        End Select

        ' 読み込み完了後、config変数に登録
        ClassLibrary.AppConfig.OS_Type = strOS_Type
        ClassLibrary.AppConfig.Version_TG = strVersion_TG
        ClassLibrary.AppConfig.Version_V_ = strVersion_V
        ClassLibrary.AppConfig.Version_RIB = strVersion_RIB
        ClassLibrary.AppConfig.Version_FS = strVersion_FS
        ClassLibrary.AppConfig.URL_J = strURL_J
        ClassLibrary.AppConfig.URL_E = strURL_E
        ClassLibrary.AppConfig.Address_J = strAddress_J
        ClassLibrary.AppConfig.Address_E = strAddress_E
        ClassLibrary.AppConfig.Disclaimer_J = strDisclaimer_J
        ClassLibrary.AppConfig.Disclaimer_E = strDisclaimer_E
        ClassLibrary.AppConfig.UserType = strUserType
        ClassLibrary.AppConfig.OutUserType = strOutUserType
    End Sub

    ''' <summary>
    ''' Sets the form controls and the shared ClassLibrary.config values from the per-user settings.
    ''' On a first run it uses defaults and writes them to My.Settings. Otherwise it reads each
    ''' item, throws ValueNothingException when it is empty and InvaildDataException when it is
    ''' outside its allowed codes, and checks the matching option.
    ''' </summary>
    Private Sub chkUserConfig()

        Dim sItemNM As String = ""
        ' OS言語
        Dim strUILanguage As String = ""
        ' 長さ
        Dim strUILength As String = ""
        Dim strUIForce As String = ""
        ' 地域
        Dim strUIArea As String = ""
        Dim intUIStandard As Integer = 0        ' 規格選択は基本はJIS
        Dim strPrintLanguage As String = ""
        ' A4方向
        Dim strPrintSize As String = ""
        Dim intBeltDesineProgram As Integer = 0     'Belt Design区分（基本はV－ベルト）

        ' This is the per-user file that My.Settings writes (Mono writes another, so a value read from it,
        ' empty or not, counts too; Mono tells that only once the value is read). If neither, this is a first
        ' run and defaults are set instead of being read.
        Dim config As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.PerUserRoamingAndLocal)

        ' 実体が無いとき
        Dim exists As Boolean = System.IO.File.Exists(config.FilePath) OrElse (My.Settings("UILanguage") IsNot Nothing AndAlso Not My.Settings.PropertyValues("UILanguage").UsingDefaultValue)

        If Not exists Then
            ' The default UI language follows OS_Type, which chkAppConfig has already validated
            ' and stored; this is why Load calls it first.
            If "1" = ClassLibrary.AppConfig.OS_Type Then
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

            ' The combo box is rebuilt again by the handler call below, which resets the selection
            ' to index 0.
            cboOther.SelectedIndex = intUIStandard

            If "1" = ClassLibrary.AppConfig.OS_Type Then
                strPrintLanguage = "1"
            Else
                strPrintLanguage = "2"
            End If

            strPrintSize = "1"

            intBeltDesineProgram = 1.ToString

            ' The handler is called directly with optVBelt as sender, so the combo holds only JIS,
            ' DIN and ARPM and all region options are enabled.
            optBeltDesignProgram_Click(optVBelt, New EventArgs())

            ' Stored as the Start handler stores them: the settings are saved at exit even without Start.
            My.Settings("UILanguage") = strUILanguage
            My.Settings("UILength") = strUILength
            My.Settings("UIForce") = strUIForce
            My.Settings("UIArea") = strUIArea
            My.Settings("UIStandard") = intUIStandard.ToString
            My.Settings("UIBeltDesignProgram") = intBeltDesineProgram.ToString
            My.Settings("PrintLanguage") = strPrintLanguage
            My.Settings("PrintSize") = strPrintSize

        Else

            '    'OS言語
            sItemNM = "UILanguage"
            ' Language, length and force each allow only "1" or "2", and the matching option pair
            ' is checked or unchecked to agree with the stored code.
            strUILanguage = CType(My.Settings(sItemNM), String)

            If strUILanguage = "" Then
                ' OS言語が設定されていません。
                Throw New ClassLibrary.ValueNothingException("user.config", sItemNM)
            End If

            Select Case strUILanguage
                ' 日本語
                Case "1"
                    optJapanse.Checked = True
                    optEnglish.Checked = False
                    ' 英語
                Case "2"
                    optJapanse.Checked = False
                    optEnglish.Checked = True

                Case Else
                    Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Select


            '''長さ
            sItemNM = "UILength"
            strUILength = CType(My.Settings(sItemNM), String)
            If strUILength = "" Then
                ' 長さが設定されていません。
                Throw New ClassLibrary.ValueNothingException("user.config", sItemNM)
            End If

            Select Case strUILength
                Case "1"
                    optMM.Checked = True
                    optINCH.Checked = False
                Case "2"
                    optMM.Checked = False
                    optINCH.Checked = True
                Case Else
                    Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Select

            sItemNM = "UIForce"
            strUIForce = CType(My.Settings(sItemNM), String)

            If strUIForce = "" Then
                ' Forceが設定されていません。
                Throw New ClassLibrary.ValueNothingException("user.config", sItemNM)
            End If

            Select Case strUIForce
                Case "1"
                    optN.Checked = True
                    optLB.Checked = False
                Case "2"
                    optN.Checked = False
                    optLB.Checked = True
                Case Else
                    Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Select

            '''地域
            sItemNM = "UIArea"
            ' Region codes map to options as 1 Japan, 2 Europe, 3 USA and 4 Other, and any other
            ' code throws.
            strUIArea = CType(My.Settings(sItemNM), String)
            ' 地域入力がありません。
            ClassLibrary.Check.chkNull(strUIArea, sItemNM, "user.config")

            Select Case strUIArea
                ' 日本
                Case "1"
                    optJapan.Checked = True
                    ' ヨーロッパ
                Case "2"
                    optEurope.Checked = True
                    ' アメリカ
                Case "3"
                    optUSA.Checked = True
                    ' その他
                Case "4"
                    optOther.Checked = True
                Case Else
                    Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Select

            '規格
            sItemNM = "UIStandard"
            Dim strStandard As String = CType(My.Settings(sItemNM), String)
            ' Standardの入力がありません。
            ClassLibrary.Check.chkNull(strStandard, sItemNM, "user.config")

            ' A parse failure from ToInt is turned into InvaildDataException, so a non-numeric
            ' value gets the same message as an out-of-range one.
            Try
                intUIStandard = ClassLibrary.Utils.ToInt(strStandard)
            Catch ex As Exception
                Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Try

            Select Case intUIStandard
                Case 0 To 3
                    ' This selection is lost when the belt program handler below clears and
                    ' refills the combo box, so it is restored by text after the If block.
                    cboOther.SelectedIndex = intUIStandard
                Case Else
                    Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Select

            'Belt Design印刷用
            ''帳票用言語
            sItemNM = "PrintLanguage"
            strPrintLanguage = CType(My.Settings(sItemNM), String)
            If strPrintLanguage = "" Then
                ' 帳票言語入力がありません。
                Throw New ClassLibrary.ValueNothingException("user.config", sItemNM)
            End If
            ' Print language and print size have no matching controls on this form; they are only
            ' checked and passed on to ClassLibrary.config.
            If Not (strPrintLanguage = "1" Or strPrintLanguage = "2") Then
                Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End If

            ''A4方向
            sItemNM = "PrintSize"
            strPrintSize = CType(My.Settings(sItemNM), String)
            If strPrintSize = "" Then
                ' 帳票サイズ設定がありません。
                Throw New ClassLibrary.ValueNothingException("user.config", sItemNM)
            End If
            If Not (strPrintSize = "1" Or strPrintSize = "2") Then
                Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End If

            ' Belt Design区分
            sItemNM = "UIBeltDesignProgram"
            ' Read as Object and converted with CStr, so a value that is not stored as a string
            ' still reaches the checks as text.
            Dim strBeltDesignProgram As Object = My.Settings(sItemNM)
            ' Belt Design区分の入力がありません。
            ClassLibrary.Check.chkNull(CStr(strBeltDesignProgram), sItemNM, "user.config")

            Try
                intBeltDesineProgram = ClassLibrary.Utils.ToInt(CStr(strBeltDesignProgram))
            Catch ex As Exception
                Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Try

            ' The handler is wired to Click, not CheckedChanged, so setting Checked alone would
            ' not rebuild the combo box or adjust the region options; each case therefore calls it
            ' explicitly.
            Select Case intBeltDesineProgram
                ' Standardの指定がV－ベルトの時
                Case 1
                    optVBelt.Checked = True
                    optBeltDesignProgram_Click(optVBelt, New EventArgs())
                    ' Standardの指定がVPタイプの時
                Case 2
                    optGarneLor.Checked = True
                    optBeltDesignProgram_Click(optGarneLor, New EventArgs())
                    ' Standardの指定がリブの時
                Case 3
                    optRBelt.Checked = True
                    optBeltDesignProgram_Click(optRBelt, New EventArgs())
                    ' Standardの指定がFSの時
                Case 4
                    optFSBelt.Checked = True
                    optBeltDesignProgram_Click(optFSBelt, New EventArgs())
                Case Else
                    Throw New ClassLibrary.InvaildDataException("user.config", sItemNM)
            End Select
        End If


        ' 規格チェック後patchのみずれる課題対策
        Select Case intUIStandard
            Case 0
                cboOther.SelectedItem = "JIS"
            Case 1
                cboOther.SelectedItem = "DIN"
            Case 2
                cboOther.SelectedItem = "ARPM"
            Case 3
                cboOther.SelectedItem = ""
        End Select


        ' The members are written through a new instance but are read elsewhere through the type
        ' name, as in the Start handler, so the values are shared rather than held by this
        ' instance.
        With New ClassLibrary.config

            .UILanguage = strUILanguage
            .UILength = strUILength
            .UIForce = strUIForce
            .UIArea = strUIArea
            .UIStandard = intUIStandard
            .PrintLanguage = strPrintLanguage
            .PrintSize = strPrintSize
            .UIBeltDesinProgram = intBeltDesineProgram.ToString

        End With

    End Sub


    ''' <summary>
    ''' 選択されたラジオボタンのフラグをTRUEにする。
    ''' グループの他のフラグはFALSEになります。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optBeltDesignProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optVBelt.Click, optGarneLor.Click, optRBelt.Click, optFSBelt.Click
        ''【Enabled設定】
        'FSベルトの時
        If sender Is optFSBelt Then

            '対象外
            optEurope.Enabled = False                                                   '欧州
            ' The FS program allows only Japan and Other as regions, and its standard list holds a
            ' single empty entry.
            optUSA.Enabled = False                                                      '北米
            ''その他
            cboOther.Items.Clear()
            cboOther.Items.Add("")
            ' Rebuilding the list discards the previous standard choice, so index 0 is selected
            ' each time the program changes.
            cboOther.SelectedIndex = 0

            'FS→VP,VL,Rから変更時対応
            If optEurope.Checked Or optUSA.Checked Then optJapan.Checked = True
        Else
            optEurope.Enabled = True
            optUSA.Enabled = True

            cboOther.Items.Clear()
            ' Item order defines the standard indexes 0 to 3 used by the Start handler and
            ' chkUserConfig, so changing it changes what saved values mean.
            cboOther.Items.Add("JIS")                               '日本
            cboOther.Items.Add("DIN")                               '欧州
            cboOther.Items.Add("ARPM")                               '北米
            cboOther.Items.Add("")
            cboOther.SelectedIndex = 0
        End If

        'Vベルトの時、空白マーク削除
        If sender Is optVBelt Then
            ' V-belt keeps only the three named standards; once the empty entry is removed, index
            ' 0 (JIS) is selected again.
            cboOther.Items.Remove("")
            cboOther.SelectedIndex = 0
        End If

        'リブベルトの判定
        If sender Is optRBelt Then
            ' Rib belt does not allow the Other region; if Other was checked it moves to Japan.
            ' Every other program enables Other again.
            optOther.Enabled = False

            'リブベルト対象外の時
            'Other(Rⅰｂ)→Japanに変更
            If optOther.Checked Then optJapan.Checked = True
        Else
            optOther.Enabled = True
        End If


    End Sub
End Class
