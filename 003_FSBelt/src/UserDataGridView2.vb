''' <summary>
''' Makes Enter and Tab walk down columns. ProcessDialogKey and ProcessDataGridViewKey send them to
''' ProcessEnterKey unless there is no CurrentCell, Shift+Tab walks back with flag True, and
''' Ctrl+Tab key-downs are swallowed. Forward, the walk skips read-only cells downward and leaves
''' the last step to the base ProcessEnterKey. Near GridMaxRows or the last two rows, it jumps to
''' row 0 of the next column, or stays put in the last column. With GridMaxRows at its default of 0,
''' every forward key jumps columns. Backward, the walk climbs the column, wraps to row RowCount - 2
''' of the previous column, and stops on row 0 of columns 0 to 2.
''' </summary>
Public Class UserDataGridView2
    Private MaxRow As Integer = 0

    Public Sub New()

        ' デザイナ サポートに必要です。
        InitializeComponent()

        ' InitializeComponent 呼び出しの後で初期化を追加します。

    End Sub

    Public Property GridMaxRows() As Integer
        Get
            GridMaxRows = MaxRow
        End Get
        Set(ByVal value As Integer)
            MaxRow = value
        End Set
    End Property

#Region "Private Functions"

#End Region

#Region "Protected Functions"

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If Me.CurrentCell Is Nothing Then Return MyBase.ProcessDialogKey(keyData)
        ' Shift+Tab
        If (keyData And Keys.Shift) = Keys.Shift AndAlso (keyData And Keys.KeyCode) = Keys.Tab Then
            Return ProcessEnterKey(keyData, True)
            ' Enter or Tab
        ElseIf (keyData And Keys.KeyCode) = Keys.Enter Or (keyData And Keys.KeyCode) = Keys.Tab Then
            Return ProcessEnterKey(keyData)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function
    Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        If Me.CurrentCell Is Nothing Then Return MyBase.ProcessDataGridViewKey(e)
        ' Shift+Tab
        If (e.KeyData And Keys.Shift) = Keys.Shift AndAlso e.KeyCode = Keys.Tab Then
            Return ProcessEnterKey(e.KeyData, True)
            ' Enter or Tab
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            Return ProcessEnterKey(e.KeyData)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If msg.Msg = &H100 AndAlso (keyData And Keys.Control) = Keys.Control AndAlso (keyData And Keys.KeyCode) = Keys.Tab Then
            Return True
        End If  'ｺﾝﾄﾛｰﾙキーを押された場合は、移動しない

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Public Function ProcessEnterKey(ByVal keyData As Keys, Optional flag As Boolean = False) As Boolean

        Dim CurCell As Integer
        Dim CurRow As Integer
        Dim CurrentCellRead As Boolean = False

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
                ' From the last column of the last two rows there is nowhere to go.
                If (CurrentCell.ColumnIndex = Me.ColumnCount - 1 And CurrentCell.RowIndex + 1 >= Me.RowCount - 1) Then
                    CurrentCell = Rows(CurRow).Cells(CurCell)
                    Return True
                ElseIf CurrentCell.RowIndex + 1 >= Me.RowCount - 1 Then
                    If CurrentCell.ColumnIndex < Me.ColumnCount - 1 Then
                        CurrentCell = Rows(0).Cells(CurrentCell.ColumnIndex + 1)
                        Return True
                    ElseIf CurrentCell.ColumnIndex = Me.ColumnCount - 1 Then
                        CurrentCell = Rows(CurRow).Cells(CurCell)
                        Return True
                    End If
                End If

                ' Read before the GridMaxRows test. The row below exists because the
                ' last two rows already returned above.
                CurrentCellRead = Rows(CurrentCell.RowIndex + 1).Cells(CurrentCell.ColumnIndex).ReadOnly

                If CurrentCell.RowIndex + 1 >= GridMaxRows - 1 Then
                    If CurrentCell.ColumnIndex = Me.ColumnCount - 1 Then
                        CurrentCell = Rows(CurRow).Cells(CurCell)
                        Return True
                    Else
                        CurrentCell = Rows(0).Cells(CurrentCell.ColumnIndex + 1)
                        If Rows(CurrentCell.RowIndex).Cells(CurrentCell.ColumnIndex).ReadOnly = False Then
                            Return True
                        End If
                    End If
                ElseIf CurrentCellRead = True Then
                    If CurrentCell.RowIndex + 1 >= GridMaxRows - 1 Then
                        CurrentCell = Rows(CurRow).Cells(CurCell)
                        Return True
                    Else
                        CurrentCell = Rows(CurrentCell.RowIndex + 1).Cells(CurrentCell.ColumnIndex)
                    End If
                Else
                    Exit Do
                End If
            Loop

        Else
            Dim CellIdxRow As Integer
            Dim CellIdxCol As Integer
            Dim Cell As DataGridViewCell = CurrentCell
            Do
                If Cell.RowIndex = 0 AndAlso Cell.ColumnIndex = 0 Then
                    Return True
                ElseIf Cell.RowIndex = 0 AndAlso Cell.ColumnIndex = 1 Then
                    Return True
                ElseIf Cell.RowIndex = 0 AndAlso Cell.ColumnIndex = 2 Then
                    Return True
                Else

                    If FsAppDesign.Design = 2 Then
                        If Cell.ColumnIndex = 3 AndAlso Cell.RowIndex = 0 Then
                            Return True
                        End If
                    Else
                        If Cell.ColumnIndex = 3 AndAlso Cell.RowIndex = 0 Then

                            CellIdxRow = Cell.RowIndex
                            CellIdxCol = Cell.ColumnIndex

                            For i As Integer = RowCount To 0 Step -1
                                If Cell.RowIndex = 0 Then
                                    Cell = Rows(RowCount - 2).Cells(Cell.ColumnIndex - 1)
                                    If Rows(Cell.RowIndex).Cells(Cell.ColumnIndex).ReadOnly = False Then
                                        CurrentCell = Cell
                                        Return True
                                    End If
                                Else
                                    Cell = Rows(Cell.RowIndex - 1).Cells(Cell.ColumnIndex)
                                    If Rows(Cell.RowIndex).Cells(Cell.ColumnIndex).ReadOnly = False Then
                                        CurrentCell = Cell
                                        Return True
                                    End If
                                End If
                                If i = 0 Then
                                    Cell = Rows(CellIdxRow).Cells(CellIdxCol)
                                    Return True
                                End If
                            Next
                        End If
                    End If

                    If Cell.ColumnIndex >= 3 Then
                        If Cell.RowIndex = 0 Then
                            Cell = Rows(RowCount - 2).Cells(Cell.ColumnIndex - 1)
                        Else
                            Cell = Rows(Cell.RowIndex - 1).Cells(Cell.ColumnIndex)
                        End If

                    ElseIf Cell.ColumnIndex = 0 OrElse Cell.ColumnIndex = 1 Then
                        Cell = Rows(Cell.RowIndex - 1).Cells(Me.ColumnCount - 1)
                    ElseIf Cell.ColumnIndex = 2 Then
                        If Rows(Cell.RowIndex).Cells(Cell.ColumnIndex).ReadOnly = True Then
                            Cell = Rows(Cell.RowIndex - 1).Cells(Me.ColumnCount - 1)
                        Else
                            If Rows(Cell.RowIndex - 1).Cells(Cell.ColumnIndex).ReadOnly = True Then
                                Return True
                            End If
                            Cell = Rows(Cell.RowIndex - 1).Cells(Cell.ColumnIndex)
                        End If
                    Else
                        Exit Do
                    End If
                End If
                If Rows(Cell.RowIndex).Cells(Cell.ColumnIndex).ReadOnly = False Then
                    CurrentCell = Cell
                    Return True
                End If
            Loop


        End If

        Return MyBase.ProcessEnterKey(keyData)

    End Function

#End Region

#Region "Public Functions"

#End Region


End Class
