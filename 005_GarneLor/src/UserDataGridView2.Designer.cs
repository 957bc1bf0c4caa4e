using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;
using GarneLor;

namespace GarneLor
{
    [DesignerGenerated()]
    public class UserDataGridView2 : DataGridView
    {
        private int MaxRow;


        public UserDataGridView2() : base()
        {
            MaxRow = 0;

            InitializeComponent();
        }


        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
        }

        public int GridMaxRows
        {
            get { return MaxRow; }
            set { MaxRow = value; }
        }

        protected override bool ProcessDialogKey(Keys keyData)
        {
            //shift + tap key...event override
            if ((keyData & Keys.Shift) == Keys.Shift & (keyData & Keys.KeyCode) == Keys.Tab)
            {
                return ProcessEnterKey(keyData, true);
            }

            //return 키 GRID 안에서의 기능재정의
            if ((keyData & Keys.KeyCode) == Keys.Return | (keyData & Keys.KeyCode) == Keys.Tab)
            {
                return ProcessEnterKey(keyData, false);
            }


            return base.ProcessDialogKey(keyData);
        }



        protected override bool ProcessDataGridViewKey(KeyEventArgs e)
        {
            if ((e.KeyData & Keys.Shift) == Keys.Shift & e.KeyCode == Keys.Tab)
            {
                return ProcessEnterKey(e.KeyData, true);
            }

            if (e.KeyCode == Keys.Return | e.KeyCode == Keys.Tab)
            {
                return ProcessEnterKey(e.KeyData, false);
            }

            return base.ProcessDataGridViewKey(e);
        }


        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (msg.Msg == 0x100)
            {
                if ((keyData & Keys.Control) == Keys.Control)
                {
                    if ((keyData & Keys.KeyCode) == Keys.Tab)
                    {
                        return true;
                    }
                }
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }


        public bool ProcessEnterKey(Keys keyData, bool flag = false)
        {

            if (this.CurrentCell == null)
            {
                return false;
            }
            int col = this.CurrentCell.ColumnIndex;
            bool readOnly;

            int row = this.CurrentCell.RowIndex;
            readOnly = false;
            if (((keyData & Keys.KeyCode) == Keys.Return) | ((((keyData & Keys.KeyCode) == Keys.Tab) && (!flag)) ? 1 : 0) != 0)
            {

                while (true)
                {
                    if (this.CurrentCell.ColumnIndex == this.ColumnCount - 1 & this.CurrentCell.RowIndex + 1 == this.RowCount - (this.NewRowIndex >= 0 ? 1 : 0))
                    {
                        return true;
                    }


                    if (this.CurrentCell.RowIndex + 1 == this.RowCount - (this.NewRowIndex >= 0 ? 1 : 0))
                    {
                        if (CurrentCell.ColumnIndex < ColumnCount - 1)
                        {
                            CurrentCell = Rows[0].Cells[CurrentCell.ColumnIndex + 1];
                            return true;
                        }
                        else if (CurrentCell.ColumnIndex == ColumnCount - 1)
                        {
                            CurrentCell = Rows[row].Cells[col];
                            return true;
                        }
                    }

                    readOnly = this.Rows[CurrentCell.RowIndex + 1].Cells[CurrentCell.ColumnIndex].ReadOnly;

                    if (this.CurrentCell.RowIndex + 1 >= this.GridMaxRows - 1)
                    {

                        if (CurrentCell.ColumnIndex == ColumnCount - 1)
                        {
                            CurrentCell = Rows[row].Cells[col];
                            return true;
                        }
                        else
                        {
                            CurrentCell = Rows[0].Cells[CurrentCell.ColumnIndex + 1];
                            if (!Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex].ReadOnly)
                            {
                                return true;
                            }
                        }

                    }

                    else if (readOnly)
                    {
                        if (this.CurrentCell.RowIndex + 1 >= this.GridMaxRows - 1)
                        {
                            CurrentCell = Rows[row].Cells[col];
                            return true;
                        }
                        else
                        {
                            CurrentCell = Rows[CurrentCell.RowIndex + 1].Cells[CurrentCell.ColumnIndex];
                        }

                    }

                    else
                    {
                        break;
                    }




                }

            }

            else
            {

                DataGridViewCell cell = this.CurrentCell;

                int row0, cols;


                while (true)
                {

                    if (cell.RowIndex == 0 & cell.ColumnIndex == 0 | cell.RowIndex == 0 & cell.ColumnIndex == 1 | (cell.RowIndex == 0 & cell.ColumnIndex == 2))
                    {
                        return true;

                    }
                    else if (Main.Input.InputMode == ModeType.InputModeEnum.MM_MODE)
                    {
                        if (cell.ColumnIndex == 3 & cell.RowIndex == 0)
                        {
                            return true;
                        }
                    }
                    else if (cell.ColumnIndex == 3 & cell.RowIndex == 0)
                    {

                        row0 = cell.RowIndex;
                        cols = cell.ColumnIndex;
                        int nAtime = this.RowCount;
                        while (nAtime >= 0)
                        {
                            if (cell.RowIndex == 0)
                            {
                                cell = Rows[this.RowCount - 2].Cells[cell.ColumnIndex - 1];
                                if (Rows[cell.RowIndex].Cells[cell.ColumnIndex].ReadOnly == false)
                                {
                                    this.CurrentCell = cell;
                                    return true;
                                }

                            }

                            else
                            {
                                cell = Rows[cell.RowIndex - 1].Cells[cell.ColumnIndex];
                                if (Rows[cell.RowIndex].Cells[cell.ColumnIndex].ReadOnly == false)
                                {
                                    this.CurrentCell = cell;
                                    return true;
                                }
                            }

                            if (nAtime == 0)
                            {
                                cell = Rows[row0].Cells[cols];
                                return true;
                            }

                            nAtime = nAtime - 1;
                        }
                    }

                    if (cell.ColumnIndex >= 3)
                    {
                        if (cell.RowIndex == 0)
                        {
                            cell = Rows[this.RowCount - 2].Cells[cell.ColumnIndex - 1];
                        }
                        else
                        {
                            cell = Rows[cell.RowIndex - 1].Cells[cell.ColumnIndex];
                        }

                    }
                    else if (cell.ColumnIndex == 0 | cell.ColumnIndex == 1)
                    {
                        cell = Rows[cell.RowIndex - 1].Cells[this.ColumnCount - 1];

                    }
                    else if (cell.ColumnIndex == 2)
                    {
                        if (Rows[cell.RowIndex].Cells[cell.ColumnIndex].ReadOnly)
                        {
                            cell = Rows[cell.RowIndex - 1].Cells[this.ColumnCount - 1];

                        }
                        else if (Rows[cell.RowIndex - 1].Cells[cell.ColumnIndex].ReadOnly)
                        {
                            return true;
                        }
                        else
                        {
                            cell = Rows[cell.RowIndex - 1].Cells[cell.ColumnIndex];

                        }
                    }
                    else
                    {
                        break;
                    }


                    if (Rows[cell.RowIndex].Cells[cell.ColumnIndex].ReadOnly == false)
                    {
                        this.CurrentCell = cell;
                        return true;
                    }

                }

            }



            return base.ProcessEnterKey(keyData);
        }

    }
}
