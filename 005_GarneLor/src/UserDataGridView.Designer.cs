using Microsoft.VisualBasic.CompilerServices;
using System.ComponentModel;
using System.Diagnostics;
using System.Windows.Forms;

namespace GarneLor
{
    [DesignerGenerated()]
    public class UserDataGridView : DataGridView
    {
        public UserDataGridView() : base()
        {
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

        //프로젝트에서 마우스 및 키보드 동작을 사용자의 요구사항에 맞게 재정의 함.
        //Text with key 이벤트에 대한 재정의(이벤트로서의 재정의가 아님) 및 사용자가 요구하는 방식대로 재정의 함.
        protected override bool ProcessDialogKey(Keys keyData)
        {
            //shift + tap key...event override
            //shift + tap 키에 대한 이벤트 정의.이벤트라고 보기보단 ProceesRightKet(이벤트)으로 이벤트로 넘어가다가 true를 리턴하면 모든 이벤트가 멈춰버리는 오글오글한 방식이지만 문제 없이 잘 동작함.
            //flag옵션 : 옵션의경우 VB를 넘어오는 과정에서 추가되었으나 dataGridView(c) 에서는 매개변수 기본값을 설정해줌으로서 사용하지 않아도 문제가 없음.
            if ((keyData & Keys.Shift) == Keys.Shift & (keyData & Keys.KeyCode) == Keys.Tab)
            {
                return ProcessRightKey(keyData, true);
            }

            //return 키 GRID 안에서의 기능재정의
            //옵션은 동일하게 default값을 주어 추가 매개변수 없이 넘어오도록 수정.
            if ((keyData & Keys.KeyCode) == Keys.Return | (keyData & Keys.KeyCode) == Keys.Tab)
            {
                return ProcessRightKey(keyData);
            }


            return base.ProcessDialogKey(keyData);
        }



        protected override bool ProcessDataGridViewKey(KeyEventArgs e)
        {
            //shift + tap키에 대한 재정의 상동(process dialog key와 동일 참조)
            if ((e.KeyData & Keys.Shift) == Keys.Shift & e.KeyCode == Keys.Tab)
            {
                return ProcessRightKey(e.KeyData, true);
            }
            //상동 둘다 넣어도 무방.
            if (e.KeyCode == Keys.Return | e.KeyCode == Keys.Tab)
            {
                return ProcessRightKey(e.KeyData);
            }

            return base.ProcessDataGridViewKey(e);
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (msg.Msg==0x100)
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

        //return, tap 키에 대한 이펙트 재정의.
        public bool ProcessRightKey(Keys keyData, bool flag = false)
        {
            if (this.CurrentCell == null)
            {
                return false;
            }
            int col = this.CurrentCell.ColumnIndex;
            int row = this.CurrentCell.RowIndex;
            int rowEnd = this.NewRowIndex >= 0 ? this.RowCount - 1 : this.RowCount;

            if (((keyData & Keys.KeyCode) == Keys.Return) | ((((keyData & Keys.KeyCode) == Keys.Tab) && (!flag)) ? 1 : 0) != 0)
            {

                while (true)
                {
                    //마지막 행과 열에 커서를 위치시키고 return / tap 키 입력시 스킵해버리는 로직이 존재.
                    if (this.CurrentCell.ColumnIndex == this.ColumnCount - 1 &
                        this.CurrentCell.RowIndex + 1 == rowEnd)
                    {
                        return true;
                    }


                    if (CurrentCell.ColumnIndex == ColumnCount - 1)
                    {

                        if (CurrentCell.RowIndex + 1 < rowEnd)
                        {
                            CurrentCell = Rows[CurrentCell.RowIndex + 1].Cells[0];
                            break;
                        }
                        else if (CurrentCell.RowIndex + 1 == rowEnd)
                        {
                            CurrentCell = Rows[row].Cells[col];
                            return true;
                        }

                    }
                    if (this.Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex + 1].ReadOnly)
                    {
                        CurrentCell = Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex + 1];
                        if (CurrentCell.ColumnIndex == 3)
                        {
                            return true;
                        }

                        if (this.CurrentCell.ColumnIndex == this.ColumnCount - 1 & this.CurrentCell.RowIndex + 1 < rowEnd)
                        {
                            this.CurrentCell = this.Rows[this.CurrentCell.RowIndex + 1].Cells[0];
                            break;
                        }
                        else if (CurrentCell.ColumnIndex == ColumnCount - 1 & this.CurrentCell.RowIndex + 1 == rowEnd)
                        {
                            CurrentCell = Rows[row].Cells[col];
                            return true;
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
                while (true)
                {

                    if (CurrentCell.ColumnIndex == 1 && CurrentCell.RowIndex + 1 == 1)
                    {
                        return true;

                    }
                    else if (CurrentCell.ColumnIndex == 0 && CurrentCell.RowIndex == 0)
                    {
                        return true;
                    }
                    else if (CurrentCell.ColumnIndex == 1 | CurrentCell.ColumnIndex == 0)
                    {
                        if (CurrentCell.RowIndex + 1 > 1)
                        {
                            CurrentCell = this.Rows[CurrentCell.RowIndex - 1].Cells[ColumnCount - 1];

                            if (Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex].ReadOnly)
                            {
                                while (true)
                                {

                                    CurrentCell = Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex - 1];

                                    if (CurrentCell.ColumnIndex == ColumnCount - 1 & this.CurrentCell.RowIndex + 1 == RowCount - 1)
                                    {
                                        return true;
                                    }
                                    if (!Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex].ReadOnly)
                                    {
                                        return true;
                                    }
                                }

                            }
                            return true;
                        }
                        else if (CurrentCell.RowIndex + 1 == 1)
                        {
                            CurrentCell = Rows[row].Cells[col];
                            return true;
                        }

                    }

                    if (CurrentCell.ColumnIndex != 1 && this.Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex - 1].ReadOnly)
                    {
                        CurrentCell = Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex - 1];
                        if (CurrentCell.ColumnIndex == 3)
                        {
                            return true;
                        }
                    }
                    else
                    {
                        CurrentCell = Rows[CurrentCell.RowIndex].Cells[CurrentCell.ColumnIndex - 1];
                        return true;
                    }

                }


            }
            return base.ProcessRightKey(keyData);
        }
      
    }
}
