''' <summary>
''' Makes Enter and Tab walk across a row. ProcessDialogKey and ProcessDataGridViewKey send them to
''' ProcessRightKey, Shift+Tab is sent with flag True to walk backward, and ProcessCmdKey swallows
''' Ctrl+Tab key-downs (&amp;H100). Forward, the walk steps over read-only cells and leaves the
''' final move onto an editable cell to the base ProcessRightKey. It wraps from the last column to
''' column 0 of the next row, and stays put when the next row is RowCount - 1. Backward, it moves
''' left, wraps from column 0 or 1 to the end of the row above, and stops in the first row. Landing
''' on read-only column 3 ends the walk in either direction.
''' </summary>
Public Class UserDataGridView

    Public Sub New()

        ' デザイナサポートに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

#Region "Private Functions"

#End Region

#Region "Protected Functions"

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Shift+Tab
        If (keyData And Keys.Shift) = Keys.Shift AndAlso (keyData And Keys.KeyCode) = Keys.Tab Then
            Return ProcessRightKey(keyData, True)
            ' Enter or Tab
        ElseIf (keyData And Keys.KeyCode) = Keys.Enter Or (keyData And Keys.KeyCode) = Keys.Tab Then
            Return ProcessRightKey(keyData)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        ' Shift+Tab
        If (e.KeyData And Keys.Shift) = Keys.Shift AndAlso e.KeyCode = Keys.Tab Then
            Return ProcessRightKey(e.KeyData, True)
            ' Enter or Tab
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            Return ProcessRightKey(e.KeyData)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If msg.Msg = &H100 AndAlso (keyData And Keys.Control) = Keys.Control AndAlso (keyData And Keys.KeyCode) = Keys.Tab Then
            Return True
        End If  'ｺﾝﾄﾛｰﾙキーを押された場合は、移動しない

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public Function ProcessRightKey(ByVal keyData As Keys, Optional flag As Boolean = False) As Boolean

        Dim CurCell As Integer
        Dim CurRow As Integer

        Dim FlagKeyDataEnter As Boolean
        Dim FlagKeyDataTab As Boolean

        CurCell = (Me.CurrentCell.ColumnIndex)
        CurRow = (Me.CurrentCell.RowIndex)


        FlagKeyDataEnter = ((keyData And Keys.KeyCode) = Keys.Enter)

        If ((keyData And Keys.KeyCode) = Keys.Tab) And flag = False Then
            FlagKeyDataTab = True
        Else
            FlagKeyDataTab = False
        End If

        If FlagKeyDataEnter = True Or FlagKeyDataTab = True Then

            Do
                If (CurrentCell.ColumnIndex = Me.ColumnCount - 1 And CurrentCell.RowIndex + 1 = Me.RowCount - 1) Then
                    Return True
                ElseIf CurrentCell.ColumnIndex = Me.ColumnCount - 1 Then
                    If CurrentCell.RowIndex + 1 < Me.RowCount - 1 Then
                        CurrentCell = Rows(CurrentCell.RowIndex + 1).Cells(0)
                        Exit Do
                    Else
                        CurrentCell = Rows(CurRow).Cells(CurCell)
                        Return True
                    End If
                End If

                If Rows(Me.CurrentCell.RowIndex).Cells(Me.CurrentCell.ColumnIndex + 1).ReadOnly = True Then
                    CurrentCell = Me.Rows(CurrentCell.RowIndex).Cells(Me.CurrentCell.ColumnIndex + 1)
                    If CurrentCell.ColumnIndex = 3 Then
                        Return True
                    End If

                    If CurrentCell.ColumnIndex = Me.ColumnCount - 1 And CurrentCell.RowIndex + 1 < Me.RowCount - 1 Then
                        CurrentCell = Rows(CurrentCell.RowIndex + 1).Cells(0)
                        Exit Do
                    ElseIf CurrentCell.ColumnIndex = Me.ColumnCount - 1 And CurrentCell.RowIndex + 1 = Me.RowCount - 1 Then
                        CurrentCell = Me.Rows(CurRow).Cells(CurCell)
                        Return True
                    End If
                Else
                    Exit Do
                End If
            Loop

        Else
            Do
                If CurrentCell.ColumnIndex = 1 And CurrentCell.RowIndex + 1 = 1 Then
                    Return True
                ElseIf CurrentCell.ColumnIndex = 0 And CurrentCell.RowIndex = 0 Then
                    Return True
                ElseIf CurrentCell.ColumnIndex = 1 Or CurrentCell.ColumnIndex = 0 Then
                    If CurrentCell.RowIndex + 1 > 1 Then
                        CurrentCell = Rows(CurrentCell.RowIndex - 1).Cells(Me.ColumnCount - 1)
                        If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly = True Then
                            Do
                                CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)
                                If CurrentCell.ColumnIndex = Me.ColumnCount - 1 And CurrentCell.RowIndex + 1 = Me.RowCount - 1 Then
                                    Return True
                                End If
                                If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly = False Then
                                    Return True
                                End If
                            Loop
                        Else
                            Return True
                        End If
                    ElseIf CurrentCell.RowIndex + 1 = 1 Then
                        CurrentCell = Rows(CurRow).Cells(CurCell)
                        Return True
                    End If
                End If

                If CurrentCell.ColumnIndex <> 1 Then
                    If Rows(Me.CurrentCell.RowIndex).Cells(Me.CurrentCell.ColumnIndex - 1).ReadOnly = True Then
                        CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)
                        If CurrentCell.ColumnIndex = 3 Then
                            Return True
                        End If
                    Else
                        CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)
                        Return True
                    End If
                Else
                    CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)
                    Return True
                End If
            Loop

        End If

        Return MyBase.ProcessRightKey(keyData)

    End Function

#End Region

#Region "Public Functions"

#End Region


End Class
