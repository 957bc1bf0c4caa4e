using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace RIB_Belt
{
    /// <summary>
    /// Draws the ribbed-belt layout (pulleys, belt spans, rotation arrows, the arm) into a picture
    /// box, on GarneLor's drawing state (p, canvas).
    /// </summary>
    public class Picture : GarneLor.Picture
    {
        /// <summary>
        /// Returns the nonzero lflag of length_cal when the belt cannot be formed, otherwise 0.
        /// Pulley n of LayoutList is kept at index n+1 of the calculation arrays and of p.
        /// </summary>
        public int DrawPicture(ref PictureBox pcb, InputData InputData, List<Layout> LayoutList, GarneLor.RotationalMove Arm)
        {
            canvas = new Bitmap(pcb.Width, pcb.Height);
            Graphics g = Graphics.FromImage(canvas);

            CalcLength cl = Main.Calc.CalcLength;
            cl.lflag = 0;
            for (int lay = 1; lay <= LayoutList.Count; lay++)
            {
                Layout layoutItem = LayoutList[lay - 1];
                // A negative pitch marks an outside pulley: sizes use the absolute value, the sign
                // picks the arrow direction and the side the span touches.
                cl.R[lay + 1] = layoutItem.InOut == 0 ? layoutItem.Pitch : layoutItem.Pitch * -1;
                cl.X[lay + 1] = (float)layoutItem.Xcoord;
                cl.Y[lay + 1] = (float)layoutItem.Ycoord;
            }
            cl.pullyNoMax = LayoutList.Count;

            Calc u = new Calc();
            RibBeltBean bean = new RibBeltBean();
            bean.SpecID = InputData.SpecID;
            bean.FormID = InputData.FormID;
            cl = u.length_cal(cl, bean);
            if (cl.lflag != 0)
            {
                g.Dispose();
                return cl.lflag;
            }

            // Bounding box in layout units, half of |R| around each centre.
            double mx = Math.Abs(cl.R[2]);
            float segx = (float)(cl.X[2] + mx / 2);
            float sega = (float)(cl.X[2] - mx / 2);
            float segy = (float)(cl.Y[2] + mx / 2);
            float my = (float)(cl.Y[2] - mx / 2);
            int i;
            for (i = 3; i <= cl.pullyNoMax + 1; i++)
            {
                mx = Math.Abs(cl.R[i]);
                if (cl.X[i] + mx / 2 > segx) segx = (float)(cl.X[i] + mx / 2);
                if (cl.X[i] - mx / 2 < sega) sega = (float)(cl.X[i] - mx / 2);
                if (cl.Y[i] + mx / 2 > segy) segy = (float)(cl.Y[i] + mx / 2);
                if (cl.Y[i] - mx / 2 < my) my = (float)(cl.Y[i] - mx / 2);
            }
            if (Arm.No != 0)
            {
                if (Arm.X > segx) segx = (float)Arm.X;
                if (Arm.X < sega) sega = (float)Arm.X;
                if (Arm.Y > segy) segy = (float)Arm.Y;
                if (Arm.Y < my) my = (float)Arm.Y;
            }

            float l = segy - my;
            float w = segx - sega;
            p.xmin = sega;
            p.ymax = segy;
            for (i = 2; i <= cl.pullyNoMax + 1; i++)
            {
                p.gx[i] = cl.X[i] - sega;
                // Screen Y grows downward.
                p.gy[i] = (cl.Y[i] - segy) * -1;
            }
            p.gx[cl.pullyNoMax + 2] = 0;
            p.gy[cl.pullyNoMax + 2] = 0;
            if (Arm.No != 0)
            {
                p.ax = (float)(Arm.X - sega);
                p.ay = (float)((Arm.Y - segy) * -1);
            }

            // 10% margin; the smaller ratio keeps both axes inside.
            float YRatio = (float)(pcb.Height / l * 0.9);
            float XRatio = (float)(pcb.Width / w * 0.9);
            p.www = YRatio < XRatio ? YRatio : XRatio;
            p.max = cl.pullyNoMax;
            for (i = 1; i <= cl.pullyNoMax + 1; i++)
                p.wd[i] = (float)(cl.R[i] * p.www);
            // The slot after the last pulley repeats pulley 1, closing the loop.
            p.wd[cl.pullyNoMax + 2] = (float)(cl.R[2] * p.www);
            for (i = 2; i <= cl.pullyNoMax + 1; i++)
            {
                p.gx[i] = p.gx[i] * p.www;
                p.gy[i] = p.gy[i] * p.www;
            }
            if (Arm.No != 0)
            {
                p.ax = p.ax * p.www;
                p.ay = p.ay * p.www;
                p.al = p.al * p.www;
            }

            mx = Math.Abs(p.wd[1] / 2);
            segx = (float)(p.gx[1] + mx);
            segy = (float)(p.gy[1] + mx);
            for (i = 2; i <= cl.pullyNoMax + 1; i++)
            {
                mx = Math.Abs(p.wd[i] / 2);
                if (p.gx[i] + mx > segx) segx = (float)(p.gx[i] + mx);
                if (p.gy[i] + mx > segy) segy = (float)(p.gy[i] + mx);
            }
            if (Arm.No != 0)
            {
                if (p.ax > segx) segx = p.ax;
                if (p.ay > segy) segy = p.ay;
            }

            // Centres the drawing in the picture box.
            p.xdif = (pcb.Width - segx) / 2;
            p.ydif = (pcb.Height - segy) / 2;
            for (i = 2; i <= cl.pullyNoMax + 1; i++)
            {
                p.gx[i] = p.gx[i] + p.xdif;
                p.gy[i] = p.gy[i] + p.ydif;
            }
            p.gx[cl.pullyNoMax + 2] = p.gx[2];
            p.gy[cl.pullyNoMax + 2] = p.gy[2];
            if (Arm.No != 0)
            {
                p.ax = p.ax + p.xdif;
                p.ay = p.ay + p.ydif;
            }

            SolidBrush sb = new SolidBrush(GetArgbCollor("#0071bb"));
            Pen pent = new Pen(Color.Black, 1);
            Pen penl = new Pen(Color.Black, 1);
            Pen pena = new Pen(Color.Blue, 1);
            Pen pen3 = new Pen(Color.White, 2);
            Pen pen4 = new Pen(Color.Red, 1);
            g.SmoothingMode = SmoothingMode.AntiAlias;
            penl.CustomEndCap = new AdjustableArrowCap(3, 3);
            pen3.CustomEndCap = new AdjustableArrowCap(3, 3);
            Font font = new Font(FontFamily.GenericMonospace, 7);

            // Pulleys whose sign differs from pulley 1 turn the opposite way.
            int lastdir = 1;
            for (i = 2; i <= cl.pullyNoMax + 1; i++)
            {
                float d = Math.Abs(p.wd[i]);
                float x = (float)(p.gx[i] - d / 2 / 1.2);
                float y = (float)(p.gy[i] - d / 2 / 1.2);
                float arc = (float)(d / 1.2);
                if (i == 2)
                    lastdir = p.wd[i] < 0 ? -1 : 1;
                g.FillEllipse(sb, p.gx[i] - d / 2, p.gy[i] - d / 2, d, d);
                bool reverse = p.wd[i] * lastdir < 0;
                float sweep = (InputData.Rotation == 0) != reverse ? 90 : -90;
                g.DrawArc(pen3, x, y, arc, arc, -90, sweep);
                g.DrawEllipse(pent, p.gx[i] - d / 2, p.gy[i] - d / 2, d, d);
                g.DrawString((i - 1).ToString(), font, Brushes.White, p.gx[i], p.gy[i]);

                // Tangent points use signed sizes; i+1 after the last pulley is pulley 1 again.
                float x1 = (float)(p.gx[i] - p.wd[i] / 2 * Math.Sin(cl.ang3[i - 1]));
                float y1 = (float)(p.gy[i] - p.wd[i] / 2 * Math.Cos(cl.ang3[i - 1]));
                float x2 = (float)(p.gx[i + 1] - p.wd[i + 1] / 2 * Math.Sin(cl.ang3[i - 1]));
                float y2 = (float)(p.gy[i + 1] - p.wd[i + 1] / 2 * Math.Cos(cl.ang3[i - 1]));
                g.DrawLine(pena, x1, y1, x2, y2);
            }

            if (Arm.No != 0)
            {
                p.az = Arm.No;
                g.DrawLine(pen4, p.ax, p.ay, p.gx[p.az + 1], p.gy[p.az + 1]);
            }

            // Axis arrows in the bottom-left corner.
            g.DrawLine(penl, 10, pcb.Height - 10, 60, pcb.Height - 10);
            g.DrawLine(penl, 10, pcb.Height - 10, 10, pcb.Height - 50);
            Font f = new Font(FontFamily.GenericMonospace, 6);
            g.DrawString("Y", f, Brushes.Black, 1, pcb.Height - 30);
            g.DrawString("X", f, Brushes.Black, 30, pcb.Height - 10);

            pent.Dispose();
            penl.Dispose();
            pena.Dispose();
            pen3.Dispose();
            pen4.Dispose();
            g.Dispose();
            sb.Dispose();
            font.Dispose();
            f.Dispose();
            // The canvas stays in canvas so DrawTension and DrawSpring can draw over it.
            pcb.Image = canvas;
            return 0;
        }
    }
}
