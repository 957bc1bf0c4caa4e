' Edits the print settings kept in Main.PreparePrint and writes the design to a PDF. Load copies
' the shared settings into the controls. Print first runs Store, which checks the three texts'
' Shift_JIS byte lengths and writes every choice back to Main.PreparePrint and the config; it then
' asks for a file name and calls PrintTo. PrintTo disables the form, shows frmPleaseWait and hands
' the file name and the owning Main to PrintForm.PdfOut, whose result decides the message shown
' and whether the PDF is opened. Store must run before PrintTo, because the -9 message uses the
' names Store records, and the form must be shown with a Main as its owner.
Imports V_Belt.My.Resources

''' <summary>
''' Print of the design to PDF, on the pattern of LCPrint: paper size, language, customer, title
''' and document number go into Main.PreparePrint, then PrintForm.PdfOut writes the file.
''' </summary>
Public Class frmPrint

    Private Sub frmPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text = ResourceNames1.btnPrint
        lblPaperSize.Text = ResourceNames1.PaperSize
        lblLanguage.Text = ResourceNames1.PrintLanguage
        lblCustomer.Text = ResourceNames1.lblCustomer
        lblTitle.Text = ResourceNames1.lblTitle
        lblDocNumber.Text = ResourceNames1.lblDocNumber
        btnPrint.Text = ResourceNames1.btnPrint
        btnClear.Text = ResourceNames1.btnClear
        btnReturn.Text = ResourceNames1.btnReturn
        cboPaperSize.Items.Clear()
        ' Item position and stored value differ by one: PaperSize 1 selects index 0 and 2 selects
        ' index 1. A stored 0 gives -1, which means no selection, and a value above 2 makes the
        ' SelectedIndex assignment throw.
        cboPaperSize.Items.Add(New Main.CmbItem(1, ResourceNames1.PaperSize_1))
        cboPaperSize.Items.Add(New Main.CmbItem(2, ResourceNames1.PaperSize_2))
        cboPaperSize.SelectedIndex = Main.PreparePrint.PaperSize - 1
        cboLanguage.Items.Clear()
        cboLanguage.Items.Add(New Main.CmbItem(1, ResourceNames1.PrintLang_1))
        cboLanguage.Items.Add(New Main.CmbItem(2, ResourceNames1.PrintLang_2))
        ' Same one-off mapping as the paper size, with the same limits.
        cboLanguage.SelectedIndex = Main.PreparePrint.Language - 1
        txtCustomer.Text = Main.PreparePrint.Customer
        txtTitle.Text = Main.PreparePrint.Title
        txtDocNumber.Text = Main.PreparePrint.DocNumber
    End Sub

    Private Sub btnReturn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReturn.Click
        Close()
    End Sub

    ''' <summary>
    ''' Only the three texts and their red marks are cleared; the combo boxes and Main.PreparePrint
    ''' keep their values until the next Store.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        ResetColor()
        txtCustomer.Text = ""
        txtTitle.Text = ""
        txtDocNumber.Text = ""
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        ' Validation runs before the save dialog, so an over-long text is reported without asking
        ' for a file.
        If Not Store() Then
            Return
        End If
        Using dialog As New SaveFileDialog()
            dialog.FileName = ""
            dialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
            dialog.Filter = ResourceNames1.PdfSaveDialogFilter
            dialog.FilterIndex = 1
            dialog.Title = ResourceNames1.FileSaveDialogTitle
            ' The dialog may change the process's current directory, and PdfOut's result depends
            ' on that directory: DialogTests gets -9 from a directory without the report template.
            dialog.RestoreDirectory = True
            dialog.OverwritePrompt = True
            If dialog.ShowDialog(Me) = DialogResult.OK Then
                ' The PDF is opened only on 0; every other result has already been reported inside
                ' PrintTo.
                If PrintTo(dialog.FileName) = 0 Then
                    ClassLibrary.FilePDF.pdfFileOpen(dialog.FileName, True)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' The choices into Main.PreparePrint; a text over its length (as LCPrint checks) shows its
    ''' message and gives False.
    ''' </summary>
    Public Function Store() As Boolean
        ' Reverse of the Load mapping: index 0 stores 1, and with nothing selected this stores 0.
        Main.PreparePrint.PaperSize = cboPaperSize.SelectedIndex + 1
        ' The shown names are kept for PrintTo's -9 message.
        Main.PreparePrint.PaperSizeNm = cboPaperSize.Text
        Main.PreparePrint.Language = cboLanguage.SelectedIndex + 1
        Main.PreparePrint.LanguageNm = cboLanguage.Text
        ResetColor()
        ' Limits are in Shift_JIS bytes, not characters: 60, 60 and 30. Full-width characters take
        ' two bytes, so 31 of them (62 bytes) fail the title's limit while 60 ASCII characters
        ' pass. Boxes are checked in this order and the first failure ends the check.
        For Each t As Tuple(Of TextBox, Label, Integer) In {Tuple.Create(txtCustomer, lblCustomer, 60), Tuple.Create(txtTitle, lblTitle, 60), Tuple.Create(txtDocNumber, lblDocNumber, 30)}
            If ClassLibrary.Utils.GetByteCount(t.Item1.Text, "shift_jis") > t.Item3 Then
                MeaageShow(ResourceMessage.MSG_036, t.Item2.Text)
                ' The red mark stays until ResetColor runs at the next Store or Clear.
                t.Item1.BackColor = Color.Red
                t.Item1.Focus()
                ' Paper size and language are already stored at this point; only the three texts
                ' keep their previous values.
                Return False
            End If
        Next
        ' The texts are stored only after all three pass.
        Main.PreparePrint.Customer = txtCustomer.Text
        Main.PreparePrint.Title = txtTitle.Text
        Main.PreparePrint.DocNumber = txtDocNumber.Text
        ' Handed on to the menu, which saves them when the tool closes.
        ClassLibrary.config.PrintLanguage = Main.PreparePrint.Language.ToString
        ' Saved as strings such as "1" or "2".
        ClassLibrary.config.PrintSize = Main.PreparePrint.PaperSize.ToString
        Return True
    End Function

    ''' <summary>
    ''' PrintForm.PdfOut with the wait form shown; -9 (no report template) and -1 (export failed)
    ''' show their messages. Gives PdfOut's result.
    ''' </summary>
    Public Function PrintTo(ByVal fileName As String) As Integer
        Dim f As New frmPleaseWait()
        Dim ret As Integer
        Try
            ' Disabled because the DoEvents below could otherwise let a second click start another
            ' print while this one runs.
            Me.Enabled = False
            f.Show(Me)
            ' Lets the wait window paint before PdfOut blocks the UI thread.
            Application.DoEvents()
            ' The owner is cast to Main, so the form must be shown with a Main owner; any other
            ' owner type makes CType throw, and the Finally still restores the form.
            ret = PrintForm.PdfOut(fileName, CType(Owner, Main))
            ' For -9 the message names the paper size and language recorded by Store.
            If ret = -9 Then
                MeaageShow(ResourceMessage.MSG_037, Main.PreparePrint.PaperSizeNm, Main.PreparePrint.LanguageNm)
            ElseIf ret <> 0 Then
                MeaageShow(ResourceMessage.MSG_038)
            End If
        Finally
            ' Runs on success, failure and exception alike, so the form is never left disabled.
            f.Dispose()
            Me.Enabled = True
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Color.Empty returns each box to its default back color.
    ''' </summary>
    Private Sub ResetColor()
        txtCustomer.BackColor = Color.Empty
        txtTitle.BackColor = Color.Empty
        txtDocNumber.BackColor = Color.Empty
    End Sub

    Private Sub txt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtCustomer.Enter, txtTitle.Enter, txtDocNumber.Enter
        ' One handler serves all three boxes through Main.Select_All.
        Main.Select_All(sender, e)
    End Sub

End Class
