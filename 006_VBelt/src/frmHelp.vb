' Shows an about/help dialog with the version, a web link, a mail address and a disclaimer link,
' with text chosen by the UI language setting. Load fills the labels and stores the disclaimer
' target, and the link handlers pass those texts to the shell.
Imports ClassLibrary

Public Class frmHelp

    ''' <summary>
    ''' Set in Load and read only by the disclaimer link handler.
    ''' </summary>
    Dim strDISCLAIMER As String = ""

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub frmHelp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim strURL As String = ""
        Dim strAddress As String = ""
        Dim strVersion As String = ""

        strVersion = AppConfig.Version_Vi
        ' Only "1" and "2" are matched; any other value leaves URL, address and disclaimer empty.
        Select Case config.UILanguage
            Case "1"
                strURL = AppConfig.URL_J
                strAddress = AppConfig.Address_J
                strDISCLAIMER = AppConfig.Disclaimer_J
            Case "2"
                strURL = AppConfig.URL_E
                strAddress = AppConfig.Address_E
                strDISCLAIMER = AppConfig.Disclaimer_E
        End Select
        lblVersion.Text = "Ver " & strVersion
        lnkUrl.Text = strURL
        lnkAddress.Text = strAddress

        ' Gives initial focus to the Close button instead of a link.
        Me.ActiveControl = btnClose
    End Sub

    Private Sub lnkURL_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUrl.LinkClicked
        System.Diagnostics.Process.Start(lnkUrl.Text)
    End Sub

    Private Sub lnkAddress_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAddress.LinkClicked
        ' The mailto: prefix makes the shell open a mail client addressed to the shown text.
        System.Diagnostics.Process.Start("mailto:" & lnkAddress.Text)
    End Sub

    Private Sub lnkDisclaimer_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkDisclaimer.LinkClicked
        System.Diagnostics.Process.Start(strDISCLAIMER)
    End Sub
End Class
