/*
 * Fills the results tab of the belt form from the current belt recommendation. SelectResults
 * drives it: it optionally recounts the belt number, chooses a tension mode from the adjustment
 * state, runs Result.CalcResult, stores the recommendation, then fills the labels, the layout
 * grid, the transmission grid and the per-pulley calculation grid. grdTransmissionResult has one
 * column per drive condition, starting at column 3. Picking a column sets Result.SelectCon, which
 * is 1-based, and SetgrdCalcResult then shows that condition's values pulley by pulley.
 * Result.SelectTension (0 to 3) and the four tension radios are kept in step by SetSettingCond and
 * SetSettingCondView, and that value decides which calculation rows show "-".
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Xml.Serialization;
using GarneLor;

namespace RIB_Belt
{
    public partial class Main : System.Windows.Forms.Form
    {
        #region  メソッド
        /// <summary>
        /// Refreshes the whole results tab, and the order matters. First the count may be
        /// recalculated and the tension mode chosen. Then Result.CalcResult recomputes the
        /// conditions and the recommendation is stored. Only after that are labels and grids filled
        /// from the stored copy. It ends by clearing Adjust.Renew and copying the tension choice
        /// into the F-prefixed fields of Result.
        /// </summary>
        [MethodImpl(MethodImplOptions.NoOptimization | MethodImplOptions.NoInlining)]
        private void SelectResults()
        {

            // Holds the rebuilt condition list in the recount branch, and later the final
            // condition list that feeds both result grids.
            List<Conds> ResultList;
            int RowCnt;
            DataGridViewCell CurCell;

            SpringMove SpringMove;
            RotationalMove RotationalMove;

            int i, index, loopTo;

            try
            {

                // Switching to a different recommendation resets the selected condition to the
                // number TR_GRD_RIB gives for its CON01 column. The same recommendation keeps the
                // column the user picked before.
                if (Result.RecommendID != Recommend.RecommendID)
                {
                    Result.RecommendID = Recommend.RecommendID;
                    Result.SelectCon = Conversions.ToInteger(ClassLibrary.ClsConst.TR_GRD_RIB.ToStringConNo(ClassLibrary.ClsConst.TR_GRD_RIB.COL.CON01));
                }

                var withBlock = grdTransmissionResult;
                // One column per drive condition, so a single full-column selection lets
                // grdTransmissionResult_CurrentCellChanged map the column straight to a condition.
                withBlock.MultiSelect = false;
                withBlock.SelectionMode = DataGridViewSelectionMode.FullColumnSelect;

                // 計算結果タブの現在アクティブになっているセルの指定
                CurCell = null;

                // The grid modes above are set even when this returns early. Renew is cleared at
                // the end of this method, so a second call stops here until something sets Renew
                // again.
                if ((!Adjust.Renew))
                {
                    // マンセリング完了時は以下処理を実行しない
                    return;
                }

                //ベルト機種取得
                Conds Con;

                Spec Spec;

                BeltRecommend Recom;
                // Recom is the working copy. It is written back through SetRecommend further down,
                // after CalcResult.
                Recom = Recommend.GetRecommend();
                // 対象ベルトで測定表示中に断面積%を変更し再描画したとき
                if (Recom.ReCalc & Result.FNumber != 0d)
                {
                    // Every result of every condition gets SelectNumber = FNumber. SelMaxNum
                    // becomes FNumber rounded by Math.Round, which sends halves to even (2.5 gives
                    // 2, 3.5 gives 4). CalcDesignTension then recomputes with that count.
                    ResultList = new List<Conds>();
                    foreach (Conds Con_loopVariable in Recom.CondList)
                    {
                        Con = Con_loopVariable;
                        Dictionary<int, Results> results = new Dictionary<int, Results>();
                        foreach (var j_loopVariable in Con.ResultList.Keys)
                        {
                            var j = j_loopVariable;
                            Results Res = Con.ResultList[j];
                            Res.SelectNumber = Result.FNumber;
                            results[j] = Res;
                        }

                        Con.ResultList = results;
                        Con.SelectNumber = Result.FNumber;
                        ResultList.Add(Con);
                    }
                    Recom.CondList.Clear();
                    Recom.CondList = ResultList;
                    Recom.SelMaxNum = (int)Math.Round(Result.FNumber);
                    Recom = Calc.CalcDesignTension(Inputc, Recom);
                }

                // With ReadFlg set, the radios and the Result tension fields keep their current
                // values, and SetSettingCond below reads SelectTension back from whichever radio
                // is checked.
                if (!ReadFlg)
                {
                    // 上部のラジオボタンから取得するように変更
                    if (Adjust.ArmView == 0)
                    {
                        // ArmView 0 means logical tension (mode 0), with the initial tension box,
                        // the pulley box and the spring number all cleared.
                        optLogicalTension.Checked = true;
                        txtInitTension.Text = "";
                        txtPullyNo.Text = "";
                        Result.SelectTension = 0;
                        Result.InitialTension = 0d;
                        Result.SpringNo = 0;
                    }
                    else
                    {

                        // ばね有無状態に関わらずロジカル初期張力を計算する場合
                        if (Adjust.SpringChk == 0)
                        {
                            // SpringChk 0 means logical tension whatever the spring state. The
                            // spring pulley number is cleared by the block after this one.
                            optLogicalTension.Checked = true;
                            Result.SelectTension = 0;
                            txtInitTension.Text = "";
                            Result.DInitialTension = 0d;
                            Result.InitialTension = 0d;
                        }
                        // ばね有無状態を使用する場合
                        else
                        {
                            SpringMove = Adjust.SpringMove;

                            // Mode from spring tension and pulley count: FDTension of 0 or less
                            // gives mode 0 with two pulleys and mode 2 otherwise. A positive
                            // FDTension gives mode 0 with two pulleys and mode 3 otherwise. For
                            // example, three pulleys and FDTension 45 give mode 3.
                            if (SpringMove.FDTension <= 0d)
                            {
                                // ばねなしの場合 or チューナ軸数が２軸の場合
                                if (Input.GetLayoutCount() == 2)
                                {
                                    optLogicalTension.Checked = true;
                                    Result.SelectTension = 0;
                                }
                                else
                                {
                                    optWithSpringClogicalTension.Checked = true;
                                    Result.SelectTension = 2;
                                }
                                txtInitTension.Text = "";
                                Result.DInitialTension = 0d;
                                Result.InitialTension = 0d;
                            }
                            else
                            {
                                if (Input.GetLayoutCount() == 2)
                                {
                                    optLogicalTension.Checked = true;
                                    Result.SelectTension = 0;
                                    txtInitTension.Text = "";
                                    Result.DInitialTension = 0d;
                                    Result.InitialTension = 0d;
                                }
                                else
                                {
                                    // Mode 3 is the only path that fills an initial tension. The
                                    // spring's FDTension goes through Utils.Truncate with 1 and is
                                    // kept in DInitialTension for display, then config.ToTension
                                    // converts it into InitialTension.
                                    optWithSpringINitTension.Checked = true;
                                    Result.SelectTension = 3;
                                    SpringMove = Adjust.SpringMove;
                                    Result.DInitialTension = Convert.ToDouble(ClassLibrary.Utils.Truncate((decimal)SpringMove.FDTension, 1));
                                    Result.InitialTension = ClassLibrary.config.ToTension(Result.DInitialTension);
                                    txtInitTension.Text = Result.DInitialTension.ToString("0.0");
                                }
                            }
                        }


                        // ばね配置無の場合、ばね配置位置無しに固定
                        if (Adjust.SpringChk == 0 | Input.GetLayoutCount() == 2)
                        {
                            // No spring pulley when spring checking is off or the layout has only
                            // two pulleys.
                            txtPullyNo.Text = "";
                            Result.SpringNo = 0;
                        }
                        else
                        {
                            // RotationalMove.No above 0 is taken as the spring pulley number; 0 or
                            // less means none.
                            RotationalMove = Adjust.RotationalMove;
                            if (RotationalMove.No > 0)
                            {
                                txtPullyNo.Text = Conversions.ToString(Adjust.RotationalMove.No);
                                Result.SpringNo = Adjust.RotationalMove.No;
                            }
                            else
                            {
                                txtPullyNo.Text = "";
                                Result.SpringNo = 0;
                            }
                        }
                    }
                }

                // CalcResult recomputes the conditions for the chosen tension mode. MaxInitTension
                // is copied from the stored recommendation onto the working copy before
                // SetRecommend, so storing keeps the stored value. Calling GetRecommend afterwards
                // makes the rest of the method read the stored copy.
                Recom.CondList = Result.CalcResult(Recom);
                BeltRecommend Bex;
                Bex = Recommend.GetRecommend();
                Recom.MaxInitTension = Bex.MaxInitTension;
                Recommend.SetRecommend(Recom);
                Recom = Recommend.GetRecommend();
                // SelectAdjust runs only when there is no layout yet, before Adjust.LayoutList is
                // read for the layout grid below.
                if (Adjust.LayoutList.Count == 0)
                {
                    SelectAdjust();
                }

                Result.SpecID = Recom.SpecID;

                Result.FormID = Recom.FormID;

                Result.NeedNumber = Recom.CalcNum;

                Result.Number = Recom.SelMaxNum;

                Result.FNumber = Recom.SelMaxNum;

                // Spec is looked up by SpecID only to read the form name from Spec.Forms.
                Spec = RibBelt[Recom.SpecID];

                // 測定時に指定した断面積%が表示されるように変更
                lblResultArea.Text = lblAreaVal.Text;

                lblResultSpec.Text = RibBelt.get_SpecNm(Recom.SpecID);

                lblResultForm.Text = Spec.Forms[Recom.FormID].Name;

                lblResultRotation.Text = cboRotation.SelectedItem.ToString();

                // The picture box is cleared first, so a result with no image file name shows no
                // picture. Only the first name in BeltFileName is loaded, from Image/RIB_Belt
                // under the application directory.
                pbxBelt1.Image = null;
                Result.SetBeltImage(Recom);
                if (Result.BeltFileName.Count != 0)
                {
                    pbxBelt1.Image = System.Drawing.Image.FromFile(My.MyProject.Application.Info.DirectoryPath + "/" + "Image" + "/" + "RIB_Belt" + "/" + Result.BeltFileName[0]);
                }

                lblPowerUnit.Text = "" + "[" + cboPowerUnit.SelectedItem.ToString() + "]" + "";

                // The layout grid is filled in the default mode 3, which also writes arc of
                // contact, span length and centre distance. The same list is attached to the
                // recommendation.
                var tmpLayout = Adjust.LayoutList;
                this.SetgrdLayout(grdLayoutResult, tmpLayout);
                grdLayoutResult.CurrentCell = null;

                Recom.LayoutList = tmpLayout;

                // setResultstTextBox sets which input boxes are enabled from the radios chosen
                // above. SetSettingCond then copies the checked radio into Result.SelectTension.
                this.setResultstTextBox();

                SetSettingCond();

                // 台数が設定より少なかった場合は最少台数３に変更
                index = Recom.SelMaxNum;
                // Only the shown count is raised to 3; Result.Number keeps SelMaxNum. A SelMaxNum
                // of 2 shows 3, and 5 shows 5.
                if (Recom.SelMaxNum < 3)
                {
                    index = 3;
                }

                txtInputNumber.Text = index.ToString("0");

                Result.BeltSize = Result.GetBeltSize(Recom);
                lblBeltSizeText.Text = Result.BeltSize;

                lblBeltNumberText.Text = Conversions.ToString(index);

                // Length is converted to the display unit, then rounded to two places with halves
                // away from zero, so 1234.565 shows 1234.57.
                lblBeltLengthText.Text = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromLength(Recom.CalcLength), 2, MidpointRounding.AwayFromZero).ToString("#0.00");

                lblBeltLengthUnit.Text = ClassLibrary.config.Unit1;

                lblResultService.Text = txtService.Text;

                lblSFResult.Text = ClassLibrary.Utils.Round((decimal)Result.SafeFact, 2, MidpointRounding.AwayFromZero).ToString("#0.00");

                // Copies the input transmission grid into the result grid for every row but the
                // last, across columns 2 to DriveCount+2. With three drives that is columns 2 to
                // 5.
                for (RowCnt = 0; RowCnt <= grdTransmission.RowCount - 2; RowCnt++)
                {
                    for (i = 2, loopTo = Input.GetDriveCount() + 2; i <= loopTo; i++)
                    {
                        //ベルト面No～軸受荷重までの行分を取得
                        var withBlock1 = grdTransmissionResult[i, RowCnt];
                        withBlock1.Value = grdTransmission[i, RowCnt].Value;
                    }
                }

                ResultList = Recom.CondList;
                // Rows 2 and 3 of each condition column (list index + 3) are then overwritten with
                // the computed speed and power. Condition n is paired with drive n of
                // Inputc.GetDriveList(), so both lists must be in the same order and the drive
                // list at least as long.
                for (RowCnt = 0; RowCnt <= ResultList.Count - 1; RowCnt++)
                {
                    Con = ResultList[RowCnt];

                    // 速度(m/s)単位を変更
                    var CenVal = ClassLibrary.config.FromVelocity(Con.Velocity);

                    // m/s
                    CurCell = grdTransmissionResult.Rows[2].Cells[RowCnt + 3];
                    // Speed gets two decimals when UILength is "1"; otherwise it is rounded to a
                    // whole number.
                    if (Operators.CompareString(ClassLibrary.config.UILength, "1", false) == 0)
                    {
                        CurCell.Value = ClassLibrary.Utils.Round((decimal)CenVal, 2, MidpointRounding.AwayFromZero).ToString("0.00");
                    }
                    else
                    {
                        CurCell.Value = ClassLibrary.Utils.Round((decimal)CenVal, 0, MidpointRounding.AwayFromZero).ToString("0");
                    }
                    CurCell = null;

                    // 伝動容量
                    CurCell = grdTransmissionResult.Rows[3].Cells[RowCnt + 3];
                    // Power is the first entry of the drive's TransPowerList, converted with that
                    // drive's rpm and rounded to two places.
                    CurCell.Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromPower(Inputc.GetDriveList()[RowCnt].TransPowerList[0], Inputc.GetDriveList()[RowCnt].Rpm), 2, MidpointRounding.AwayFromZero);
                    CurCell = null;

                }

                if (Input.InputMode == 0d)
                {
                    lblLoadMethodText.Text = My.Resources.ResourceNames1.InputMode_Actual;
                }
                else
                {
                    lblLoadMethodText.Text = My.Resources.ResourceNames1.InputMode_Motor;
                }

                // SelectCon is 1-based because SetgrdCalcResult reads CondList[SelectCon - 1]; a
                // value of 0 would index -1.
                if (Result.SelectCon == 0)
                {
                    Result.SelectCon = 1;
                }

                this.SetgrdCalcResult(ResultList);

                grdCalcResult.CurrentCell = null;

                // ViewWarningMsg builds the warning list, and each message is shown on its own
                // line followed by CRLF. Messages a and b show as a, b and a trailing empty line.
                Result.ViewWarningMsg(ref ResultList, false);

                TxtWarningMessage.Text = "";
                foreach (var strTxt in Result.WarningMessage)
                {
                    TxtWarningMessage.Text = TxtWarningMessage.Text + strTxt + "\r\n";
                }

                // Clearing Renew makes later calls return at the Renew check until it is set
                // again. The F-prefixed copies keep the tension mode, initial tension and spring
                // pulley as last shown.
                Adjust.Renew = false;

                Result.FSelectTension = Result.SelectTension;

                Result.FDInitialTension = Result.DInitialTension;

                Result.FSpringNo = Result.SpringNo;

                // Row 0, column 3 is the first condition column. When this changes the current
                // cell, grdTransmissionResult_CurrentCellChanged maps it to condition 1 and
                // redraws the calculation grid.
                grdTransmissionResult.CurrentCell = grdTransmissionResult.Rows[0].Cells[3];
            }
            finally
            {
            }
        }

        /// <param name="grd">DataGridView</param>
        /// <param name="LayoutList">Adjust.LayoutList</param>
        /// <remarks></remarks>
        public void SetgrdLayout(DataGridView grd, List<Layout> LayoutList, int mode = 3)
        {

            // Writes one grid row per layout element, so grd must already have at least
            // LayoutList.Count rows. Mode 0 writes coordinates and diameter as stored, and any
            // other mode converts them with config.FromLength. Only mode 3 also fills columns 5 to
            // 7.
            Layout Elem;
            for (int i = 0; i <= LayoutList.Count - 1; i++)
            {
                Elem = LayoutList[i];

                var withBlock = grd.Rows[i];

                //印刷文書作成時設定
                withBlock.Cells[0].Value = Elem.No;

                // Interaction.IIf is an ordinary method call, so FromLength runs even in mode 0;
                // only the chosen value is stored.
                withBlock.Cells[1].Value = RuntimeHelpers.GetObjectValue(Interaction.IIf(mode == 0, Elem.Xcoord, ClassLibrary.config.FromLength(Elem.Xcoord)));

                withBlock.Cells[2].Value = RuntimeHelpers.GetObjectValue(Interaction.IIf(mode == 0, Elem.Ycoord, ClassLibrary.config.FromLength(Elem.Ycoord)));

                // InOut 0 marks the pulley with RadioIN; any other value gets RadioOUT.
                if (Elem.InOut == 0)
                {
                    withBlock.Cells[3].Value = RadioIN;
                }
                else
                {
                    withBlock.Cells[3].Value = RadioOUT;
                }
                withBlock.Cells[4].Value = RuntimeHelpers.GetObjectValue(Interaction.IIf(mode == 0, Elem.PulleyDia, ClassLibrary.config.FromLength(Elem.PulleyDia)));

                //印刷文書用設定
                if (mode == 3)
                {
                    // Arc of contact is signed by side: InOut 0 keeps it positive and any other
                    // value negates it, so an arc of 150 on an outer pulley shows -150.
                    withBlock.Cells[5].Value = Operators.MultiplyObject(Interaction.IIf(Elem.InOut == 0, 1, -1), Elem.ArcContact);

                    withBlock.Cells[6].Value = ClassLibrary.config.FromLength(Elem.SpanLen);

                    withBlock.Cells[7].Value = ClassLibrary.config.FromLength(Elem.CenterDistance);
                }
            }
        }

        /// <summary>
        /// 計算結果表示
        /// </summary>
        /// <param name="CondList"></param>
        private void SetgrdCalcResult(List<Conds> CondList)
        {
            int i;

            Results Res;
            Conds Con;

            string strFormat;
            double Tens;

            // Shows one condition, CondList[SelectCon - 1], so SelectCon must be between 1 and
            // CondList.Count. Column i+2 holds pulley i of Input.GetLayoutList().
            var SelNum = Result.SelectCon;

            this.grdAllClear(this.grdCalcResult, 2);

            var withBlock = this.grdCalcResult;

            withBlock.Rows[1].Cells[1].Value = ClassLibrary.config.Unit2;

            withBlock.Rows[2].Cells[1].Value = ClassLibrary.config.Unit2;

            Con = CondList[SelNum - 1];
            {
                int withBlock1 = Input.GetLayoutCount() - 1;
                for (i = 0; i <= withBlock1; i++)
                {
                    // Results are keyed by the layout element's No, not by its position i.
                    Res = Con.ResultList[Input.GetLayoutList()[i].No];

                    withBlock.Rows[0].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)Res.Rpm, 1, MidpointRounding.AwayFromZero).ToString("0.0");

                    // With InputMode 0, every pulley gets transmitted power, design power and span
                    // tension. Otherwise only the first pulley gets the two powers, and span
                    // tension appears only for a two-pulley layout, with "-" in its place for more
                    // pulleys.
                    if (Input.InputMode == 0d)
                    {
                        withBlock.Rows[1].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromPower(Res.TransPower, Res.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        withBlock.Rows[2].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromPower(Res.DesignPower, Res.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        withBlock.Rows[3].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.SpanTension), 0, MidpointRounding.AwayFromZero).ToString("0");
                    }
                    else
                    {
                        if (i == 0)
                        {
                            withBlock.Rows[1].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromPower(Res.TransPower, Res.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                            withBlock.Rows[2].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromPower(Res.DesignPower, Res.Rpm), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                        }

                        if (Input.GetLayoutCount() == 2)
                        {
                            withBlock.Rows[3].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.SpanTension), 0, MidpointRounding.AwayFromZero).ToString("0");
                        }
                        else
                        {
                            withBlock.Rows[3].Cells[i + 2].Value = "-";
                        }
                    }

                    withBlock.Rows[4].Cells[i + 2].Value = Res.SelectNumber;

                    // UIForce "1" gives the tension rows one decimal; any other value gives two.
                    if (Operators.CompareString(ClassLibrary.config.UIForce, "1", false) == 0)
                    {
                        strFormat = Conversions.ToString("#0.0");
                    }
                    else
                    {
                        strFormat = Conversions.ToString("#0.00");
                    }

                    // Rows 5 to 7 come from the recommendation's MaxInitTension, so all pulley
                    // columns get the same values. It is rounded to the places strFormat shows,
                    // and row 6 is that value times 1.5 and row 7 times 1.3. With UIForce "1" and
                    // 100.04 the rows read 100.0, 150.0 and 130.0.
                    Tens = ClassLibrary.config.FromTension(Recommend.GetRecommend().MaxInitTension);

                    if (Operators.CompareString(ClassLibrary.config.UIForce, "1", false) == 0)
                    {
                        Tens = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(ClassLibrary.config.UIForce, "1", false) == 0, ClassLibrary.Utils.Round((decimal)Tens, 1, MidpointRounding.AwayFromZero), ClassLibrary.Utils.Round((decimal)Tens, 2, MidpointRounding.AwayFromZero)));
                    }
                    else
                    {
                        Tens = Conversions.ToDouble(Interaction.IIf(Operators.CompareString(ClassLibrary.config.UIForce, "1", false) == 0, ClassLibrary.Utils.Round((decimal)Tens, 1, MidpointRounding.AwayFromZero), ClassLibrary.Utils.Round((decimal)Tens, 2, MidpointRounding.AwayFromZero)));
                    }

                    withBlock.Rows[5].Cells[i + 2].Value = Tens.ToString(strFormat);
                    withBlock.Rows[6].Cells[i + 2].Value = (Tens * 1.5).ToString(strFormat);
                    withBlock.Rows[7].Cells[i + 2].Value = (Tens * 1.3).ToString(strFormat);

                    withBlock.Rows[8].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromLength(Res.Deflection), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                    // Deflection gets one decimal when UILength is "1"; otherwise it gets two.
                    if (Operators.CompareString(ClassLibrary.config.UILength, "1", false) == 0)
                    {
                        withBlock.Rows[8].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromLength(Res.Deflection), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                    }
                    else
                    {
                        withBlock.Rows[8].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromLength(Res.Deflection), 2, MidpointRounding.AwayFromZero).ToString("0.00");
                    }
                    // Deflection loads show one decimal, frequencies two, and static and dynamic
                    // pulley loads whole numbers.
                    withBlock.Rows[9].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.DeflectionLoadNew), 1, MidpointRounding.AwayFromZero).ToString("0.0");

                    withBlock.Rows[10].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.DeflectionLoadRe), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                    withBlock.Rows[11].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.DeflectionLoadMin), 1, MidpointRounding.AwayFromZero).ToString("0.0");
                    withBlock.Rows[15].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.PullyLoadStatic), 0, MidpointRounding.AwayFromZero).ToString("0");
                    withBlock.Rows[16].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)ClassLibrary.config.FromTension(Res.PullyLoadDynamic), 0, MidpointRounding.AwayFromZero).ToString("0");

                    withBlock.Rows[12].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)Res.FrequencyNew, 2, MidpointRounding.AwayFromZero).ToString("0.00");

                    withBlock.Rows[13].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)Res.FrequencyRe, 2, MidpointRounding.AwayFromZero).ToString("0.00");

                    withBlock.Rows[14].Cells[i + 2].Value = ClassLibrary.Utils.Round((decimal)Res.FrequencyMin, 2, MidpointRounding.AwayFromZero).ToString("0.00");

                    // SelectTension hides rows that do not apply. Mode 0 shows all rows, and mode
                    // 1 puts "-" in rows 6, 7, 9, 10, 12 and 13. Modes 2 and 3 put "-" in rows 5
                    // to 13. Any other value changes nothing.
                    switch (Result.SelectTension)
                    {
                        case 0: break;
                        // Do Nothing
                        case 1:
                            {
                                withBlock.Rows[6].Cells[i + 2].Value = "-";
                                withBlock.Rows[7].Cells[i + 2].Value = "-";
                                withBlock.Rows[9].Cells[i + 2].Value = "-";
                                withBlock.Rows[10].Cells[i + 2].Value = "-";
                                withBlock.Rows[12].Cells[i + 2].Value = "-";

                                withBlock.Rows[13].Cells[i + 2].Value = "-";
                                break;
                            }
                        case 3:
                        case 2:
                            {
                                withBlock.Rows[5].Cells[i + 2].Value = "-";
                                withBlock.Rows[6].Cells[i + 2].Value = "-";
                                withBlock.Rows[7].Cells[i + 2].Value = "-";

                                withBlock.Rows[8].Cells[i + 2].Value = "-";
                                withBlock.Rows[9].Cells[i + 2].Value = "-";
                                withBlock.Rows[10].Cells[i + 2].Value = "-";
                                withBlock.Rows[11].Cells[i + 2].Value = "-";

                                withBlock.Rows[12].Cells[i + 2].Value = "-";
                                withBlock.Rows[13].Cells[i + 2].Value = "-";
                                break;
                            }
                    }
                }
            }

        }
        /// <summary>
        /// 計測結果の部品描画
        /// </summary>
        private void setResultstTextBox()
        {
            // Both boxes start enabled. The initial tension box stays enabled only for the
            // without-spring and spring-initial-tension options, and the pulley box only for the
            // two spring options. A box that gets disabled also has its BackColor reset to
            // Color.Empty.
            txtInitTension.Enabled = true;
            txtPullyNo.Enabled = true;

            if (optwithoutSpring.Checked | optWithSpringINitTension.Checked)
            {
                txtInitTension.Enabled = true;
            }
            else
            {
                // 初期張力
                txtInitTension.BackColor = Color.Empty;

                txtInitTension.Enabled = false;
            }

            if (optWithSpringClogicalTension.Checked | optWithSpringINitTension.Checked)
            {
                txtPullyNo.Enabled = true;
            }
            else
            {
                // プーリー番号 - プーリー番号
                txtPullyNo.BackColor = Color.Empty;

                txtPullyNo.Enabled = false;
            }
            if (Result == null)
            {
                return;
            }
            if (Result.PrintFlg)
            {
                return;
            }

            if (ReadFlg)
            {
                return;
            }

        }

        /// <summary>
        /// Copies the radio choice into Result.SelectTension, checking modes 0 to 3 in order. The
        /// first checked radio wins, and if none is checked SelectTension keeps its value.
        /// </summary>
        private void SetSettingCond()
        {
            bool blnCheck = true;

            if (blnCheck == optLogicalTension.Checked)
            {
                Result.SelectTension = 0;
            }
            else if (blnCheck == optwithoutSpring.Checked)
            {
                Result.SelectTension = 1;
            }
            else if (blnCheck == optWithSpringClogicalTension.Checked)
            {
                Result.SelectTension = 2;
            }
            else if (blnCheck == optWithSpringINitTension.Checked)
            {
                Result.SelectTension = 3;
            }

        }

        /// <summary>
        /// Reverse of SetSettingCond: checks the radio for SelectTension 0 to 3, and any other
        /// value leaves the radios as they are.
        /// </summary>
        private void SetSettingCondView()
        {
            switch (Result.SelectTension)
            {
                case 0:
                    {
                        optLogicalTension.Checked = true;
                        break;
                    }
                case 1:
                    {
                        optwithoutSpring.Checked = true;
                        break;
                    }
                case 2:
                    {
                        optWithSpringClogicalTension.Checked = true;
                        break;
                    }
                case 3:
                    {
                        optWithSpringINitTension.Checked = true;
                        break;
                    }
            }
        }

        /// <summary>
        /// Hands only column 2, rows 0 to 2, to DataGridView_CellPainting; all other cells are left
        /// to the grid.
        /// </summary>
        private void grdTransmissionResult_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if ((e.ColumnIndex == 2) & e.RowIndex >= 0 & e.RowIndex <= 2)
            {
                DataGridView_CellPainting(e);
            }
        }

        /// <summary>
        /// Maps the picked column to a condition: column c gives condition c - 2, so column 3 is
        /// condition 1. A null or empty condition list, a null current cell, or a column outside 3
        /// to DriveCount + 2 leaves the selection unchanged. Otherwise SelectCon is set and the
        /// calculation grid is redrawn.
        /// </summary>
        private void grdTransmissionResult_CurrentCellChanged(object sender, EventArgs e)
        {

            int curRow;
            DataGridView grd;

            int idx;
            List<Conds> ResultList;

            idx = 0;
            ResultList = Recommend.GetRecommend().CondList;
            if (ResultList is null)
            {
                return;
            }
            if (ResultList.Count == 0)
            {
                return;
            }
            grd = grdTransmissionResult;
            if (grd.CurrentCell != null)
            {
                //縦択状況取得
                idx = grd.CurrentCell.ColumnIndex - 2;
            }

            // Column 2, and a missing current cell, both give 0 and are rejected here.
            if (idx < 1 | idx > Input.GetDriveCount())
            {
                return;
            }
            Result.SelectCon = idx;

            SetgrdCalcResult(ResultList);

            curRow = 0;
            if (grd.CurrentCell != null)
            {
                curRow = grd.CurrentRow.Index;
            }

            // Sets the current cell to column idx + 2 on the same row, which is the column that
            // was just picked.
            grd.CurrentCell = grdTransmissionResult[idx + 2, curRow];


        }
        #endregion
    }
}
