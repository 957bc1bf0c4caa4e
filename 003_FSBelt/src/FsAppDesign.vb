''' <summary>
''' The application and design basis picked in frmMenuSelect, kept for the whole process.
''' </summary>
Public Class FsAppDesign
    ''' <summary>
    ''' A ClassLibrary.ClsConst.CST_FS_APPLI code.
    ''' </summary>
    Public Shared Appli As Integer
    ''' <summary>
    ''' A ClassLibrary.ClsConst.CST_FS_DESIGN code.
    ''' </summary>
    Public Shared Design As Integer
End Class
