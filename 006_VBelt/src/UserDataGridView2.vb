''' <summary>
''' A DataGridView that replaces Enter, Tab and Shift+Tab movement with a column-wise walk that
''' skips read-only cells. ProcessDialogKey and ProcessDataGridViewKey both catch these keys and
''' pass them to ProcessEnterKey, whose flag selects a backward walk for Shift+Tab, while
''' ProcessCmdKey swallows Ctrl+Tab. Forward moves go down a column and then to the top of the next
''' column, bounded by GridMaxRows and RowCount. Backward moves go up and then to the bottom of the
''' previous column, and read the shared Main.Input.InputMode.
''' </summary>
Public Class UserDataGridView2
    Inherits DataGridView
    Private MaxRow As Integer = 0

    Public Sub New()
        Call InitializeComponent()
    End Sub
    ''' <summary>
    ''' Row limit for the forward walk: once the next row index reaches GridMaxRows - 1, the walk
    ''' leaves the column. Left at 0 the limit is -1, so every forward press jumps to the top of the
    ''' next column.
    ''' </summary>
    Public Property GridMaxRows() As Integer
        Get
            Return MaxRow
        End Get
        Set(ByVal value As Integer)
            MaxRow = value
        End Set
    End Property

#Region "Key Event"
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Shift+Tab is tested first because the plain Tab test below would also match it and send
        ' it forward.
        If (keyData And Keys.Shift) = Keys.Shift AndAlso (keyData And Keys.KeyCode) = Keys.Tab Then
            Return ProcessEnterKey(keyData, True)
        End If

        If (keyData And Keys.KeyCode) = Keys.Enter Or (keyData And Keys.KeyCode) = Keys.Tab Then
            Return ProcessEnterKey(keyData, False)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Same routing as ProcessDialogKey, for keys arriving through the grid's own key handling.
    ''' Here e.KeyCode already has the modifiers stripped.
    ''' </summary>
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
        If (e.KeyData And Keys.Shift) = Keys.Shift AndAlso e.KeyCode = Keys.Tab Then
            Return ProcessEnterKey(e.KeyData, True)
        End If

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            Return ProcessEnterKey(e.KeyData, False)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' 256 is the Windows key-down message, so only the key-down of Ctrl+Tab is consumed. All
        ' other messages and keys go to the base.
        If msg.Msg = 256 AndAlso (keyData And Keys.Control) = Keys.Control AndAlso (keyData And Keys.KeyCode) = Keys.Tab Then
            Return True ' Bock CTRL+TAB FROM GOING TO NEXT CONTROL…………..
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If
    End Function

    ''' <summary>
    ''' Returns False when there is no current cell, otherwise True when the move is handled here.
    ''' Enter, or Tab with flag False, walks forward; anything else walks backward.
    ''' </summary>
    Public Function ProcessEnterKey(ByVal keyData As Keys, Optional ByVal flag As Boolean = False) As Boolean
        If CurrentCell Is Nothing Then Return False
        Dim startCol As Integer = CurrentCell.ColumnIndex
        Dim startRow As Integer = CurrentCell.RowIndex
        Dim belowReadOnly As Boolean = False

        If (keyData And Keys.KeyCode) = Keys.Enter Or ((keyData And Keys.KeyCode) = Keys.Tab And flag = False) Then
#Region "Skip ReadOnly Column"
            ' CurrentCell itself moves step by step. Each pass either returns, steps onto the
            ' read-only cell below and repeats, or exits so the base Enter handling makes the last
            ' move.
            While True
                ' The last row (RowCount - 1) is never entered; from the row above it in the last
                ' column the cursor goes back to where it started.
                If CurrentCell.RowIndex + 1 >= RowCount - 1 AndAlso CurrentCell.ColumnIndex < ColumnCount - 1 Then
                    ' Example: with RowCount 5 and four columns, a press at row 3 column 1 gives 4
                    ' >= 4, so the cursor goes to row 0 column 2 and stays there if that cell is
                    ' editable.
                    CurrentCell = Rows(0).Cells(CurrentCell.ColumnIndex + 1)
                    If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly = False Then Return True
                ElseIf CurrentCell.RowIndex + 1 >= RowCount - 1 AndAlso CurrentCell.ColumnIndex = ColumnCount - 1 Then
                    CurrentCell = Rows(startRow).Cells(startCol)
                    Return True
                End If
                belowReadOnly = Rows(CurrentCell.RowIndex + 1).Cells(CurrentCell.ColumnIndex).ReadOnly
                If CurrentCell.RowIndex + 1 >= GridMaxRows - 1 Then
                    If CurrentCell.ColumnIndex = ColumnCount - 1 Then
                        CurrentCell = Rows(startRow).Cells(startCol)
                        Return True
                    Else
                        CurrentCell = Rows(0).Cells(CurrentCell.ColumnIndex + 1)
                    End If

                    If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly = False Then Return True

                ElseIf belowReadOnly = True Then
                    If CurrentCell.RowIndex + 1 >= GridMaxRows - 1 Then
                        CurrentCell = Rows(startRow).Cells(startCol)
                        Return True
                    End If
                    ' Standing on the read-only cell lets the next pass look one row further down.
                    CurrentCell = Rows(CurrentCell.RowIndex + 1).Cells(CurrentCell.ColumnIndex)
                Else : Exit While
                End If
            End While
#End Region
        Else
#Region "Skip ReadOnly Column"

            ' The candidate is tracked in a local cell, and CurrentCell is only assigned once an
            ' editable cell is found.
            Dim CurrCell As DataGridViewCell = Me.CurrentCell
            While (True)

                ' Row 0 of the first three columns is a stop: the press is consumed and the cursor
                ' stays put.
                If (CurrCell.RowIndex = 0 And CurrCell.ColumnIndex = 0) OrElse (CurrCell.RowIndex = 0 AndAlso CurrCell.ColumnIndex = 1) _
          OrElse (CurrCell.RowIndex = 0 AndAlso CurrCell.ColumnIndex = 2) Then
                    Return True
                ElseIf Main.Input.InputMode = 0 Then
                    If CurrCell.ColumnIndex = 3 And CurrCell.RowIndex = 0 Then
                        Return True

                    End If

                ElseIf CurrCell.ColumnIndex = 3 And CurrCell.RowIndex = 0 Then
                    Dim fromCol, fromRow As Integer
                    fromRow = CurrCell.RowIndex
                    fromCol = CurrCell.ColumnIndex
                    ' Otherwise, row 0 column 3 scans column 2 upward from row RowCount - 2, for
                    ' at most RowCount + 1 steps. If no editable cell turns up, the press is
                    ' consumed without moving.
                    For X As Integer = RowCount To 0 Step -1
                        If CurrCell.RowIndex = 0 Then
                            CurrCell = Me.Rows(RowCount - 2).Cells(CurrCell.ColumnIndex - 1)
                            If Rows(CurrCell.RowIndex).Cells(CurrCell.ColumnIndex).ReadOnly = False Then Me.CurrentCell = CurrCell : Return True
                        Else
                            CurrCell = Rows(CurrCell.RowIndex - 1).Cells(CurrCell.ColumnIndex)
                            If Rows(CurrCell.RowIndex).Cells(CurrCell.ColumnIndex).ReadOnly = False Then Me.CurrentCell = CurrCell : Return True
                        End If

                        If X = 0 Then CurrCell = Rows(fromRow).Cells(fromCol) : Return True
                    Next

                End If

                ' Example: at row 0 column 4 the candidate becomes row RowCount - 2 of column 3;
                ' at row 2 column 4 it becomes row 1 of column 4.
                If CurrCell.ColumnIndex >= 3 Then
                    If CurrCell.RowIndex = 0 Then
                        CurrCell = Me.Rows(RowCount - 2).Cells(CurrCell.ColumnIndex - 1)
                    Else
                        CurrCell = Rows(CurrCell.RowIndex - 1).Cells(CurrCell.ColumnIndex)
                    End If
                ElseIf CurrCell.ColumnIndex = 0 OrElse CurrCell.ColumnIndex = 1 Then
                    ' Columns 0 and 1 wrap to the last column of the row above.
                    CurrCell = Rows(CurrCell.RowIndex - 1).Cells(ColumnCount - 1)
                ElseIf CurrCell.ColumnIndex = 2 Then
                    ' In column 2, a read-only current cell wraps like columns 0 and 1. An
                    ' editable one moves up, unless the cell above is read-only, in which case the
                    ' cursor stays.
                    If Rows(CurrCell.RowIndex).Cells(CurrCell.ColumnIndex).ReadOnly = True Then
                        CurrCell = Me.Rows(CurrCell.RowIndex - 1).Cells(ColumnCount - 1)
                    Else
                        If Rows(CurrCell.RowIndex - 1).Cells(CurrCell.ColumnIndex).ReadOnly = True Then
                            Return True
                        Else
                            CurrCell = Rows(CurrCell.RowIndex - 1).Cells(CurrCell.ColumnIndex)
                        End If

                    End If
                Else
                    Exit While
                End If
                ' A read-only candidate sends the loop round again from that cell.
                If Rows(CurrCell.RowIndex).Cells(CurrCell.ColumnIndex).ReadOnly = False Then
                    Me.CurrentCell = CurrCell
                    Return True
                End If

            End While
#End Region

        End If

        ' Reached when the forward walk finds an editable cell below, or when the backward walk
        ' meets a column index outside the cases above.
        Return MyBase.ProcessEnterKey(keyData)


    End Function
#End Region

End Class
