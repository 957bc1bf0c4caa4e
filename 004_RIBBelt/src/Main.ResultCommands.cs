/*
 * Recalculates and shows the chosen belt drive's result on the result tab. btnRecalc_Click checks
 * the tension, spring-pulley and belt-count boxes that Result.SelectTension calls for and writes
 * the accepted values into the shared Result. It then rebuilds the candidate's conditions through
 * Result.CalcResult and Recommend.SetRecommend. Finally it tests the initial tension against a
 * span tension from GetSpanTention or the stored maximum; a rejection puts back deep copies taken
 * at the start. SetResult, InitItem_ResultTab and the print handler fill, clear or hand on the
 * same controls, and nested cell, item and comparer types serve the grids.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GarneLor;
using ClassLibrary;
using Message = ClassLibrary.Message;
using Utils = ClassLibrary.Utils;


namespace RIB_Belt
{
    public partial class Main : System.Windows.Forms.Form
    {

        /// <summary>
        /// Static, so every Main instance and every reader of Main.Input and the fields below
        /// shares one set of design objects; btnRecalc_Click reassigns Result when it restores its
        /// backup.
        /// </summary>
        public static RIB_Belt.Input Input;
        public static RIB_Belt.Input Inputc;
        public static RIB_Belt.Calc Calc;
        public static RIB_Belt.Recommend Recommend;
        public static RIB_Belt.Adjust Adjust;
        public static RIB_Belt.Result Result;
        public static RIB_Belt.Picture Picture;
        /// <summary>
        /// When set, InitItem_ResultTab leaves the tension option as it is instead of checking
        /// optLogicalTension.
        /// </summary>
        public bool ReadFlg;
        /// <summary>
        /// Set true when chkTensionValidity rejects the initial tension in btnRecalc_Click.
        /// </summary>
        public bool TenChkFlg;

        /// <summary>
        /// Controls of the result tab, read and written by the handlers below.
        /// </summary>
        internal virtual Label lblResultRotation { get; set; }
        internal virtual Label lblResultForm { get; set; }
        internal virtual Label lblResultSpec { get; set; }
        internal virtual Label lblResultArea { get; set; }
        internal virtual DataGridView grdLayoutResult { get; set; }
        internal virtual PictureBox pctResult { get; set; }
        internal virtual Label lblSFResult { get; set; }
        internal virtual Label lblResultService { get; set; }
        internal virtual PictureBox pbxBelt1 { get; set; }
        internal virtual Label lblInputNumber { get; set; }
        internal virtual Label lblBeltLengthText { get; set; }
        internal virtual Label lblBeltNumberText { get; set; }
        internal virtual Label lblBeltSizeText { get; set; }
        private DataGridView grdCalcResult { get; set; }
        internal virtual TextBox txtInputNumber { get; set; }
        internal virtual TextBox TxtWarningMessage { get; set; }
        internal virtual Label lblBeltLengthUnit { get; set; }
        internal virtual Label lblBeltNumberUnit { get; set; }
        internal virtual TextBox txtPullyNo { get; set; }
        internal virtual TextBox txtInitTension { get; set; }
        internal virtual RadioButton optLogicalTension { get; set; }
        internal virtual Label lblInitTension { get; set; }
        internal virtual Label lblPullyNo { get; set; }
        




        /// <summary>
        /// Every failed check shows its message, paints the box red, focuses it and returns before
        /// any calculation, so Result may already hold values accepted by earlier checks in the
        /// same click (for example DInitialTension) while the grid still shows the last run.
        /// </summary>
        private void btnRecalc_Click(object sender, EventArgs e)
        {
            var backupresult = new RIB_Belt.Result();
            var backuprecommend = default(RIB_Belt.BeltRecommend);

            // The copies are taken before SetSettingCond or any check writes to Result, so the
            // rejection branch of the tension check can put the whole state back as it was when
            // the button was pressed.
            backupresult = DeepCopyHelper.DeepCopy(Result);
            backuprecommend = DeepCopyHelper.DeepCopy(Recommend.GetRecommend());
            
            try
            {
                SetSettingCond();
                // SelectTension 1 and 3 need the initial tension, 2 and 3 need the spring pulley
                // number; 3 therefore runs both blocks.
                if (Result.SelectTension == 1 | Result.SelectTension == 3)
                {
                    // An empty box gives MSG_011 with the label text as item; item is passed by
                    // ref and whatever MeaageShow leaves in it is written back to the label, the
                    // same pattern every check below follows.
                    if (Operators.CompareString(txtInitTension.Text, "", false) == 0)
                    {
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_011;
                        string item = lblInitTension.Text;
                        Message.MeaageShow(ref message, ref item);
                        lblInitTension.Text = item;
                        txtInitTension.BackColor = System.Drawing.Color.Red;
                        txtInitTension.Focus();
                        return;
                    }
                    // Mode 0 rejects non-numbers with MSG_012; text that passes mode 0 but fails
                    // the mode 1 check below gets MSG_013 instead.
                    if (!Check.IsNum(txtInitTension.Text, 0))
                    {
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_012;
                        string item = lblInitTension.Text;
                        Message.MeaageShow(ref message, ref item);
                        lblInitTension.Text = item;
                        txtInitTension.BackColor = System.Drawing.Color.Red;
                        txtInitTension.Focus();
                        return;
                    }
                    if (Check.IsNum(txtInitTension.Text, 1))
                    {
                        // The typed value goes through Utils.Truncate to one decimal and is
                        // formatted "0.0"; the box is rewritten with that text so the user sees
                        // the value actually used.
                        Result.DInitialTension = Conversions.ToDouble(Utils.Truncate(Convert.ToDecimal(txtInitTension.Text), 1).ToString("0.0"));
                        txtInitTension.Text = Result.DInitialTension.ToString("0.0");
                        // DInitialTension keeps the value in display units, InitialTension the
                        // value converted by config.ToTension; the second assignment converts the
                        // rewritten box text, which holds the same number.
                        Result.InitialTension = config.ToTension(Result.DInitialTension);
                        Result.InitialTension = config.ToTension((double.Parse(txtInitTension.Text)));
                        // A converted tension of zero or less is refused with MSG_013, the same
                        // message as a value mode 1 rejects.
                        if (Result.InitialTension <= 0)
                        {
                            string message = RIB_Belt.My.Resources.ResourceMessage.MSG_013;
                            string item = lblInitTension.Text;
                            Message.MeaageShow(ref message, ref item);
                            lblInitTension.Text = item;
                            txtInitTension.BackColor = System.Drawing.Color.Red;
                            txtInitTension.Focus();
                            return;
                        }
                    }
                    else
                    {
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_013;
                        string item = lblInitTension.Text;
                        Message.MeaageShow(ref message, ref item);
                        lblInitTension.Text = item;
                        txtInitTension.BackColor = System.Drawing.Color.Red;
                        txtInitTension.Focus();
                        return;
                    }
                }
                // Spring pulley: an empty box, a non-number, a value failing mode 2 and a number
                // outside 1 to the layout count each stop here.
                if (Result.SelectTension == 2 | Result.SelectTension == 3)
                {
                    if (Operators.CompareString(txtPullyNo.Text, "", false) == 0)
                    {
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_011;
                        string item = lblPullyNo.Text;
                        Message.MeaageShow(ref message, ref item);
                        lblPullyNo.Text = item;
                        txtPullyNo.BackColor = System.Drawing.Color.Red;
                        txtPullyNo.Focus();
                        return;
                    }
                    if (!Check.IsNum(txtPullyNo.Text, 0))
                    {
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_012;
                        string item = lblPullyNo.Text;
                        Message.MeaageShow(ref message, ref item);
                        lblPullyNo.Text = item;
                        txtPullyNo.BackColor = System.Drawing.Color.Red;
                        txtPullyNo.Focus();
                        return;
                    }
                    if (Check.IsNum(txtPullyNo.Text, 2))
                    {
                        try
                        {
                            // If the text exceeds the int range, int.Parse throws and the catch
                            // below shows MSG_012.
                            int no = int.Parse(txtPullyNo.Text);
                            // Pulley numbers run from 1 to Input.GetLayoutCount(); with four
                            // layouts, 0 and 5 both give MSG_030.
                            if (Input.GetLayoutCount() < no | no < 1)
                            {
                                string message = RIB_Belt.My.Resources.ResourceMessage.MSG_030;
                                Message.MeaageShow(ref message);
                                txtPullyNo.BackColor = System.Drawing.Color.Red;
                                txtPullyNo.Focus();
                                return;
                            }
                            // For SelectTension 3 the chosen pulley must carry no load: a load
                            // flag of 1, or a non-zero power for it in any drive condition, gives
                            // MSG_058.
                            if (Result.SelectTension == 3)
                            {
                                bool loadflg = false;
                                if (Input.GetLoadChk(no) == 1)
                                {
                                    loadflg = true;
                                }
                                else
                                {
                                    // TransPowerList is zero-based while pulley numbers start at
                                    // 1, hence no - 1; the loop stops at the first condition with
                                    // power on that pulley.
                                    foreach (Drive d in Input.GetDriveList())
                                    {
                                        if (d.TransPowerList[no - 1] != 0)
                                        {
                                            loadflg = true;
                                            break;
                                        }
                                    }
                                }
                                if (loadflg)
                                {
                                    string message = RIB_Belt.My.Resources.ResourceMessage.MSG_058;
                                    string item = lblPullyNo.Text;
                                    Message.MeaageShow(ref message, ref item);
                                    lblPullyNo.Text = item;
                                    txtPullyNo.BackColor = System.Drawing.Color.Red;
                                    txtPullyNo.Focus();
                                    return;
                                }
                            }
                            // SpringNo is written only after every pulley check has passed.
                            Result.SpringNo = no;
                        }
                        catch (Exception ex)
                        {
                            // SetProjectError and ClearProjectError keep the Visual Basic
                            // runtime's Err state in step with the caught exception.
                            ProjectData.SetProjectError(ex);
                            string message = RIB_Belt.My.Resources.ResourceMessage.MSG_012;
                            string item = lblPullyNo.Text;
                            Message.MeaageShow(ref message, ref item);
                            lblPullyNo.Text = item;
                            txtPullyNo.BackColor = System.Drawing.Color.Red;
                            txtPullyNo.Focus();
                            ProjectData.ClearProjectError();
                            return;
                        }
                    }
                    else
                    {
                        // Numeric text that fails mode 2 shares MSG_030 with an out-of-range
                        // number.
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_030;
                        Message.MeaageShow(ref message);
                        txtPullyNo.BackColor = System.Drawing.Color.Red;
                        txtPullyNo.Focus();
                        return;
                    }
                }
                // Belt count: empty gives MSG_011, a non-number MSG_012, a value failing mode 2
                // MSG_014, and a value below 3 MSG_015.
                if (Operators.CompareString(txtInputNumber.Text, "", false) == 0)
                {
                    string message = RIB_Belt.My.Resources.ResourceMessage.MSG_011;
                    string item = lblInputNumber.Text;
                    Message.MeaageShow(ref message, ref item);
                    lblInputNumber.Text = item;
                    txtInputNumber.BackColor = System.Drawing.Color.Red;
                    txtInputNumber.Focus();
                    return;
                }
                if (!Check.IsNum(txtInputNumber.Text, 0))
                {
                    string message = RIB_Belt.My.Resources.ResourceMessage.MSG_012;
                    string item = lblInputNumber.Text;
                    Message.MeaageShow(ref message, ref item);
                    lblInputNumber.Text = item;
                    txtInputNumber.BackColor = System.Drawing.Color.Red;
                    txtInputNumber.Focus();
                    return;
                }
                if (Check.IsNum(txtInputNumber.Text, 2))
                {
                    double dmax = Convert.ToDouble(txtInputNumber.Text);
                    // The lower bound is 3: a count of 2 shows MSG_015 with MSG_VALUE_08 passed as
                    // the third argument.
                    if (dmax < 3)
                    {
                        string message = RIB_Belt.My.Resources.ResourceMessage.MSG_015;
                        string item = lblInputNumber.Text;
                        string value = RIB_Belt.My.Resources.ResourceMessage.MSG_VALUE_08;
                        Message.MeaageShow(ref message, ref item, ref value);
                        lblInputNumber.Text = item;
                        txtInputNumber.BackColor = System.Drawing.Color.Red;
                        txtInputNumber.Focus();
                        return;
                    }
                    Result.Number = dmax;
                }
                else
                {
                    string message = RIB_Belt.My.Resources.ResourceMessage.MSG_014;
                    string item = lblInputNumber.Text;
                    Message.MeaageShow(ref message, ref item);
                    lblInputNumber.Text = item;
                    txtInputNumber.BackColor = System.Drawing.Color.Red;
                    txtInputNumber.Focus();
                    return;
                }

                // FNumber copies the accepted count; GetSpanTention uses it to fix each
                // condition's SelectNumber.
                Result.FNumber = Result.Number;


                // r is the currently chosen candidate; changes made to it reach Recommend through
                // the SetRecommend calls below.
                BeltRecommend r = Recommend.GetRecommend();
                // checked makes an out-of-range count throw instead of wrapping; Math.Round rounds
                // halves to even, so 3.5 gives 4 and 4.5 gives 4.
                r.SelMaxNum = checked((int) System.Math.Round(Result.Number));
                // The old conditions are dropped before Result.CalcResult builds the new list from
                // r.
                r.CondList.Clear();
                
                // The adjusted layout from Adjust, not the candidate's original one, is what the
                // conditions are calculated on.
                List<Layout> layouts = Adjust.LayoutList;
                r.LayoutList = layouts;

                var indrivelist = Inputc.GetDriveList();
                r.CondList = Result.CalcResult(r);

                // ReCalc is set before SetRecommend so that GetSpanTention, which reads the stored
                // candidate, sees it and fixes the belt count to FNumber.
                r.ReCalc = true;
                
                // The stored candidate's MaxInitTension is read before SetRecommend(r) replaces
                // the entry, and is copied onto r at the end once the check has passed.
                BeltRecommend recalc = Recommend.GetRecommend();
                double maxinitialtension = recalc.MaxInitTension;
                Recommend.SetRecommend(r);

                double spantemsion;

                // Option 3 compares against the largest span tension at the spring pulley; options
                // 1 and 2 against the stored maximum initial tension.
                if (Result.SelectTension == 3)
                {
                    spantemsion = GetSpanTention(Result.SpringNo);
                }
                else
                {
                    spantemsion = maxinitialtension;
                }

                

                // A rejected tension restores Result and the candidate from the copies, marks the
                // tension box and sets TenChkFlg; the grid and labels keep what the last accepted
                // run showed.
                if (!chkTensionValidity(Result.InitialTension, spantemsion))
                {
                    Result = backupresult;
                    Recommend.SetRecommend(backuprecommend);
                    txtInitTension.BackColor = System.Drawing.Color.Red;
                    txtInitTension.Focus();
                    TenChkFlg = true;
                    return;
                }

                r.MaxInitTension = maxinitialtension;
                Recommend.SetRecommend(r);

                // Re-read so the grid shows the stored candidate's condition list.
                r = Recommend.GetRecommend();

                SetgrdCalcResult(r.CondList);
                // The safety factor shows two decimals with halves rounded away from zero, so
                // 1.235 shows as 1.24.
                lblSFResult.Text = Utils.Round((decimal) Result.SafeFact, 2, MidpointRounding.AwayFromZero).ToString("0.00");

                Result.BeltSize = Result.GetBeltSize(r);
                lblBeltSizeText.Text = Result.BeltSize;
                lblBeltNumberText.Text = Conversions.ToString(r.SelMaxNum);
                // ViewWarningMsg receives the condition list by reference; the warning box is then
                // rebuilt with each entry of Result.WarningMessage followed by CRLF, so the text
                // ends with a line break.
                Result.ViewWarningMsg(ref r.CondList);
                TxtWarningMessage.Text = "";
                foreach (var msg in Result.WarningMessage)
                {
                    TxtWarningMessage.Text += msg + "\r\n";
                }

                // The F fields take the values of this accepted run.
                Result.FSelectTension =  Result.SelectTension; 
                Result.FDInitialTension = Result.DInitialTension;
                Result.FSpringNo = Result.SpringNo;
                // Every entry passed: no box stays marked red.
                txtInitTension.BackColor = System.Drawing.Color.Empty;
                txtPullyNo.BackColor = System.Drawing.Color.Empty;
                txtInputNumber.BackColor = System.Drawing.Color.Empty;

                // Clearing CurrentCell leaves no cell highlighted in the refreshed grid.
                grdCalcResult.CurrentCell = null;

           }
            finally
            {

            }
        }

        
        /// <summary>
        /// Any change of the tension option refreshes the result boxes through setResultstTextBox.
        /// </summary>
        private void optTension_CheckedChanged(object eventSender, EventArgs eventArgs)
        {
            setResultstTextBox();
        }

        
        /// <summary>
        /// Leaving either grid clears its current cell so no selection stays highlighted after
        /// focus moves on.
        /// </summary>
        private void DgrdLayoutResult_Leave(object sender, EventArgs e)
        {
            grdLayoutResult.CurrentCell = null;
        }

        
        private void grdCalcResult_Leave(object sender, EventArgs e)
        {
            grdCalcResult.CurrentCell = null;
        }

        /// <summary>
        /// Text cell whose PaintBorder runs the base painter twice, the second time with the right
        /// side set to None.
        /// </summary>
        public class ClearBorderRight : DataGridViewTextBoxCell
        {

            public ClearBorderRight() : base()
            {
            }

            // //Clear the border that rendered by the base class

            protected override void PaintBorder(System.Drawing.Graphics graphics, System.Drawing.Rectangle clipBounds, System.Drawing.Rectangle bounds, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle)
            {
                // Prepaint the base to paint default right border
                base.PaintBorder(graphics, clipBounds, bounds, cellStyle, advancedBorderStyle);
                // Clear the right border and repaint if needed.
                advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None;
                base.PaintBorder(graphics, clipBounds, bounds, cellStyle, advancedBorderStyle);
            }

        }



        /// <summary>
        /// Item for a ComboBox: ToString gives the text, so the list shows it, and Id returns the
        /// number as a string.
        /// </summary>
        public class CmbItem
        {
            private string Text;
            private int m_id; // 要素Id

            public CmbItem(int id, string text) // コンストラクタ
            {
                Text = text;
                m_id = id;
            }

            // Idプロパティ
            public string Id
            {
                get
                {
                    return Convert.ToString(m_id);
                }
            }


            /// <summary>
            /// The hash is the id itself; Equals is not overridden, so two items with the same id
            /// are still unequal objects.
            /// </summary>
            public override int GetHashCode()
            {
                return m_id; // Idをハッシュにして返す
            }

            public override string ToString()
            {
                return Text; // テキストを返す
            }

        }


        /// <summary>
        /// SetSettingCondView fills the setting controls first; a SpringNo or DInitialTension of 0
        /// leaves its box as it is, while the belt count is always written, so a Result with Number
        /// 0 shows "0". The tension shows one decimal through Utils.Truncate.
        /// </summary>
        public void SetResult() //DataGridに結果を表示された状態にする（インスタンス生成直後は0.00）
        {

            Adjust.Renew = false;

            SetSettingCondView();
            
            if (Result.SpringNo != 0)
            {
                txtPullyNo.Text = Result.SpringNo.ToString();
            }
            if (Result.DInitialTension != 0)
            {
                txtInitTension.Text = Utils.Truncate((decimal) Result.DInitialTension, 1).ToString("0.0");
            }
            txtInputNumber.Text = Conversions.ToString(Result.Number);
        }

        
        /// <summary>
        /// When the belt size equals the MSG_031 text, MSG_028 asks first and No cancels printing.
        /// </summary>
        private void btnPrint_Click(object eventSender, EventArgs eventArgs)      //印刷
        {
            if(Operators.CompareString(Result.BeltSize, My.Resources.ResourceMessage.MSG_031, false) == 0)
            {
                string message = My.Resources.ResourceMessage.MSG_028;
                if(Message.MeaageShow(ref message) == DialogResult.No)
                {
                    return;
                }
            }

            // The cast hands over the same Bitmap object the picture box shows.
            Picture.canvasb = (Bitmap) pctResult.Image;

            // PrintFlg is true only while the modal print form is open; the form is disposed after
            // it closes.
            Result.PrintFlg = true;
            var formPrint = new RIB_Belt.Print();
            formPrint.ShowDialog((System.Windows.Forms.IWin32Window) this);
            formPrint.Dispose();
            Result.PrintFlg = false;
        }

        
        /// <summary>
        /// Every result label and box is emptied and its background reset to Empty; the tension
        /// option is reset to optLogicalTension only when ReadFlg is false.
        /// </summary>
        private void InitItem_ResultTab()
        {
            lblResultArea.Text = "";
            lblResultSpec.Text = "";
            lblResultForm.Text = "";
            lblResultRotation.Text = "";
            pbxBelt1.Image = null;
            if (!ReadFlg)
            {
                optLogicalTension.Checked = true;
            }
            txtInitTension.Text = "";
            txtInitTension.BackColor = System.Drawing.Color.Empty;
            txtPullyNo.Text = "";
            txtPullyNo.BackColor = System.Drawing.Color.Empty;
            grdLayoutResult.Text = "";
            txtInputNumber.Text = "";
            txtInputNumber.BackColor = System.Drawing.Color.Empty;
            lblResultService.Text = "";
            lblSFResult.Text = "";
            lblBeltSizeText.Text = "";
            lblBeltNumberText.Text = "";
            lblBeltLengthText.Text = "";
            lblBeltNumberUnit.Text = "";
            lblBeltLengthUnit.Text = "";
            TxtWarningMessage.Text = "";
        }


        /// <summary>
        /// Returns the largest span tension at pulley no over all drive conditions, converted to
        /// display units by config.FromTension; no of 0 or below returns 0. The calculation runs on
        /// i, a DeepCopy of Input that Input.CalcData fills.
        /// </summary>
        private double GetSpanTention(int no)
        {
            if(no > 0)
            {
                var r = Recommend.GetRecommend();
                var i = new RIB_Belt.Input();
                i = DeepCopyHelper.DeepCopy(Input);
                Input.CalcData(Input, ref i);
                // After a recalculation with an accepted count, the design study is redone and
                // each condition's SelectNumber and the candidate's SelMaxNum are set from
                // FNumber, e.g. 4.0 gives SelMaxNum 4; otherwise the study result is used as it
                // is.
                if (r.ReCalc & Result.FNumber != 0)
                {
                    r = Calc.CalcDesignStudy(i, r);
                    List<Conds> calcResult = new List<Conds>();
                    foreach (Conds calcItem in r.CondList)
                    {
                        Conds calc = calcItem;
                        calc.SelectNumber = Result.FNumber;
                        calcResult.Add(calc);
                    }
                    r.CondList.Clear();
                    r.CondList = calcResult;

                    r.SelMaxNum = checked((int) System.Math.Round(Result.FNumber));
                }
                else
                {
                    r = Calc.CalcDesignStudy(i, r);
                }
                // CalcDesignTension runs on the study result before the span tensions are read
                // from its conditions.
                r = Calc.CalcDesignTension(i, r);
                double maxtension = 0;
                // maxtension starts at 0, so an empty condition list, or only negative span
                // tensions, gives 0.
                foreach (RIB_Belt.Conds c in r.CondList)
                {
                    maxtension = System.Math.Max(maxtension, c.ResultList[no].SpanTension);
                }
                return config.FromTension(maxtension);
                
            }
            return 0;
        }

        /// <summary>
        /// Sorts DataGridView rows on one column: text that IsNumeric accepts compares as a number,
        /// other text counts as 0, and when both sides are 0 the texts compare as strings instead.
        /// </summary>
        public class RowComparer : IComparer
        {
            #region"変数"
            //並べ替え対象の列
            private System.Windows.Forms.DataGridViewColumn sortColumn;
            //比較の結果に乗算する値
            private int sortOrderModifier;
            #endregion
            /// <summary>
            /// Descending gives -1 and every other order 1; the factor flips the sign of a non-tied
            /// result.
            /// </summary>
            public RowComparer(SortOrder sortOrder)
            {
                if (sortOrder == SortOrder.Descending)
                {
                    sortOrderModifier = -1;
                }
                else
                {
                    sortOrderModifier = 1;
                }
            }

            public RowComparer(DataGridViewColumn sortCol, SortOrder sortOrder) : this(sortOrder)
            {
                sortColumn = sortCol;
            }
            /// <summary>
            /// Compare(stA, stB) and Compare(dou1, dou2) below resolve to the string and double
            /// overloads by argument type.
            /// </summary>
            public int Compare(object x, object y)
            {
                DataGridViewRow DataGridViewRow1 = (DataGridViewRow)x;
                DataGridViewRow DataGridViewRow2 = (DataGridViewRow)y;
                int iColumn;
                
                // With no column given, column 0 is compared.
                if (sortColumn == null)
                {
                    iColumn = 0;
                }
                else
                {
                    iColumn = sortColumn.Index;
                }
                
                // 列に格納される値を取得する
                string stA = DataGridViewRow1.Cells[iColumn].Value.ToString();
                string stB = DataGridViewRow2.Cells[iColumn].Value.ToString();

                double dou1, dou2;

                dou1 = 0;
                dou2 = 0;

                if (Information.IsNumeric(stA))
                {
                    dou1 = Utils.ParseToDouble(stA);
                }

                if (Information.IsNumeric(stB))
                {
                    dou2 = Utils.ParseToDouble(stB);
                }

                // CompareTo()は、stAのほうが小さい場合はマイナス、大きい場合はプラス、等しい場合は0を返す
                int iResult = 0;
                // Example: "abc" against "5" gives 0 against 5, so the numeric compare puts "abc"
                // first; "abc" against "0" are both 0 and compare as text.
                if (dou1 == 0 && dou2 == 0)
                {
                    iResult = Compare(stA, stB);
                }
                else
                {
                    iResult = Compare(dou1, dou2);
                }

                // 返された結果に-1がかけられ、要素の順序が反対になる
                if (iResult == 0)
                {
                    // Ties fall back to column 8 and then column 9, padded left to width 3 so
                    // numbers of up to three digits compare by value: "9" becomes "  9" and sorts
                    // before " 10". The tie result is returned unscaled, so tied rows stay
                    // ascending in either sort direction.
                    iResult = Compare(DataGridViewRow1.Cells[8].Value.ToString().PadLeft(3), DataGridViewRow2.Cells[8].Value.ToString().PadLeft(3));
                    if (iResult == 0)
                    {
                        iResult = Compare(DataGridViewRow1.Cells[9].Value.ToString().PadLeft(3), DataGridViewRow2.Cells[9].Value.ToString().PadLeft(3));
                    }
                    return iResult * 1;
                }
                return iResult * sortOrderModifier;
            }

            /// <summary>
            /// Three-way compare; when either side is NaN neither test holds and 1 is returned.
            /// </summary>
            public int Compare(double x, double y)
            {

                double cies = x;
                double cier = y;
                if (cies < cier)
                {
                    return -1;
                }
                else if (cies == cier)
                {
                    return 0;
                }
                else
                {
                    return 1;
                }
            }

            /// <summary>
            /// StrComp with CompareMethod.Binary compares character codes, so "B" sorts before "a".
            /// </summary>
            public int Compare(string x, string y)
            {
                if (Strings.StrComp(x, y, CompareMethod.Binary) < 0)
                {
                    return -1;
                }
                else if (Strings.StrComp(x, y, CompareMethod.Binary) == 0)
                {
                    return 0;
                }
                else
                {
                    return 1;
                }
            }



        }

    }


}
