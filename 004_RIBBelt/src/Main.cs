/*
 * Builds the belt recommendation list and the result tabs on the main form, and records the spring
 * and tension choices made on the adjust picture. SelectRecommend fills grdRecommend through
 * SetData_grdRecommend, then hands the chosen row's hidden list index to BeltSelected.
 * BeltSelected writes the spec and form IDs into Input, rebuilds Inputc and redraws pctRecommend.
 * The grid's CurrentCellChanged handler repeats that path when the user picks another row, and it
 * also resets the layout and result tabs. Recommend.RecommendID, sOrder, SortColIdx and ReadFlg
 * are shared between these methods and decide whether a call restores a saved state or starts
 * again.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using ClassLibrary;
using TGMain = GarneLor.Main;

namespace RIB_Belt
{
    public partial class Main : System.Windows.Forms.Form
    {
        /// <summary>
        /// 数字判定
        /// </summary>
        /// <param name="s">文字</param>
        /// <param name="f">整数部</param>
        /// <returns>数字ならTrue</returns>
        private bool IsLCNum(string s, int f)
        {
            // Starts as false, and every rejecting path returns this unchanged value.
            bool IsLCNumRet = default;
            double ChkVal;
            try
            {
                // Only a leading sign, a decimal point and an exponent are allowed, using the
                // current culture, so "1.5e2" parses to 150 while " 12" or "1,000" throw and are
                // rejected.
                ChkVal = double.Parse(s, System.Globalization.NumberStyles.AllowLeadingSign | System.Globalization.NumberStyles.AllowDecimalPoint | System.Globalization.NumberStyles.AllowExponent);
            }
            catch (StackOverflowException ex)
            {
                // Stack overflow, out-of-memory and thread-abort are recorded in ProjectData and
                // rethrown rather than being treated as "not a number".
                ProjectData.SetProjectError(ex);
                StackOverflowException e = ex;
                throw;
            }
            catch (OutOfMemoryException ex1)
            {
                ProjectData.SetProjectError(ex1);
                OutOfMemoryException e = ex1;
                throw;
            }
            catch (System.Threading.ThreadAbortException ex2)
            {
                ProjectData.SetProjectError(ex2);
                System.Threading.ThreadAbortException e = ex2;
                throw;
            }
            catch (Exception ex3)
            {
                // Any other parse failure, such as a format error or a null string, clears the
                // project error and reports false.
                ProjectData.SetProjectError(ex3);
                ProjectData.ClearProjectError();
                return IsLCNumRet;
            }

            // Any nonzero f rejects negatives: "-1" passes with f = 0 but fails with f = 1 or 2.
            if (f != 0 && ChkVal < 0d)
                return IsLCNumRet;
            if (f == 2)
            {
                // For f = 2 the value must be whole and the raw text must be digits only, so "100"
                // passes while "1e2", "+5" and "5.0" fail even though they parse to whole numbers.
                if (ChkVal - Math.Floor(ChkVal) != 0d || !System.Text.RegularExpressions.Regex.IsMatch(s, @"^[0-9]+$"))
                    return IsLCNumRet;
            }

            // Reached only when parsing succeeded and every check for the given f held.
            return true;
        }

        /// <summary>
        /// チェックボックス地表時結果情報格納
        /// </summary>
        private void SelectLCResults()
        {
            // The cast needs pctLCAdjust.Image to be a Bitmap; any other Image type throws
            // InvalidCastException here.
            LCPicture.canvasb = (System.Drawing.Bitmap)(pctLCAdjust.Image);
            // With no movable arm, tension selection, initial tension and spring number are all
            // zeroed; DInitialTension is not touched in this branch.
            if (LCAdjust.ArmView == 0) // 可動選択が無い場合
            {
                LCResult.SelectTension = 0;
                LCResult.InitialTension = 0d;
                LCResult.SpringNo = 0;
            }
            else
            {
                // SelectTension codes: no spring gives 0; a spring at or below zero tension gives
                // 0 for a two-count layout and 2 otherwise; any other two-count layout gives 0;
                // all remaining cases give 3 with a real initial tension.
                if (LCAdjust.SpringChk == 0) // バネ無しの場合
                {
                    LCResult.SelectTension = 0;
                    LCResult.DInitialTension = 0d;
                    LCResult.InitialTension = 0d;
                }
                else if (LCAdjust.SpringMove.FDTension <= 0d) // バネ可動の場合、バネ最小(0)の場合
                {
                    // The two-count layout check is repeated in the later branches and again for
                    // SpringNo, so a two-count layout always ends with SelectTension 0 and
                    // SpringNo 0.
                    if (LCInput.GetLayoutCount() == 2) // 水平2軸の場合
                    {
                        // Logical tension
                        LCResult.SelectTension = 0;
                    }
                    else
                    {
                        // Initial tension
                        LCResult.SelectTension = 2;
                    }
                    LCResult.DInitialTension = 0d;
                    LCResult.InitialTension = 0d;
                }
                else if (LCInput.GetLayoutCount() == 2) // 上記以外　且つ　水平2軸の場合
                {
                    LCResult.SelectTension = 0;
                    LCResult.DInitialTension = 0d;
                    LCResult.InitialTension = 0d;
                }
                else // 上記以外
                {
                    LCResult.SelectTension = 3;
                    // FDTension is converted to decimal and passed to Utils.Truncate with 1 as its
                    // second argument; the result becomes the displayed value DInitialTension.
                    LCResult.DInitialTension = Convert.ToDouble(ClassLibrary.Utils.Truncate(new decimal(LCAdjust.SpringMove.FDTension), 1));
                    // Must run after DInitialTension is set, because InitialTension is derived
                    // from that truncated value through config.ToTension.
                    LCResult.InitialTension = config.ToTension(LCResult.DInitialTension);
                }

                // A spring number is reported only when a spring is present and the layout count
                // is not 2.
                if (LCAdjust.SpringChk == 0 || LCInput.GetLayoutCount() == 2)  // バネ無しの場合　又は　水平2軸の場合
                {
                    LCResult.SpringNo = 0;
                }
                else
                {
                    var loRotationalMove = LCAdjust.RotationalMove;
                    // A RotationalMove.No of zero or less is stored as 0, so a negative number
                    // never reaches LCResult.
                    if ((loRotationalMove.No) > 0)
                    {
                        LCResult.SpringNo = LCAdjust.RotationalMove.No;
                    }
                    else
                    {
                        LCResult.SpringNo = 0;
                    }
                }
            }

            // 前回表示時点のバネ初期張力／論理張力の状態を保存する
            LCResult.FSelectTension = LCResult.SelectTension;
        }

        /// <summary>
        /// 製品写真の初期化
        /// </summary>
        [MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
        private void InitProducts()
        {
            // The empty start value is overwritten at once by the resource name.
            string products = "";
            products = My.Resources.ResourceNames1.Product;
            // The path is the application folder plus "/Image/RIB_Belt/" plus the resource file
            // name. Image.FromFile throws if that file is missing and keeps it locked while the
            // image is in use. Tab page 4 must exist.
            tabCtrl.TabPages[4].BackgroundImage = Image.FromFile(My.MyProject.Application.Info.DirectoryPath + @"/Image/RIB_Belt/" + products);
        }

        /// <summary>
        /// PDF表示 クリック
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">EventArgs</param>
        private void lblPDF_RIB_Click(object sender, EventArgs e)
        {
            // The resource value is used directly as the path that is checked and opened.
            var fName = My.Resources.ResourceNames1.Product_RIB;
            // chkExistsPDF returns a boxed bool, so it is negated through Operators.NotObject.
            // When the file is missing, the message has already been shown and nothing is opened.
            if (Conversions.ToBoolean(Operators.NotObject(chkExistsPDF(fName)))) return;
            // Reached only when File.Exists found the path.
            FilePDF.pdfFileOpen(fName, true);
        }

        /// <summary>
        /// Returns a boxed true or false rather than a bool; callers have to convert the result.
        /// </summary>
        private object chkExistsPDF(string fPath)
        {
            // File.Exists also returns false for a null or empty path, so those cases fall through
            // to the message.
            if (System.IO.File.Exists(fPath)) return true;
            var caption = My.Resources.ResourceMessage.MSG_006;
            // Only the file name, not the full path, is shown to the user.
            var fName = System.IO.Path.GetFileName(fPath);
            // Both strings are passed by ref because MeaageShow takes ref parameters.
            ClassLibrary.Message.MeaageShow(ref caption, ref fName);
            return false;
        }

        /// <summary>
        /// RIB選定タブの初期化
        /// </summary>
        private void InitRecommend()
        {
            // Units from config go on a second header line after "\r\n", so the headers follow the
            // current unit settings each time this runs.
            var grd = grdRecommend;
            grd.Columns[0].HeaderText = My.Resources.ResourceNames1.grdRecommnd_0;                   // 品番
            grd.Columns[1].HeaderText = My.Resources.ResourceNames1.grdRecommnd_1;                   // ベルト形状
            grd.Columns[2].HeaderText = My.Resources.ResourceNames1.grdRecommnd_2 + "\r\n" + config.Unit1;         // ベルト長さ
            grd.Columns[3].HeaderText = My.Resources.ResourceNames1.grdRecommnd_3;                                 // プーリ数
            grd.Columns[4].HeaderText = My.Resources.ResourceNames1.grdRecommnd_4 + "\r\n" + config.Unit1;         // 駆動プーリ径
            grd.Columns[5].HeaderText = My.Resources.ResourceNames1.grdRecommnd_5 + "\r\n" + config.Unit4;         // 最大ベルト速度
            grd.Columns[6].HeaderText = My.Resources.ResourceNames1.grdRecommnd_6 + "\r\n" + config.Unit3 + My.Resources.ResourceNames1.PerOne; // 最大初期張力
            // Clearing the rows removes every earlier recommendation before SelectRecommend
            // refills the grid.
            grd.Rows.Clear();
            grd.AllowUserToDeleteRows = false;
            // Setting the current cell to null leaves no row selected until SelectRecommend picks
            // one.
            grd.CurrentCell = null;
            grd = null;
            // Clears any earlier minimum-pulley warning; SelectRecommend writes it again when
            // Recommend.FlgMinPulley is set.
            lblMinPulley.Text = "";

            // 他タブから状態を戻す場合は初期化しない
            if (ReadFlg)
                return;
            // Reached only when ReadFlg is false, so a restored state keeps its drawn arrow lines.
            ClassLibrary.Picture.InitAllowLine(pctRecommend);
        }

        /// <summary>
        /// ベルト選定タブ選択時
        /// </summary>
        private void SelectRecommend()
        {

            // A saved selection (RecommendID 0 or more) is restored through the overload instead
            // of defaulting to the first row.
            if (Recommend.RecommendID >= 0)
            {
                SelectRecommend(Recommend.RecommendID);
                return;
            }

            var n = grdRecommend;
            // The first display sorts ascending on hidden column 10, the unrounded pulley count,
            // so belts needing fewer pulleys come first.
            sOrder = SortOrder.Ascending;
            SortColIdx = 10; // ソート対象列指定(プーリ数)
            SetData_grdRecommend();
            // Needs at least one recommendation; with an empty list Rows[0] throws
            // ArgumentOutOfRangeException.
            n.Rows[0].Selected = true;
            n.CurrentCell = n.Rows[0].Cells[0];
            // After sorting, row 0 is not necessarily list entry 0, so the hidden column 7 index
            // is what selects the belt.
            BeltSelected(Conversions.ToInteger(n.Rows[0].Cells[7].Value));
            if (Recommend.FlgMinPulley)
                lblMinPulley.Text = Calc.WarningMinPulley();
            n = null;
        }

        /// <summary>
        /// 形状決定切替時
        /// </summary>
        /// <param name="idx">インデックスNo</param>
        private void SelectRecommend(object idx)
        {
            // The grid is rebuilt first so that the row being searched for exists and is sorted by
            // the saved column and order.
            var n = grdRecommend;
            SetData_grdRecommend();
            int i;
            {
                var withBlock = n;
                // The loop scans rows for the one whose hidden index matches idx, because sorting
                // has moved rows away from their list positions.
                var loopTo = withBlock.Rows.Count - 1;
                for (i = 0; i <= loopTo; i++)
                {
                    // The comparison is made with VB object rules, so an int idx matches the int
                    // stored in column 7.
                    if (Operators.ConditionalCompareObjectEqual(withBlock.Rows[i].Cells[7].Value, idx, false))
                    {
                        // Setting the current cell raises CurrentCellChanged. When idx came from
                        // Recommend.RecommendID, that handler sees an unchanged ID and returns
                        // without resetting the tabs.
                        withBlock.CurrentCell = withBlock.Rows[i].Cells[0];
                        break;
                    }
                }
            }

            n = null;
            // If no row matched, the belt is still selected by idx, but no grid row is made
            // current.
            BeltSelected(Conversions.ToInteger(idx));
            // Runs after BeltSelected, so it works with the freshly drawn pctRecommend.
            Picture.DrawCopy(pctAdjust, pctRecommend);
            if (Recommend.FlgMinPulley)
                lblMinPulley.Text = Calc.WarningMinPulley();
        }

        /// <summary>
        /// ベルト選定結果表示
        /// </summary>
        private void SetData_grdRecommend()
        {
            // Holds the list entry currently being written into its row.
            BeltRecommend rBelt;

            // 初期化
            var withBlock = grdRecommend;
            // Clearing first keeps row i in step with list entry i for the fill loop.
            withBlock.Rows.Clear();
            int i;

            // 行追加
            var loopTo = Recommend.GetCount() - 1;
            // All empty rows are added before any values are written, so the fill loop can index
            // rows directly.
            for (i = 0; i <= loopTo; i++)
                withBlock.Rows.Add();

            int j;
            var loopTo1 = Recommend.GetCount() - 1;
            for (i = 0; i <= loopTo1; i++)
            {
                // ベルト選定リスト
                rBelt = Recommend.GetList()[i];

                // 値格納
                var withBlock1 = grdRecommend.Rows[i];
                withBlock1.Cells[0].Value = rBelt.SpecName;
                withBlock1.Cells[1].Value = rBelt.FormName;
                // The stored length is converted into the display unit.
                withBlock1.Cells[2].Value = config.FromLength(rBelt.CalcLength);    // ベルト長さ
                // The fractional pulley count is rounded up: 3.2 becomes 4. Math.Round only turns
                // the whole-number result into an int.
                j = (int)Math.Round(Math.Ceiling(rBelt.CalcNum));
                if (j < 3)
                    j = 3; // 最低プーリ数
                // Anything below 3 is raised to 3, so a CalcNum of 1.5 is shown as 3 rather than
                // 2.
                withBlock1.Cells[3].Value = j;             // プーリ数
                withBlock1.Cells[4].Value = config.FromLength(rBelt.DrivePully);  // 駆動プーリ径

                var lResult = config.FromVelocity(rBelt.MaxVelocity);    // 最大ベルト速度
                // With UILength "1" the speed shows two decimals (12.345 becomes "12.35");
                // otherwise it shows none ("12"). IIf evaluates both formats before picking one.
                withBlock1.Cells[5].Value = RuntimeHelpers.GetObjectValue(Interaction.IIf(Operators.CompareString(config.UILength, "1", false) == 0, ClassLibrary.Utils.Round(new decimal(lResult), 2, MidpointRounding.AwayFromZero).ToString("0.00"), ClassLibrary.Utils.Round(new decimal(lResult), 0, MidpointRounding.AwayFromZero).ToString("0")));  // 最大ベルト速度 

                var tResult = config.FromTension(rBelt.MaxInitTension);   // 最大初期張力
                // With UIForce "1" the tension shows one decimal (0.456 becomes "0.5"); otherwise
                // it shows two ("0.46").
                withBlock1.Cells[6].Value = RuntimeHelpers.GetObjectValue(Interaction.IIf(Operators.CompareString(config.UIForce, "1", false) == 0, ClassLibrary.Utils.Round(new decimal(tResult), 1, MidpointRounding.AwayFromZero).ToString("#0.0"), ClassLibrary.Utils.Round(new decimal(tResult), 2, MidpointRounding.AwayFromZero).ToString("#0.00"))); // 最大初期張力 add 2010/10/01

                // This hidden list index is what BeltSelected and the overload search use, since
                // sorting reorders the rows.
                withBlock1.Cells[7].Value = i;                 // インデックスNo(非表示)
                withBlock1.Cells[8].Value = rBelt.SpecID;         // 仕様マスタID(非表示)
                withBlock1.Cells[9].Value = rBelt.FormID;         // 形状マスタID(非表示)
                // The raw value lets the default sort separate belts that both display 4 pulleys,
                // such as 3.2 and 3.8.
                withBlock1.Cells[10].Value = rBelt.CalcNum;         // プーリ数(小数点値)(非表示)
            }

            // ソート
            withBlock.Sort(new RowComparer(grdRecommend.Columns[SortColIdx], sOrder));
            // Receives the same column and order that were just used for the sort.
            TGMain.GridSortMart(grdRecommend, SortColIdx, sOrder);
        }

        /// <summary>
        /// ベルト選定タブ選択中形状切替時
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">EventArgs</param>
        private void grdRecommend_CurrentCellChanged(object sender, EventArgs e)
        {
            // The empty finally block has no effect; the try only wraps the handler body.
            try
            {
                // ベルト選定タブでない、一度選択済ならイベント終了
                if (_BeforeTab != 1 | ReadFlg)
                    return;

                // 形状IDが元と一致していれば、イベント終了
                int idx = Recommend.RecommendID;
                // With no current cell (for example right after InitRecommend) idx2 stays 0, so
                // row index 0 counts as chosen unless RecommendID is already 0.
                int idx2 = 0;
                {
                    var withBlock = grdRecommend;
                    // CurrentRow is read only when a cell is current, which avoids a null
                    // CurrentRow.
                    if (withBlock.CurrentCell is object)
                        idx2 = Conversions.ToInteger(withBlock.CurrentRow.Cells[7].Value);
                }

                // Reselecting the same belt, including the programmatic selection in the
                // SelectRecommend overload, skips the reselection and the resets below.
                if (idx2 == idx)
                    return;

                // ベルト選定処理
                BeltSelected(idx2);


                // レイアウトリセット
                InitTab_Layout(true);

                // 計算結果をリセット
                InitTab_Result();

                // 概要書、景品表再描画
                Adjust.Renew = true;
            }

            finally
            {
            }
        }

        /// <summary>
        /// ベルト半自動選定クリック時
        /// </summary>
        /// <param name="idx"></param>
        private void BeltSelected(int idx)
        {
            // Filled only with rotation and IDs, which is enough for the outline drawing.
            InputData iData = default;
            List<Layout> lLayout;

            // 新規のため、再選定
            var selObj = Recommend.GetRecommend(idx);
            // Rotation is read from the existing Inputc before Inputc is replaced below, so it
            // keeps the previous working copy's value.
            iData.Rotation = Inputc.Rotation;                                // 回転方向格納
            iData.SpecID = selObj.SpecID;                                    // 仕様ID
            iData.FormID = selObj.FormID;                                    // 外形状ID
            lLayout = selObj.LayoutList;                                     // 選定ベルトのレイアウトリスト

            // 入力画面にIDを格納(レポートにて使用)
            Input.SelSpecID = selObj.SpecID;
            // The IDs are stored on Input before the deep copy, so the new Inputc carries them as
            // well.
            Input.SelFormID = selObj.FormID;

            // ベルト選定用の情報の再作成
            Inputc = GarneLor.DeepCopyHelper.DeepCopy<Input>(Input);
            Input.CalcData(Input, ref Inputc);

            // 仕様外形図
            var pct = pctRecommend;
            // A local is passed by ref and assigned back, so a replaced picture box reference
            // still reaches pctRecommend.
            Picture.DrawPicture(ref pct, iData, lLayout, default(GarneLor.RotationalMove));
            pctRecommend = pct;

            // 選択インデックス格納
            Recommend.RecommendID = idx;
        }

        /// <summary>
        /// レイアウトタブへ移行ボタン
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">EventArgs</param>
        private void btnGoToAdjust_Click(object sender, EventArgs e)
        {
            try
            {
                // Setting SelectedTab raises the TabControl's selection events, as a user click on
                // the tab would.
                tabCtrl.SelectedTab = tabAdjust;
            }

            finally
            {
            }
        }


        /// <summary>
        /// 計算詳細タブへ移行ボタン
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">EventArgs</param>
        private void btnGoToDetails_Click(object sender, EventArgs e)
        {
            try
            {
                // Switches to the result tab the same way as the layout button does.
                tabCtrl.SelectedTab = this.tabResult;
            }

            finally
            {
            }
        }

        /// <summary>
        /// RIB選定グリッド ソート処理
        /// </summary>
        /// <param name="sender">object</param>
        /// <param name="e">EventArgs</param>
        private void grdRecommend_SortCompare(object sender, DataGridViewCellMouseEventArgs e)
        {
            // When the grid's Tag differs from the clicked column index, the order resets to
            // ascending. Otherwise the column's Tag is compared with Ascending and the opposite
            // order is chosen, so repeated clicks on one column alternate: Ascending, Descending,
            // Ascending.
            if (Operators.ConditionalCompareObjectNotEqual(grdRecommend.Tag, e.ColumnIndex, false))
                // 新規の時はｿｰﾄ順をAscendingに
                sOrder = SortOrder.Ascending;
            else
                sOrder = (SortOrder)Conversions.ToInteger(Interaction.IIf(Operators.ConditionalCompareObjectEqual(grdRecommend.Columns[e.ColumnIndex].Tag, SortOrder.Ascending, false), SortOrder.Descending, SortOrder.Ascending)); // Asc=>Desc, Desc=>Asc
            // SortColIdx and sOrder are kept so that SetData_grdRecommend sorts the same way when
            // the grid is rebuilt later.
            SortColIdx = e.ColumnIndex;
            TGMain.GridSortMart(grdRecommend, SortColIdx, sOrder);
            // The RowComparer is built on the clicked column with the order just chosen, so the
            // displayed sort matches what was passed to GridSortMart.
            grdRecommend.Sort(new RowComparer(grdRecommend.Columns[e.ColumnIndex], sOrder)); // ソート実行
        }

        /// <summary>
        /// レイアウト選定タブの計算結果情報の初期化（タブ変更時）
        /// </summary>
        private void InitResult()
        {
            try
            {
                int i;
                // レイアウト情報 
                var withBlock = grdLayoutResult;
                // Clearing first lets this run on every tab change without adding to rows left
                // from an earlier pass.
                withBlock.Rows.Clear();
                withBlock.AllowUserToDeleteRows = false;
                withBlock.Columns[0].HeaderText = My.Resources.ResourceNames1.grdLayout_00;            // No
                // The length unit goes on a second header line so the coordinate headers follow
                // the unit setting.
                withBlock.Columns[1].HeaderText = My.Resources.ResourceNames1.grdLayout_01 + "\r\n" + config.Unit1;   // X Axis
                withBlock.Columns[2].HeaderText = My.Resources.ResourceNames1.grdLayout_02 + "\r\n" + config.Unit1;   // Y Axis
                withBlock.Columns[3].HeaderText = My.Resources.ResourceNames1.grdLayout_03; // 中心角

                string sResult = My.Resources.ResourceNames1.grdLayout_04 + "\r\n" + config.Unit1;         // プーリ径
                withBlock.Columns[4].HeaderText = sResult;

                withBlock.Columns[5].HeaderText
                    = My.Resources.ResourceNames1.grdLayout_05 + "\r\n" + My.Resources.ResourceNames1.grdLayout_05_1;    // 張力比(プーリ)

                sResult = My.Resources.ResourceNames1.grdLayout_06 + "\r\n" + config.Unit1; // タイミングピッチ
                withBlock.Columns[6].HeaderText = sResult;

                sResult = My.Resources.ResourceNames1.grdLayout_07 + "\r\n" + config.Unit1; // タイミングベルト幅
                withBlock.Columns[7].HeaderText = sResult;

                // Font Changes
                withBlock.ColumnHeadersDefaultCellStyle.Font = config.Font;

                // 行追加
                for (i = 0; i <= 18; i++)
                    withBlock.Rows.Add();
                // The loop adds nineteen rows, yet Rows[19] is the twentieth, so this relies on
                // the grid also showing its new-row row.
                withBlock.Rows[19].Height = 24;

                // Word Wrap setting
                withBlock.Columns[3].DefaultCellStyle.WrapMode = DataGridViewTriState.True;

                // 値格納
                int loopTo = withBlock.Rows.Count - 1;
                // The row count includes that extra row, and No. values are copied row by row from
                // grdLayout, so grdLayout needs at least as many rows.
                for (i = 0; i <= loopTo; i++)
                    withBlock.Rows[i].Cells[0].Value = grdLayout.Rows[i].Cells[0].Value;   // No.

                // カレントポイント解除
                withBlock.CurrentCell = null;
                withBlock.FirstDisplayedScrollingRowIndex = 0;
                withBlock = null;

                // A two-count layout disables both spring tension options, which matches
                // SelectLCResults forcing SelectTension 0 for two-axis layouts.
                if (Input.GetLayoutCount() == 2)
                {
                    optWithSpringClogicalTension.Enabled = false;
                    optWithSpringINitTension.Enabled = false;
                }
                else
                {
                    optWithSpringClogicalTension.Enabled = true;
                    optWithSpringINitTension.Enabled = true;
                }

                // 伝達情報
                var withBlock1 = grdTransmissionResult;
                withBlock1.Rows.Clear();
                withBlock1.AllowUserToDeleteRows = false;
                withBlock1.Columns[2].HeaderText = Strings.Trim(My.Resources.ResourceNames1.grdTransmission_06);        // 伝達(接続)No.
                // Columns 3 to 12 get the shared prefix plus connection numbers CON01 to CON10
                // from ClsConst.TR_GRD_RIB.
                withBlock1.Columns[3].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON01);     // 3
                withBlock1.Columns[4].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON02);     // 4
                withBlock1.Columns[5].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON03);     // 5
                withBlock1.Columns[6].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON04);     // 6
                withBlock1.Columns[7].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON05);     // 7
                withBlock1.Columns[8].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON06);     // 8
                withBlock1.Columns[9].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON07);     // 9
                withBlock1.Columns[10].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON08);   // 10
                withBlock1.Columns[11].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON09);   // 11
                withBlock1.Columns[12].HeaderText = My.Resources.ResourceNames1.grdTransmission_1 + ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON10);   // 12

                // 行追加
                for (i = 0; i <= 21; i++)
                    withBlock1.Rows.Add();
                // As with Rows[19] above, index 22 is one past the rows added by the loop.
                withBlock1.Rows[22].Height = 15;

                // 値格納
                var withBlock2 = withBlock1.Rows[0];
                // Cell 0 is replaced with a ClearBorderRight cell before its value is set, because
                // the new cell starts empty; the same order is kept for each labelled row.
                withBlock2.Cells[0] = new ClearBorderRight();
                withBlock2.Cells[0].Value = My.Resources.ResourceNames1.grdTransmission_01;
                withBlock2.Cells[1].Value = "rpm";                                                               // 駆動プーリ回転数
                // The row format applies to numeric values only: a speed of 1500 shows as
                // "1500.0".
                withBlock2.DefaultCellStyle.Format = "0.0";

                var withBlock3 = withBlock1.Rows[1];
                withBlock3.Cells[0] = new ClearBorderRight();
                withBlock3.Cells[0].Value = My.Resources.ResourceNames1.grdTransmission_02;
                withBlock3.Cells[1].Value = "%";                                                               // スリップ率

                withBlock3.DefaultCellStyle.Format = "0.0";

                // Only the background colour changes here; nothing in this method makes the row
                // read-only or editable.
                if (Operators.CompareString(UserType, "2", false) == 0)
                {
                    // 管理者ユーザーの場合は使用可
                    withBlock3.DefaultCellStyle.BackColor = System.Drawing.Color.LightGray;
                }

                var withBlock4 = withBlock1.Rows[2];
                withBlock4.Cells[0] = new ClearBorderRight();
                withBlock4.Cells[0].Value = My.Resources.ResourceNames1.grdTransmission_03;
                withBlock4.Cells[1].Value = config.Unit4;                                                             // ベルト速度

                var withBlock5 = withBlock1.Rows[3];
                withBlock5.Cells[0] = new ClearBorderRight();
                withBlock5.Cells[0].Value = My.Resources.ResourceNames1.grdTransmission_04;
                // Row 3 shows connection number 1 from the constant, and the loop below labels
                // rows 4 to 22 with connections 2 to 20.
                withBlock5.Cells[1].Value = ClsConst.TR_GRD_RIB.ToStringConNo(ClsConst.TR_GRD_RIB.COL.CON01);

                var loopTo1 = 20;
                for (i = 2; i <= loopTo1; i++)
                {
                    var withBlock6 = withBlock1.Rows[i + 2];
                    withBlock6.Cells[0] = new ClearBorderRight();
                    withBlock6.Cells[0].Value = "";
                    // The "##" format shows i without padding, so the labels read "2" to "20".
                    withBlock6.Cells[1].Value = i.ToString("##");      // 接続No
                }

                // Freezing column 2 keeps the label, unit and connection columns visible while the
                // value columns scroll; the scroll starts at column 3.
                withBlock1.Columns[2].Frozen = true;
                withBlock1.CurrentCell = null;
                withBlock1.FirstDisplayedScrollingColumnIndex = 3;
                withBlock1.FirstDisplayedScrollingRowIndex = 0;
                withBlock1 = null;
                var withBlock7 = grdCalcResult;
                withBlock7.Rows.Clear();
                withBlock7.AllowUserToDeleteRows = false;

                int loopTo2 = 20;
                for (i = 1; i <= loopTo2; i++)
                {
                    // Columns 2 to 21 carry D1 to D20, so result column i + 1 belongs to value i.
                    withBlock7.Columns[i + 1].HeaderText = "D" + i.ToString("##");
                    withBlock7.Columns[i + 1].Name = "結果D" + i.ToString("##");
                    withBlock7.Columns[i + 1].ReadOnly = true;
                    withBlock7.Columns[i + 1].Resizable = DataGridViewTriState.False;
                    withBlock7.Columns[i + 1].SortMode = DataGridViewColumnSortMode.NotSortable;
                    withBlock7.Columns[i + 1].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                }

                // Seventeen rows (0 to 16) are added, and each label cell is replaced with a
                // ClearBorderRight cell before the values are written below.
                var loopTo3 = 16;
                for (i = 0; i <= loopTo3; i++)
                {
                    withBlock7.Rows.Add();
                    withBlock7.Rows[i].Cells[0] = new ClearBorderRight();
                }

                var withBlock8 = withBlock7.Rows[0];
                withBlock8.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_00;
                withBlock8.Cells[1].Value = "rpm";

                var withBlock9 = withBlock7.Rows[1];
                withBlock9.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_01;
                withBlock9.Cells[1].Value = config.Unit2;

                var withBlock10 = withBlock7.Rows[2];
                withBlock10.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_02;
                withBlock10.Cells[1].Value = config.Unit2;

                var withBlock11 = withBlock7.Rows[3];
                withBlock11.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_03;
                withBlock11.Cells[1].Value = config.Unit3;

                var withBlock12 = withBlock7.Rows[4];
                withBlock12.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_04;
                withBlock12.Cells[1].Value = "";

                // Rows 5 to 7 use resources _14 to _16, so from here the row index and the
                // resource suffix no longer match; row 8 goes back to _05.
                var withBlock13 = withBlock7.Rows[5];
                withBlock13.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_14;
                withBlock13.Cells[1].Value = config.Unit3 + My.Resources.ResourceNames1.PerOne;

                var withBlock14 = withBlock7.Rows[6];
                withBlock14.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_15;
                withBlock14.Cells[1].Value = config.Unit3 + My.Resources.ResourceNames1.PerOne;

                var withBlock15 = withBlock7.Rows[7];
                withBlock15.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_16;
                withBlock15.Cells[1].Value = config.Unit3 + My.Resources.ResourceNames1.PerOne;

                var withBlock16 = withBlock7.Rows[8];
                withBlock16.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_05;
                withBlock16.Cells[1].Value = config.Unit1;

                var withBlock17 = withBlock7.Rows[9];
                withBlock17.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_06;
                withBlock17.Cells[1].Value = config.Unit3 + My.Resources.ResourceNames1.PerOne;

                var withBlock18 = withBlock7.Rows[10];
                withBlock18.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_07;
                withBlock18.Cells[1].Value = config.Unit3 + My.Resources.ResourceNames1.PerOne;

                var withBlock19 = withBlock7.Rows[11];
                withBlock19.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_08;
                withBlock19.Cells[1].Value = config.Unit3 + My.Resources.ResourceNames1.PerOne;

                var withBlock20 = withBlock7.Rows[12];
                withBlock20.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_09;
                // Rows 12 to 14 are labelled in hertz, while rows 15 and 16 use the tension unit
                // again.
                withBlock20.Cells[1].Value = "Hz";

                var withBlock21 = withBlock7.Rows[13];
                withBlock21.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_10;
                withBlock21.Cells[1].Value = "Hz";

                var withBlock22 = withBlock7.Rows[14];
                withBlock22.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_11;
                withBlock22.Cells[1].Value = "Hz";

                var withBlock23 = withBlock7.Rows[15];
                withBlock23.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_12;
                withBlock23.Cells[1].Value = config.Unit3;

                var withBlock24 = withBlock7.Rows[16];
                withBlock24.Cells[0].Value = My.Resources.ResourceNames1.DataGridView6_13;
                withBlock24.Cells[1].Value = config.Unit3;

                // Freezing column 1 keeps the label and unit columns in view when the D columns
                // scroll.
                withBlock7.Columns[1].Frozen = true;
                withBlock7.FirstDisplayedScrollingColumnIndex = 2;       // ※ Col.はRow.数より1少ないため
                withBlock7.FirstDisplayedScrollingRowIndex = 0;
                withBlock7.CurrentCell = null;
                withBlock7 = null;

                // 表示結果項目
                InitItem_ResultTab();
                // The arrow lines on the result picture are reset on each tab change, unlike
                // pctRecommend, which is skipped while ReadFlg is set.
                ClassLibrary.Picture.InitAllowLine(pctResult);
            }
            finally
            {
            }
        }
    }
}
