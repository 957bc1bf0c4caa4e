/*
 * Draws a pulley-and-belt layout into a bitmap and converts between layout millimetres and drawing
 * pixels. DrawPicture fills the static p with scaled, flipped and centred pulley positions and
 * signed diameters. Later calls read that state: DrawTension and DrawSpring paint onto the same
 * canvas through ToGraphic, while AdjustScale and FromGraphic map pixels back to millimetres.
 * DrawPicture must run first, and because p is static, each new drawing replaces the mapping for
 * every instance. Slot 2 holds the first pulley, and the slot after the last pulley repeats it so
 * the belt closes.
 */
#pragma warning disable SA1300
namespace GarneLor
{
    using System;
    using System.Drawing;
    using System.Text;
    using System.Windows;
    using System.Windows.Forms;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using MyProject = Microsoft.VisualBasic.Devices.ServerComputer;
#pragma warning restore SA1300
    /// <summary>
    /// 図面処理クラス
    /// </summary>
    public class Picture
    {
        /// <summary>
        /// 図面変換ｸﾚｽ共有データ
        /// </summary>
        public static PictureField p;

        /// <summary>ｷｬﾝﾊﾞｽ作成処理</summary>
        public Bitmap canvas;

        /// <summary>ｷｬﾝﾊﾞｽ作成処理(10％拡大）</summary>
        public Bitmap _canvas;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Picture()
        {
            // Each new Picture replaces the shared arrays with fresh 24-slot ones, which discards
            // any mapping held in p. DrawPicture indexes up to pullyNoMax + 2, so a layout must
            // have at most 21 pulleys to stay inside these arrays.
            p.gx = new float[24];
            p.gy = new float[24];
            p.wd = new float[24];
        }

        /// <summary>
        /// 図面描画メソッド
        /// </summary>
        /// <param name="pcb">図面描画用ピクチャーBOX</param>
        /// <param name="InputData">入力データ</param>
        /// <param name="LayoutList">レイアウト</param>
        /// <param name="Arm">回転移動スプロケット移動数データ</param>
        public int DrawPicture(
            ref PictureBox pcb,
            InputData InputData,
            System.Collections.Generic.List<Layout> LayoutList,
            RotationalMove Arm)
        {
            // firstSign holds the sign of pulley 2's diameter. Each later pulley is compared
            // against it to decide which way its rotation arc points.
            int firstSign = default;
            // Holds the return value: 0 once the drawing is assigned to pcb, or the nonzero lflag
            // from the length calculation, in which case nothing is drawn and pcb.Image is left
            // unchanged.
            int k;
            try
            {
                // コール元の画面不能対策
                this.canvas = new Bitmap(pcb.Width, pcb.Height);
                SolidBrush pulleyBrush;
                Pen outlinePen, axisPen, beltPen;
                Calc cl;
                CalcLength calc;
                Font myfont;
                // The canvas matches the picture box size, so a zero-sized box makes the Bitmap
                // constructor throw.
                Graphics g = Graphics.FromImage(this.canvas);
                int i;
                Pen arrowPen, armPen;
                float SmaillRad, ltop, rtop;
                double dia;
                float xMax, yMax, yMin, eee;
                float xLength = 0;
                float yLength = 0;
                // eee is the running left edge of the layout in millimetres, and xMax, yMax and
                // yMin are the other edges. eee, ltop, rtop, SmaillRad and dia are reused further
                // down for unrelated values such as arc boxes and belt end points.
                eee = 0;
                yMin = 0;
                yMax = 0;
                xMax = 0;
                // ## データ準備
                calc = Main.Calc.CalcLength;
                // Clearing lflag first means a nonzero value after length_cal can only come from
                // that call.
                calc.lflag = 0;
                calc.TypeID = InputData.TypeID;
                int loopTo = LayoutList.Count;
                // Layouts are copied 1-based into slots starting at 2: layout 0 goes to slot 2 and
                // layout n-1 to slot n+1, the numbering every later loop uses.
                for (i = 1; i <= loopTo; i++)
                {
                    Layout m_layout = LayoutList[i - 1];
                    calc.pt[i + 1] = m_layout.Teeth;
                    // 2005/12/14
                    if (m_layout.InOut == 0)
                    {
                        // R keeps the pitch value signed: positive when InOut is 0 and negated
                        // otherwise. Later code takes its absolute value as a diameter and uses
                        // its sign to pick the belt side and the arrow direction.
                        calc.R[i + 1] = m_layout.Pitch;
                    }
                    else
                    {
                        calc.R[i + 1] = (m_layout.Pitch * -1);
                    }

                    calc.X[i + 1] = (float)m_layout.Xcoord;
                    calc.Y[i + 1] = (float)m_layout.Ycoord;
                }

                calc.pullyNoMax = LayoutList.Count;
                calc.PitchP = InputData.PitchP;
                calc.PitchB = InputData.PitchB;

                cl = new Calc();
                // length_cal returns the filled calc with lflag and the angles ang3 that the belt
                // lines below rely on.
                calc = cl.length_cal(calc);

                // ## 配置図の作成
                if (calc.lflag != 0)
                {
                    // On a calculation error the graphics object is released and the error code is
                    // returned before any drawing.
                    k = calc.lflag;
                    g.Dispose();
                    return k;
                }

                // The bounding box starts from pulley 2 and grows by each pulley's circle. For
                // example, centre X 100 with diameter 40 spans 80 to 120.
                dia = Math.Abs(calc.R[2]);
                xMax = (float)(calc.X[2] + (dia / 2));
                eee = (float)(calc.X[2] - (dia / 2));
                yMax = (float)(calc.Y[2] + (dia / 2));
                yMin = (float)(calc.Y[2] - (dia / 2));
                var loopTo1 = calc.pullyNoMax + 1;
                for (i = 3; i <= loopTo1; i++)
                {
                    dia = Math.Abs(calc.R[i]);
                    if (calc.X[i] + (dia / 2) > xMax)
                    {
                        xMax = (float)(calc.X[i] + (dia / 2));
                    }

                    if (calc.X[i] - (dia / 2) < eee)
                    {
                        eee = (float)(calc.X[i] - (dia / 2));
                    }

                    if (calc.Y[i] + (dia / 2) > yMax)
                    {
                        yMax = (float)(calc.Y[i] + (dia / 2));
                    }

                    if (calc.Y[i] - (dia / 2) < yMin)
                    {
                        yMin = (float)(calc.Y[i] - (dia / 2));
                    }
                }

                // アーム補正
                if (Arm.No != 0)
                {
                    // When an arm is set, its end point (Arm.X, Arm.Y) widens the box if it lies
                    // outside. Here the four locals only carry copies of that point.
                    rtop = (float)Arm.X;
                    ltop = (float)Arm.X;
                    SmaillRad = (float)Arm.Y;
                    dia = (float)Arm.Y;
                    if (rtop > xMax)
                    {
                        xMax = rtop;
                    }

                    if (ltop < eee)
                    {
                        eee = ltop;
                    }

                    if (SmaillRad > yMax)
                    {
                        yMax = SmaillRad;
                    }

                    if (dia < yMin)
                    {
                        yMin = (float)dia;
                    }
                }

                yLength = yMax - yMin;
                xLength = xMax - eee;
                p.xmin = eee;
                p.ymax = yMax;
                for (i = 2, loopTo1 = calc.pullyNoMax + 1; i <= loopTo1; i++)
                {
                    // Shifts so the left edge sits at x = 0 and flips Y so the top edge sits at y
                    // = 0 and y grows downward like bitmap rows. With yMax 100, a centre at Y 60
                    // becomes 40.
                    p.gx[i] = calc.X[i] - eee;
                    p.gy[i] = calc.Y[i] - yMax;
                    p.gy[i] = -p.gy[i];
                }

                // The wrap slot after the last pulley is cleared here and later set to pulley 2's
                // final position.
                p.gx[calc.pullyNoMax + 2] = 0;
                p.gy[calc.pullyNoMax + 2] = 0;
                if (Arm.No != 0)
                {
                    p.ax = (float)(Arm.X - eee);
                    p.ay = (float)(Arm.Y - yMax);
                    p.ay = -p.ay;
                }

                // The scale is the smaller of the height and width ratios, times 0.9 for a margin.
                // In a 450×260 box with a 200 × 100 mm layout: 260/100×0.9 = 2.34 and 450/200×0.9
                // = 2.025, so www is 2.025 pixels per millimetre.
                SmaillRad = (float)((double)pcb.Height / yLength * 0.9);
                dia = (float)((double)pcb.Width / (double)xLength * 0.9);
                if (SmaillRad < dia)
                {
                    p.www = SmaillRad;
                }
                else
                {
                    p.www = (float)dia;
                }

                p.max = calc.pullyNoMax;
                var loopTo2 = calc.pullyNoMax + 1;
                for (i = 1; i <= loopTo2; i++)
                {
                    // wd holds each diameter in pixels and keeps its sign, so the inside/outside
                    // information survives scaling.
                    p.wd[i] = (float)(calc.R[i] * p.www);
                }

                // The wrap slot copies pulley 2's scaled diameter so the last belt segment can end
                // on pulley 2.
                p.wd[calc.pullyNoMax + 2] = (float)(calc.R[2] * p.www);
                var loopTo3 = calc.pullyNoMax + 1;
                for (i = 2; i <= loopTo3; i++)
                {
                    p.gx[i] = p.gx[i] * p.www;
                    p.gy[i] = p.gy[i] * p.www;
                }

                if (Arm.No != 0)
                {
                    // The arm point and arm length are scaled by the same pixels-per-millimetre
                    // factor as the pulleys.
                    p.ax = p.ax * p.www;
                    p.ay = p.ay * p.www;
                    p.al = p.al * p.www;
                }

                // This finds the right and bottom extents of the scaled drawing, including pulley
                // radii and the arm point, to centre it below.
                dia = Math.Abs((double)p.wd[1] / 2);
                xMax = (float)(p.gx[1] + dia);
                yMax = (float)(p.gy[1] + dia);
                var loopTo4 = calc.pullyNoMax + 1;
                for (i = 2; i <= loopTo4; i++)
                {
                    dia = Math.Abs((double)p.wd[i] / 2);
                    if (p.gx[i] + dia > xMax)
                    {
                        xMax = (float)(p.gx[i] + dia);
                    }

                    if (p.gy[i] + dia > yMax)
                    {
                        yMax = (float)(p.gy[i] + dia);
                    }
                }

                if (Arm.No != 0)
                {
                    if (p.ax > xMax)
                    {
                        xMax = p.ax;
                    }

                    if (p.ay > yMax)
                    {
                        yMax = p.ay;
                    }
                }

                // Centring assumes a 450 × 260 pixel area regardless of pcb's size. For example, a
                // drawing reaching x = 400 gets xdif = (450 − 400) / 2 = 25.
                p.xdif = (450 - xMax) / 2;
                p.ydif = (260 - yMax) / 2;
                var loopTo5 = calc.pullyNoMax + 1;
                for (i = 2; i <= loopTo5; i++)
                {
                    p.gx[i] = p.gx[i] + p.xdif;
                    p.gy[i] = p.gy[i] + p.ydif;
                }

                // After centring, the wrap slot takes pulley 2's position so the loop's i + 1
                // lookup closes the belt.
                p.gx[calc.pullyNoMax + 2] = p.gx[2];
                p.gy[calc.pullyNoMax + 2] = p.gy[2];
                if (Arm.No != 0)
                {
                    p.ax = p.ax + p.xdif;
                    p.ay = p.ay + p.ydif;
                }

                // 図面作成
                pulleyBrush = new SolidBrush(this.GetArgbCollor("#0071bb"));
                outlinePen = new Pen(Color.Black, 1);
                axisPen = new Pen(Color.Black, 1);
                beltPen = new Pen(Color.Blue, (float)1);
                arrowPen = new Pen(Color.White, 2);
                armPen = new Pen(Color.Red, 1);

                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
                // Both the axis lines and the rotation arcs end in small arrowheads.
                axisPen.CustomEndCap = new System.Drawing.Drawing2D.AdjustableArrowCap(3, 3);
                arrowPen.CustomEndCap = new System.Drawing.Drawing2D.AdjustableArrowCap(3, 3);
                var loopTo6 = calc.pullyNoMax + 1;
                for (i = 2; i <= loopTo6; i++)
                {
                    // The arrow arc's box is centred on the pulley and is |wd| / 1.2 wide. For a
                    // 60 px pulley it is 50 px square, starting 25 px left of and above the
                    // centre.
                    ltop = (float)(p.gx[i] - Math.Abs((double)p.wd[i] / 2) / 1.2);
                    eee = (float)(p.gy[i] - Math.Abs((double)p.wd[i] / 2) / 1.2);
                    rtop = (float)(Math.Abs(p.wd[i]) / 1.2);
                    SmaillRad = (float)(Math.Abs(p.wd[i]) / 1.2);
                    // Pulley 2 sets firstSign. Every pulley, including this one, is then compared
                    // with that sign to pick its arc direction.
                    if (i == 2)
                    {
                        g.FillEllipse(pulleyBrush, p.gx[i] - Math.Abs(p.wd[i] / 2f), p.gy[i] - Math.Abs(p.wd[i] / 2f), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));

                        // draw left
                        if (InputData.Rotation == 0)
                        {
                            // In GDI+ angles, −90 is the top of the circle and a positive sweep
                            // runs clockwise. Rotation 0 therefore draws a clockwise quarter arc
                            // for pulleys with the same sign as pulley 2.
                            g.DrawArc(arrowPen, ltop, eee, rtop, SmaillRad, -90, 90);
                        }
                        else
                        {
                            g.DrawArc(arrowPen, ltop, eee, rtop, SmaillRad, -90, -90);
                        }

                        if (p.wd[i] < 0)
                        {
                            firstSign = -1;
                        }
                        else
                        {
                            firstSign = 1;
                        }
                    }

                    // 2005/12/14 JIRA-39対応
                    if (p.wd[i] * firstSign < 0)
                    {
                        // A pulley whose signed diameter has the opposite sign to pulley 2 gets
                        // the reversed sweep, so its arrow turns the other way from pulley 2's.
                        g.FillEllipse(pulleyBrush, p.gx[i] - Math.Abs(p.wd[i] / 2f), p.gy[i] - Math.Abs(p.wd[i] / 2f), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));
                        // draw left
                        if (InputData.Rotation == 0)
                        {
                            g.DrawArc(arrowPen, ltop, eee, rtop, SmaillRad, -90, -90);
                        }
                        else
                        {
                            g.DrawArc(arrowPen, ltop, eee, rtop, SmaillRad, -90, 90);
                        }
                    }
                    else
                    {
                        // A pulley with the same sign as pulley 2 gets the same sweep as pulley 2.
                        g.FillEllipse(pulleyBrush, p.gx[i] - Math.Abs(p.wd[i] / 2f), p.gy[i] - Math.Abs(p.wd[i] / 2f), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));
                        // draw left
                        if (InputData.Rotation == 0)
                        {
                            g.DrawArc(arrowPen, ltop, eee, rtop, SmaillRad, -90, 90);
                        }
                        else
                        {
                            g.DrawArc(arrowPen, ltop, eee, rtop, SmaillRad, -90, -90);
                        }
                    }

                    g.DrawEllipse(outlinePen, p.gx[i] - Math.Abs(p.wd[i] / 2f), p.gy[i] - Math.Abs(p.wd[i] / 2f), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));
                    myfont = new Font("consolas", 7);
                    k = i - 1;
                    // Labels use i − 1, so slot 2 shows "1", matching the layout's 1-based
                    // position in LayoutList.
                    g.DrawString(Conversions.ToString(k), myfont, Brushes.White, p.gx[i], p.gy[i]);
                    myfont.Dispose();

                    // 隣のプーリまでの線を表示
                    ltop = (float)(p.gx[i] - ((double)p.wd[i] / 2 * Math.Sin(calc.ang3[i - 1])));
                    // Each belt end point is offset from its pulley centre by half the signed
                    // diameter along ang3[i−1], so a negative pulley puts its end on the opposite
                    // side. For the last pulley, i + 1 is the wrap slot holding pulley 2, which
                    // closes the loop.
                    eee = (float)(p.gy[i] - ((double)p.wd[i] / 2 * Math.Cos(calc.ang3[i - 1])));
                    rtop = (float)((double)p.gx[i + 1] - ((double)p.wd[i + 1] / 2 * Math.Sin(calc.ang3[i - 1])));
                    SmaillRad = (float)((double)p.gy[i + 1] - ((double)p.wd[i + 1] / 2 * Math.Cos(calc.ang3[i - 1])));
                    g.DrawLine(beltPen, ltop, eee, rtop, SmaillRad);
                }

                // アーム表示
                if (Arm.No != 0)
                {
                    p.az = Arm.No;
                    // The arm is drawn to the centre of pulley az, stored at slot az + 1. p.az
                    // keeps that pulley for DrawTension.
                    g.DrawLine(armPen, p.ax, p.ay, p.gx[p.az + 1], p.gy[p.az + 1]);
                }

                // 座標
                // scale
                g.DrawLine(axisPen, 10, pcb.Height - 10, 60, pcb.Height - 10);
                // scale
                g.DrawLine(axisPen, 10, pcb.Height - 10, 10, pcb.Height - 50);
                // The axis marks sit 10 px from the bottom-left corner: the X arrow is 50 px long
                // and the Y arrow is 40 px long.
                myfont = new Font("Source Code Pro", 6);
                g.DrawString("Y", myfont, Brushes.Black, 1, pcb.Height - 30);
                g.DrawString("X", myfont, Brushes.Black, 30, pcb.Height - 10);
                myfont.Dispose();
                outlinePen.Dispose();
                axisPen.Dispose();
                beltPen.Dispose();
                arrowPen.Dispose();
                armPen.Dispose();
                g.Dispose();
                pulleyBrush.Dispose();
                // pcb and this.canvas now share one Bitmap, so the later Draw calls paint onto
                // this same image.
                pcb.Image = this.canvas;
                k = 0;
            }
            finally
            {
            }

            return k;
        }

        /// <summary>
        /// Hex変換アルゴリズム
        /// </summary>
        public Color GetArgbCollor(string colorCode)
        {
            // Expects "#RRGGBB": characters 1–2 are red, 3–4 green and 5–6 blue, with alpha left
            // at 255. For example, "#FF8000" gives (255, 128, 0). A shorter string makes Substring
            // throw.
            int b;
            int r = Convert.ToByte(Convert.ToInt32(colorCode.Substring(1, 2), 16));
            int g = Convert.ToByte(Convert.ToInt32(colorCode.Substring(3, 2), 16));
            b = Convert.ToByte(Convert.ToInt32(colorCode.Substring(5, 2), 16));
            return Color.FromArgb(r, g, b);
        }

        /// <summary>
        /// GraphicをMillimeterに変換する
        /// </summary>
        /// <param name="LayoutList">レイアウト配列</param>
        public System.Collections.Generic.List<Layout> AdjustScale(PictureField PictureField, System.Collections.Generic.List<Layout> LayoutList)
        {
            // ret is pointed at LayoutList, so the returned list is the caller's own list with its
            // coordinates rewritten.
            System.Collections.Generic.List<Layout> ret = new System.Collections.Generic.List<Layout>();
            ret = LayoutList;
            int i;
            // Covers the first max layouts; layout i reads drawing slot i + 2.
            int loopTo = PictureField.max - 1;
            for (i = 0; i <= loopTo; i++)
            {
                Layout mLayout = LayoutList[i];
                // ThreeBeltでは180度反転(ピクチャボックスからミリメートルへ変換)
                mLayout.Xcoord = (p.gx[i + 2] - p.xdif) / p.www + p.xmin;
                // This reverses DrawPicture's mapping: subtract the centring offset, divide by
                // www, add back xmin, and undo the Y flip before adding ymax.
                float gy = p.gy[i + 2] - p.ydif;
                // Yは上が日があるのでマイナス
                gy = -gy;
                mLayout.Ycoord = gy / p.www + p.ymax;
                // Storing mLayout back into the list keeps the update whether Layout is a class or
                // a struct.
                LayoutList[i] = mLayout;
            }

            return ret;
        }

        /// <summary>
        /// GraphicをMillimeterに変換する
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        public float[] FromGraphic(PictureField PictureField, int x, int y)
        {
            float ymax = default;
            // Only two of the three slots are filled, so the third stays 0.
            float[] ret = new float[3];
            try
            {
                // Converts pixels to millimetres using the static p, rounded to whole millimetres.
                // With xdif 25, www 2 and xmin −50, pixel 125 gives (125 − 25)/2 − 50 = 0.
                x = checked((int)Math.Round((x - p.xdif) / p.www + p.xmin));
                // Yは上が日があるのでマイナス
                ymax = y - p.ydif;
                ymax = -1 * ymax;
                y = checked((int)Math.Round(ymax / p.www + p.ymax));
                ret[0] = x;
                ret[1] = y;
            }
            catch (OverflowException ex)
            {
                // The overflow from the checked cast is recorded for Visual Basic's Err object and
                // then thrown again to the caller.
                ProjectData.SetProjectError(ex);
                var ex1 = ex;
                throw ex1;
            }

            return ret;
        }

        /// <summary>
        /// MillimeterをGraphicに2変換代
        /// </summary>
        public float[] ToGraphic(PictureField PictureField, int x, int y)
        {
            float ymax = default;
            float[] ret = new float[3];
            try
            {
                // This is the inverse of FromGraphic, using the same example: 0 mm gives (0 + 50)
                // × 2 + 25 = 125 px. Y is negated because pixel rows grow downward.
                x = checked((int)Math.Round((float)((x - p.xmin) * p.www + p.xdif)));
                ymax = -(y - p.ymax) * p.www;
                y = checked((int)Math.Round((float)(ymax + p.ydif)));
                ret[0] = x;
                ret[1] = y;
            }
            catch (OverflowException ex)
            {
                ProjectData.SetProjectError(ex);
                var ex1 = ex;
                throw ex1;
            }

            return ret;
        }

        /// <summary>
        /// 図面イメージコピー
        /// </summary>
        /// <param name="pcb">図面描画用の描画先ピクチャーボックス</param>
        public int DrawCopy(ref PictureBox pcb)
        {
            // The picture box receives the Bitmap held in canvas rather than a copy of it.
            pcb.Image = this.canvas;
            return 0;
        }

        /// <summary>
        /// 図面イメージコピー
        /// </summary>
        /// <param name="pcbFrom">図面描画用の描画元ピクチャーボックス</param>
        /// <param name="pcbTo">図面描画用の描画先ピクチャーボックス</param>
        public int DrawCopy(PictureBox pcbFrom, PictureBox pcbTo)
        {
            // Both boxes end up referring to the same Image object.
            pcbTo.Image = pcbFrom.Image;
            return 0;
        }

        /// <summary>
        /// 図面への張力の描画
        /// </summary>
        /// <param name="pcb">図面描画用ピクチャーBOX</param>
        /// <param name="Arm">回転移動スプロケット移動数データ</param>
        public int DrawTension(ref PictureBox pcb, System.Collections.Generic.List<Layout> LayoutList, RotationalMove Arm, CalcTension CalcTension)
        {
            Pen tensionPen;
            // Draws on top of the canvas from DrawPicture, so DrawPicture must have run first and
            // p.az must name the arm's pulley.
            Graphics g = Graphics.FromImage(this.canvas);
            float[] 座標 = new float[3];
            // The tension point is rounded to whole millimetres before it is converted to pixels.
            座標 = this.ToGraphic(p, (int)Math.Round(CalcTension.qx), (int)Math.Round(CalcTension.qy));
            tensionPen = new Pen(Color.Aqua, 1);
            // The tension line starts at the centre of the arm's pulley, slot az + 1.
            g.DrawLine(tensionPen, p.gx[p.az + 1], p.gy[p.az + 1], 座標[0], 座標[1]);
            tensionPen.Dispose();
            g.Dispose();

            pcb.Image = this.canvas;
            return 0;
        }

        /// <summary>
        /// 図面へのスプリングの描画
        /// </summary>
        /// <param name="pcb">図面描画用ピクチャーBOX</param>
        /// <param name="Arm">回転移動スプロケット移動数データ</param>
        public int DrawSpring(ref PictureBox pcb, System.Collections.Generic.List<Layout> LayoutList, RotationalMove Arm, CalcSpring CalcSpring)
        {
            Graphics g = Graphics.FromImage(this.canvas);
            Pen springPen;
            float[] 座標0 = new float[3];
            float[] 座標1 = new float[3];
            // Both spring ends are rounded to whole millimetres, converted to pixels, and joined
            // with one green line on the shared canvas.
            座標0 = this.ToGraphic(p, (int)Math.Round(CalcSpring.sx0), (int)Math.Round(CalcSpring.sy0));
            座標1 = this.ToGraphic(p, (int)Math.Round(CalcSpring.sx1), (int)Math.Round(CalcSpring.sy1));
            springPen = new Pen(Color.Green, 1);
            g.DrawLine(springPen, 座標0[0], 座標0[1], 座標1[0], 座標1[1]);
            springPen.Dispose();
            g.Dispose();
            pcb.Image = this.canvas;
            return 0;
        }

        /// <summary>
        /// Exposes _canvas, a bitmap separate from canvas; none of this class's drawing methods
        /// write to it.
        /// </summary>
        public Bitmap canvasb
        {
            get
            {
                return this._canvas;
            }

            set
            {
                this._canvas = value;
            }
        }

        /// <summary>
        /// ログ出力処理
        /// </summary>
        public string FlashLog()
        {
            string SharpLogMsg;
            StringBuilder RetSb = new StringBuilder();
            SharpLogMsg = LogUtility.SharpLogMsg;
            {
                StringBuilder withBlock = RetSb;
                // Wraps the PictureField dump between start and end marker lines.
                withBlock.Append("Class Picture >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
                withBlock.Append(this.FlashLog_PictureField());
                withBlock.Append("Class Picture <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            }

            return RetSb.ToString();
        }

        /// <summary>
        /// PictureField構造体のログを作成する
        /// </summary>
        public string FlashLog_PictureField()
        {
            string SharpLogMsg;
            StringBuilder RetSb = new StringBuilder();
            SharpLogMsg = LogUtility.SharpLogMsg;
            PictureField mSruct;
            int i;
            {
                StringBuilder withBlock = RetSb;
                withBlock.Append("PictureField >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
                mSruct = p;
                withBlock.Append("描画相対比 www:").Append(mSruct.www.ToString()).Append("\r\n");
                withBlock.Append("X差分 xmin:").Append(mSruct.xmin.ToString()).Append("\r\n");
                withBlock.Append("Y差分 ymax:").Append(mSruct.ymax.ToString()).Append("\r\n");
                withBlock.Append("軸数 max:").Append(mSruct.max.ToString()).Append("\r\n");
                withBlock.Append("軸数分").Append("\r\n");
                // Dumps every slot of the arrays (24 after construction), not only the slots
                // DrawPicture filled.
                int loopTo1 = mSruct.gx.Length - 1;
                for (i = 0; i <= loopTo1; i++)
                {
                    withBlock.Append(SharpLogMsg).Append("----->>").Append("\r\n");
                    withBlock.Append(SharpLogMsg).Append("グラフィックＸ座標(相対座標) gx(" + i.ToString() + "):").Append(mSruct.gx[i].ToString()).Append("\r\n");
                    withBlock.Append(SharpLogMsg).Append("グラフィックＹ座標(相対座標) gy(" + i.ToString() + "):").Append(mSruct.gy[i].ToString()).Append("\r\n");
                    withBlock.Append(SharpLogMsg).Append("プーリ径（座標調整用) wd(" + i.ToString() + "):").Append(mSruct.wd[i].ToString()).Append("\r\n");
                    withBlock.Append(SharpLogMsg).Append("<<-----").Append("\r\n");
                }

                withBlock.Append("真ん中に移動するX差分 xdif:").Append(mSruct.xdif.ToString()).Append("\r\n");
                withBlock.Append("真ん中に移動するY差分 ydif:").Append(mSruct.ydif.ToString()).Append("\r\n");
                withBlock.Append("アームX座標(相対座標) ax:").Append(mSruct.ax.ToString()).Append("\r\n");
                withBlock.Append("アームY座標(相対座標) ay:").Append(mSruct.ay.ToString()).Append("\r\n");
                withBlock.Append("アーム長(相対長) al:").Append(mSruct.al.ToString()).Append("\r\n");
                withBlock.Append("アーム選択軸番号(0：未選択) az:").Append(mSruct.az.ToString()).Append("\r\n");
                withBlock.Append("選択プーリ 0:未選択 Pnum:").Append(mSruct.Pnum.ToString()).Append("\r\n");
                withBlock.Append("PictureField <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            }

            return RetSb.ToString();
        }
    }
}
