' Checks the FS belt tool's first window: OK stores the picked application and design basis in
' FsAppDesign and sets IsShow, and a reopened window shows the kept design while End leaves both
' FsAppDesign and IsShow as they were.
Imports ClassLibrary
Imports FSBelt

Public Class MenuSelectTests

    Private Shared Sub Pick(ByVal f As frmMenuSelect, ByVal appli As Integer, ByVal design As Integer, ByVal button As String)
        ' Show raises Load first, so the picks replace what Load selected; the list indexes run
        ' one below the codes.
        f.Show()
        CType(f.Controls.Find("cboAppli", False)(0), ComboBox).SelectedIndex = appli - 1
        CType(f.Controls.Find("cboDesign", False)(0), ComboBox).SelectedIndex = design - 1
        CType(f.Controls.Find(button, False)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub OkKeepsChoiceAndReturnsToMenu_EndEndsWithoutChange()
        ' IsShow is reset so the test can see whether OK sets it.
        config.BeltDesignConfig.InitIsShow()
        Dim f As New frmMenuSelect()
        Pick(f, ClsConst.CST_FS_APPLI.LIFTER, ClsConst.CST_FS_DESIGN.ACTUAL, "btnOK")
        Assert.False(f.Visible)
        Assert.True(config.BeltDesignConfig.IsShow)
        Assert.Equal(CInt(ClsConst.CST_FS_APPLI.LIFTER), FsAppDesign.Appli)
        Assert.Equal(CInt(ClsConst.CST_FS_DESIGN.ACTUAL), FsAppDesign.Design)

        ' Reopened, the window shows the kept choice; End leaves it and IsShow untouched.
        config.BeltDesignConfig.InitIsShow()
        Dim g As New frmMenuSelect()
        g.Show()
        Assert.Equal(CInt(ClsConst.CST_FS_DESIGN.ACTUAL) - 1, CType(g.Controls.Find("cboDesign", False)(0), ComboBox).SelectedIndex)
        Pick(g, ClsConst.CST_FS_APPLI.POWER, ClsConst.CST_FS_DESIGN.MASS, "btnEnd")
        ' End leaves IsShow at the False that InitIsShow set.
        Assert.False(config.BeltDesignConfig.IsShow)
        Assert.Equal(CInt(ClsConst.CST_FS_DESIGN.ACTUAL), FsAppDesign.Design)
    End Sub

End Class
