''' <summary>
''' A DataGridView subclass that makes Enter and Tab move to the next editable cell on the right,
''' wrapping to the next row, and makes Shift+Tab move backwards; Ctrl+Tab key-downs are swallowed.
''' ProcessDialogKey and ProcessDataGridViewKey both send these keys to ProcessRightKey, with flag
''' True for Shift+Tab, so keys arriving by either path behave alike. ProcessRightKey steps over
''' read-only cells, stops on column 3 and never enters the last row. It then either returns True
''' itself or leaves the final step to the base Right-arrow handling.
''' </summary>
Public Class UserDataGridView
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Shift+Tab is tested first, because the plain Tab test below would also match it.
        If ((keyData And Keys.Shift) = Keys.Shift) AndAlso ((keyData And Keys.KeyCode) = Keys.Tab) Then
            Return Me.ProcessRightKey(keyData, True)
        End If

        If ((keyData And Keys.KeyCode) = Keys.Enter Or (keyData And Keys.KeyCode) = Keys.Tab) Then
            Return Me.ProcessRightKey(keyData, False)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessDataGridViewKey(ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        If ((e.KeyData And Keys.Shift) = Keys.Shift) AndAlso (e.KeyCode = Keys.Tab) Then
            Return Me.ProcessRightKey(e.KeyData, True)
        End If

        If (e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab) Then
            Return Me.ProcessRightKey(e.KeyData, False)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' &H100 is the Windows WM_KEYDOWN message; returning True marks Ctrl+Tab as handled, so
        ' the base class never acts on it.
        If (msg.Msg = &H100 AndAlso (keyData And Keys.Control) = Keys.Control AndAlso (keyData And Keys.KeyCode) = Keys.Tab) Then
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public Function ProcessRightKey(ByVal keyData As System.Windows.Forms.Keys, Optional ByVal flag As Boolean = False) As Boolean
        Dim i, j As Integer
        Dim flgEnter, flgTab As Boolean
        Dim Idx As Integer
        ' The starting cell is saved so that paths which reach a boundary can put the selection
        ' back there.
        i = CurrentCell.ColumnIndex
        j = CurrentCell.RowIndex

        flgEnter = ((keyData And Keys.KeyCode) = Keys.Enter)
        ' Only Enter or unshifted Tab moves forward; Shift+Tab, or any other key passed in, takes
        ' the backward branch.
        flgTab = ((keyData And Keys.KeyCode) = Keys.Tab And Not flag)

        If flgEnter Or flgTab Then
            Do

                ' Index RowCount - 1 is the last row, and it is never entered. With RowCount 5, a
                ' cell in the last column of row 3 ends the walk there.
                If CurrentCell.ColumnIndex = ColumnCount - 1 And CurrentCell.RowIndex + 1 = RowCount - 1 Then
                    Return True
                End If

                If CurrentCell.ColumnIndex = ColumnCount - 1 Then
                    Idx = CurrentCell.RowIndex + 1

                    If Idx < RowCount - 1 Then
                        ' Exit Do leaves the step to the base call at the end, which moves one
                        ' cell on, so a row wrap lands on column 1.
                        CurrentCell = Rows(Idx).Cells(0)
                        Exit Do

                    ElseIf Idx = RowCount - 1 Then
                        CurrentCell = Rows(j).Cells(i)
                        Return True
                    End If
                End If

                ' Read-only neighbours are entered one at a time while the loop repeats, and
                ' column 3 stops the walk even when it is read-only. An editable neighbour ends
                ' the loop and the base call moves into it.
                If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex + 1).ReadOnly Then
                    CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex + 1)

                    If CurrentCell.ColumnIndex = 3 Then
                        Return True
                    End If

                    If CurrentCell.ColumnIndex = ColumnCount - 1 And CurrentCell.RowIndex + 1 < RowCount - 1 Then
                        CurrentCell = Rows(CurrentCell.RowIndex + 1).Cells(0)
                        Exit Do
                    ElseIf CurrentCell.ColumnIndex = ColumnCount - 1 And CurrentCell.RowIndex + 1 = RowCount - 1 Then
                        CurrentCell = Rows(j).Cells(i)
                        Return True
                    End If
                Else
                    Exit Do
                End If
            Loop

        Else
            Do

                ' Column 0 or 1 of row 0 is the start of the grid, so the backward walk stops
                ' there.
                If CurrentCell.ColumnIndex = 1 AndAlso CurrentCell.RowIndex + 1 = 1 Then
                    Return True
                End If

                If CurrentCell.ColumnIndex = 0 AndAlso CurrentCell.RowIndex = 0 Then
                    Return True
                End If


                ' From column 0 or 1 of a later row, the selection wraps to the last column of the
                ' previous row and then steps left until it finds an editable cell.
                If (CurrentCell.ColumnIndex = 1 OrElse CurrentCell.ColumnIndex = 0) Then
                    Idx = CurrentCell.RowIndex + 1
                    If Idx > 1 Then
                        CurrentCell = Rows(CurrentCell.RowIndex - 1).Cells(ColumnCount - 1)

                        If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly Then
                            Do
                                CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)

                                If CurrentCell.ColumnIndex = ColumnCount - 1 And CurrentCell.RowIndex + 1 = RowCount - 1 Then

                                    Return True
                                End If

                                If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly = False Then Exit Do
                            Loop
                        End If
                        Return True
                    ElseIf Idx = 1 Then
                        CurrentCell = Rows(j).Cells(i)
                        Return True
                    End If
                End If

                ' Elsewhere, read-only cells to the left are stepped through, with column 3 again
                ' stopping the walk; the first editable cell is selected and True is returned.
                If CurrentCell.ColumnIndex <> 1 AndAlso Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1).ReadOnly Then
                    CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)

                    If CurrentCell.ColumnIndex = 3 Then
                        Return True
                    End If
                Else
                    CurrentCell = Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex - 1)
                    Return True
                End If
            Loop
        End If
        ' Reached only when the forward loop ends with Exit Do.
        Return MyBase.ProcessRightKey(keyData)
    End Function
End Class
