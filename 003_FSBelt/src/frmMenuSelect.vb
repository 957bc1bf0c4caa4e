''' <summary>
''' The FS belt tool's first window, opened by the menu. It keeps the picked application and design
''' basis in FsAppDesign; OK returns to the menu, End (or the close box) leaves IsShow unset so the
''' program ends.
''' </summary>
Public Class frmMenuSelect

    Private Sub frmMenuSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The list indexes run one below the codes; before any choice the first item is shown.
        cboAppli.SelectedIndex = Math.Max(FsAppDesign.Appli - 1, 0)
        cboDesign.SelectedIndex = Math.Max(FsAppDesign.Design - 1, 0)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        FsAppDesign.Appli = cboAppli.SelectedIndex + 1
        FsAppDesign.Design = cboDesign.SelectedIndex + 1
        ClassLibrary.config.BeltDesignConfig.IsShow = True
        Me.Close()
    End Sub

    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

End Class
