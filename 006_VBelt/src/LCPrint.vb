''' <summary>
''' Edits the print settings held in the shared Main.LCPreparePrint object and exports them with the
''' calculation results to a PDF. On load, the combo boxes and text boxes are filled from that
''' object. The print button and form closing both write the combo choices back, then check the byte
''' length of each text box. They store the text only if that check passes. Init_LCPrint swaps in a
''' fresh settings object, so the next load starts from its defaults.
''' </summary>
Public Class LCPrint

#Region "フォームロード"
    Private Sub From3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ''用紙サイズ
        Me.cboLCPaperSize.Items.Add(New Main.CmbItem(1, My.Resources.ResourceNames1.PaperSize_1))
        Me.cboLCPaperSize.Items.Add(New Main.CmbItem(2, My.Resources.ResourceNames1.PaperSize_2))
        ' Items are added in code order 1, 2, so the stored 1-based code minus one gives the list
        ' index; PaperSize 2 selects the second item.
        Me.cboLCPaperSize.SelectedIndex = Main.LCPreparePrint.PaperSize - 1

        ''言語
        Me.cboLCLanguage.Items.Add(New Main.CmbItem(1, My.Resources.ResourceNames1.PrintLang_1))
        Me.cboLCLanguage.Items.Add(New Main.CmbItem(2, My.Resources.ResourceNames1.PrintLang_2))
        Me.cboLCLanguage.SelectedIndex = Main.LCPreparePrint.Language - 1

        ' Text boxes are restored from the shared object so values entered earlier reappear when
        ' the form is reopened.
        Me.txtLCCustomer.Text = Main.LCPreparePrint.Customer
        Me.txtLCTitle.Text = Main.LCPreparePrint.Title
        Me.txtLCDocNumber.Text = Main.LCPreparePrint.DocNumber

    End Sub
#End Region

#Region "終了"
    ''' <summary>
    ''' Close raises FormClosing, which validates the text and can cancel the close.
    ''' </summary>
    Private Sub btnLCReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLCReturn.Click
        ''終了
        Me.Close()
    End Sub

#End Region

#Region "クリア"
    ''' <summary>
    ''' Only the text boxes and their colours are cleared; the shared settings change when printing
    ''' or closing.
    ''' </summary>
    Private Sub btnLCClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLCClear2.Click

        ''色クリア
        ResetLCColorTextAll()

        ''値クリア
        ResetLCValTextAll()

    End Sub
#End Region

#Region "印刷"
    Private Sub btnLCPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLCPrint2.Click
        Try
            Cursor = Cursors.WaitCursor 'マウスカーソルを変える
            ''データがクリアされないようにコンボボックスの選択を保存する
            Main.LCPreparePrint.PaperSize = cboLCPaperSize.SelectedIndex + 1
            Main.LCPreparePrint.PaperSizeNm = cboLCPaperSize.Text
            Main.LCPreparePrint.Language = cboLCLanguage.SelectedIndex + 1
            Main.LCPreparePrint.LanguageNm = cboLCLanguage.Text
            ''データチェック
            If chkLCInputData() = False Then Exit Sub

            ''文字列の取得
            Main.LCPreparePrint.Customer = Me.txtLCCustomer.Text
            Main.LCPreparePrint.Title = Me.txtLCTitle.Text
            Main.LCPreparePrint.DocNumber = Me.txtLCDocNumber.Text

            ''保存ダイアログの表示
            Dim Filedialog As New SaveFileDialog
            With Filedialog
                .FileName = ""
                ' The dialog opens on the desktop, and RestoreDirectory puts the process's current
                ' directory back after it closes.
                .InitialDirectory = _
                    System.Environment.GetFolderPath(System.Environment.SpecialFolder.DesktopDirectory)
                .Filter = My.Resources.ResourceNames1.PdfSaveDialogFilter
                .FilterIndex = 1
                .Title = My.Resources.ResourceNames1.FileSaveDialogTitle
                .RestoreDirectory = True
                .OverwritePrompt = True
            End With

            ''OKボタンがクリックされたとき、PDFを出力する
            If Filedialog.ShowDialog() = DialogResult.OK Then
                Dim f As New frmPleaseWait  ''処理待ちフォーム
                Try
                    ' The form stays disabled while the wait form is up, so a second print cannot
                    ' start during export.
                    Me.Enabled = False
                    f.Show(Me)
                    Dim cnt As Integer = 0
                    Do
                        ' The loop runs DoEvents 10001 times, from cnt 0 until it reaches 10001,
                        ' so the wait form can paint before PdfOut blocks the UI thread.
                        Application.DoEvents()
                        cnt += 1
                    Loop While cnt <= 10000
                    ''印刷
                    Dim printForm As New LCPrintForm
                    Dim Ret As Integer = LCPrintForm.PdfOut(Filedialog.FileName, Main.VBelt, Main.LCRecommend, Main.LCAdjust, Main.LCResult, Main.LCPreparePrint, Main.LCPicture)
                    ' A return of 0 opens the written PDF; -9 reports the chosen paper size and
                    ' language names; any other value shows a general error.
                    If Ret = 0 Then
                        ClassLibrary.FilePDF.pdfFileOpen(Filedialog.FileName, True)
                    ElseIf Ret = -9 Then
                        ClassLibrary.Message.MeaageShow(My.Resources.ResourceMessage.MSG_037, Main.LCPreparePrint.PaperSizeNm, Main.LCPreparePrint.LanguageNm)    ''エラー
                    Else
                        ClassLibrary.Message.MeaageShow(My.Resources.ResourceMessage.MSG_038)    ''エラー
                    End If
                Finally
                    ' The wait form is disposed and the form re-enabled even if PdfOut throws.
                    f.Dispose()
                    Me.Enabled = True

                End Try

            End If
        Finally
            ' This also resets the cursor when validation fails and the Exit Sub leaves early.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 印刷時入力データチェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function chkLCInputData() As Boolean

        ''色クリア
        ResetLCColorTextAll()

        ''得意先
        If ClassLibrary.Utils.GetByteCount(txtLCCustomer.Text, "shift_jis") > 60 Then
            ClassLibrary.Message.MeaageShow(My.Resources.ResourceMessage.MSG_036, Me.lblLCCustomer.Text)
            txtLCCustomer.BackColor = Color.Red
            txtLCCustomer.Focus()
            Return False
        End If

        ''タイトル
        If ClassLibrary.Utils.GetByteCount(txtLCTitle.Text, "shift_jis") > 60 Then
            ClassLibrary.Message.MeaageShow(My.Resources.ResourceMessage.MSG_036, Me.lblLCTitle.Text)
            txtLCTitle.BackColor = Color.Red
            txtLCTitle.Focus()
            Return False
        End If

        ''資料コード
        If ClassLibrary.Utils.GetByteCount(txtLCDocNumber.Text, "shift_jis") > 30 Then
            ClassLibrary.Message.MeaageShow(My.Resources.ResourceMessage.MSG_036, Me.lblLCDocNumber.Text)
            txtLCDocNumber.BackColor = Color.Red
            txtLCDocNumber.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' 入力項目色クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetLCColorTextAll()
        ' Color.Empty lets each text box fall back to its default background, which undoes the red
        ' set by a failed check.
        Me.txtLCCustomer.BackColor = Color.Empty
        Me.txtLCTitle.BackColor = Color.Empty
        Me.txtLCDocNumber.BackColor = Color.Empty
    End Sub


    ''' <summary>
    ''' TEXT全クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetLCValTextAll()
        Me.txtLCCustomer.Text = ""
        Me.txtLCTitle.Text = ""
        Me.txtLCDocNumber.Text = ""
    End Sub

#End Region


    ''' <summary>
    ''' 閉じる時のチェック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Print_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


        ''フォーカス取得
        Me.cboLCPaperSize.Focus()
        ''データがクリアされないようにコンボボックスの選択を保存する
        Main.LCPreparePrint.PaperSize = cboLCPaperSize.SelectedIndex + 1
        ' Unlike printing, closing does not refresh PaperSizeNm or LanguageNm.
        Main.LCPreparePrint.Language = cboLCLanguage.SelectedIndex + 1

        ''データチェック
        If Not chkLCInputData() Then
            ' A failed check cancels the close, so the form stays open until every field fits its
            ' limit. Otherwise the texts are stored.
            e.Cancel = True
        Else

            ''文字列の取得
            Main.LCPreparePrint.Customer = Me.txtLCCustomer.Text
            Main.LCPreparePrint.Title = Me.txtLCTitle.Text
            Main.LCPreparePrint.DocNumber = Me.txtLCDocNumber.Text

        End If

    End Sub
    ''' <summary>
    ''' クラス初期化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Init_LCPrint()
        ''画面クリア
        ResetLCColorTextAll()
        ' Only the text boxes are cleared; the combo selections are set again from the new object
        ' on the next load.
        ResetLCValTextAll()

        ''Print初期化
        Main.LCPreparePrint = Nothing
        ' The new PreparePrint replaces the shared instance read by Load, printing and PdfOut.
        Main.LCPreparePrint = New GarneLor.PreparePrint

    End Sub

    ''' <summary>
    ''' TextBoxにフォーカスが移動した際に文字列がすべて選択された状態にする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txt_Enter(sender As Object, e As System.EventArgs) Handles _
        txtLCCustomer.Enter, _
        txtLCTitle.Enter, _
        txtLCDocNumber.Enter
        ' One handler serves all three text boxes and passes the event to Main.Select_All.
        Main.Select_All(sender, e)
    End Sub
End Class
