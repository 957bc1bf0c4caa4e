/*
 * Draws a belt layout diagram into a bitmap and converts points between the layout's real
 * coordinates and that bitmap's pixel coordinates. DrawPicture runs the belt length calculation,
 * then fills the shared PictureField p with the offset, scale and centering values it derives.
 * AdjustScale, FromGraphic and ToGraphic read those values from p, so their results depend on a
 * prior DrawPicture call that returned 0. DrawTension and DrawSpring draw extra lines onto the
 * canvas bitmap that DrawPicture creates, so they must run after it. FlashLog returns a text dump
 * of p.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using Microsoft.VisualBasic;

namespace GarneLor
{
	public class LCPicture
	{
		/// <summary>
		/// Shared drawing state: the scale www, the offsets xmin, ymax, xdif and ydif, and
		/// per-pulley pixel positions gx and gy with signed scaled sizes wd. The arrays are indexed
		/// like the calculation arrays, with pulley 1 at slot 2.
		/// </summary>
		public PictureField p;

		/// <summary>
		/// Bitmap built by the last DrawPicture call; DrawTension, DrawSpring and the first
		/// DrawCopy overload draw on or show this same bitmap.
		/// </summary>
		public System.Drawing.Bitmap canvas;
		public System.Drawing.Bitmap _canvas;

		/// <summary>
		/// The per-pulley arrays get 24 slots. DrawPicture writes up to slot pulley count + 2, so
		/// these arrays hold at most 21 pulleys.
		/// </summary>
		public LCPicture()
		{
			p.gx = new float[24];
			p.gy = new float[24];
			p.wd = new float[24];
		}


		/// <summary>
		/// 配置図描画
		/// </summary>
		public int DrawPicture(ref PictureBox pcb, InputData inputData, List<Layout> layoutList, RotationalMove arm)
		{

			// Returns 0 after drawing, or the nonzero error flag from length_cal without touching
			// pcb. Exceptions from drawing reach the caller, because the finally block is empty.
			int functionReturnValue = 0;
			Graphics g;

			System.Drawing.SolidBrush pulleyBrush;
			System.Drawing.Pen outlinePen, axisPen, beltPen;
			LCCalc obj;
			CalcLength CalcLength;

			Font fnt;
			int i;

			System.Drawing.Pen armPen;
			float armX, armY;
			float height = 0;
			float xmaxall = 0;
			float xminall = 0;
			float ymaxall = 0;
			float yminall = 0;
			double dia;
			float mx, my, ny, yRatio, xRatio;
			float wid2;
			float firstSign = 0;




			try {
				// A fresh bitmap matching the picture box is made on every call, replacing the one
				// that DrawTension and DrawSpring draw on.
				canvas = new Bitmap(pcb.Width, pcb.Height);

				g = Graphics.FromImage(canvas);

				CalcLength = Main.LCCalc.CalcLength;
				// The flag is cleared before calculating, so the check after length_cal sees only
				// this run's result.
				CalcLength.lflag = 0; // エラーフラグ (0:正常終了)

				CalcLength.TypeID = inputData.TypeID;   // 型番 (0:片面 1:両面)

				// Layout i-1 goes into calculation slot i+1, so pulley 1 lands in slot 2. For
				// example, with three layouts, slots 2, 3 and 4 are filled.
				for (i = 1; i <= layoutList.Count; i++) {
					var ltmp = layoutList[i - 1];

					CalcLength.pt[i + 1] = ltmp.Teeth;  // プーリ歯数配列

					// InOut 0 keeps the pitch positive and any other value negates it. That sign
					// later decides which side of the pulley the belt line is offset to.
					if (ltmp.InOut == 0)      // プーリ調整長
						CalcLength.R[i + 1] = ltmp.Pitch;
					else
						CalcLength.R[i + 1] = ltmp.Pitch * -1d;

					CalcLength.X[i + 1] = (float)ltmp.Xcoord; // プーリ中心点X座標配列
					CalcLength.Y[i + 1] = (float)ltmp.Ycoord; // プーリ中心点Y座標配列
				}

				//ベルト長計算
				CalcLength.pullyNoMax = layoutList.Count;
				CalcLength.PitchP = inputData.PitchP;
				CalcLength.PitchB = inputData.PitchB;
				obj = new LCCalc();
				// The returned structure replaces CalcLength, and its ang3 angles set the
				// direction of each belt line drawn below.
				CalcLength = obj.length_cal(CalcLength);
				if (CalcLength.lflag != 0) {
					functionReturnValue = CalcLength.lflag;
					g.Dispose();
					return functionReturnValue;
				}

				// The real-unit bounding box starts from pulley 1 and grows with each further
				// pulley. The absolute R value is treated as a diameter, so each pulley extends
				// half of it around its centre.
				dia = Math.Abs(CalcLength.R[2]); // 1プーリの直径
				xmaxall = (float)(CalcLength.X[2] + dia / 2);
				xminall = (float)(CalcLength.X[2] - dia / 2);
				ymaxall = (float)(CalcLength.Y[2] + dia / 2);
				yminall = (float)(CalcLength.Y[2] - dia / 2);
				for (i = 3; i <= CalcLength.pullyNoMax + 1; i++) {
					dia = Math.Abs(CalcLength.R[i]);
					if (CalcLength.X[i] + dia / 2 > xmaxall) {
						xmaxall = (float)(CalcLength.X[i] + dia / 2);
					}
					if (CalcLength.X[i] - dia / 2 < xminall) {
						xminall = (float)(CalcLength.X[i] - dia / 2);
					}

					if (CalcLength.Y[i] + dia / 2 > ymaxall) {
						ymaxall = (float)(CalcLength.Y[i] + dia / 2);
					}
					if (CalcLength.Y[i] - dia / 2 < yminall) {
						yminall = (float)(CalcLength.Y[i] - dia / 2);
					}
				}

				//アーム判定
				if (arm.No != 0) {
					// The arm end is added as a bare point with no size; arm.No of 0 leaves the
					// arm out of the box and the drawing.
					armX = (float)arm.X;
					armY = (float)arm.Y;
					if (armX > xmaxall)
						xmaxall = armX;
					if (armX < xminall)
						xminall = armX;
					if (armY > ymaxall)
						ymaxall = armY;
					if (armY < yminall)
						yminall = armY;
				}

				// height is the height of the bounding box, and wid2 is its width. If either is
				// zero, the division below gives infinity.
				height = ymaxall - yminall;
				wid2 = xmaxall - xminall;

				//左下基点座標計算
				p.xmin = xminall;
				p.ymax = ymaxall;
				// Moves the origin to the box's top-left corner (xmin, ymax) and flips Y so that
				// it grows downward. For example, with xmin 10 and ymax 50, the centre (30, 20)
				// becomes (20, 30).
				for (i = 2; i <= CalcLength.pullyNoMax + 1; i++) {
					p.gx[i] = CalcLength.X[i] - xminall;
					p.gy[i] = CalcLength.Y[i] - ymaxall;
					p.gy[i] = 0 - p.gy[i];  // グラフィック座標は上が右なので反転させる
				}

				// Slot pulley count + 2 holds a copy of pulley 1 to close the belt loop. It is
				// zeroed here and filled after centering.
				p.gx[CalcLength.pullyNoMax + 2] = 0;
				p.gy[CalcLength.pullyNoMax + 2] = 0;

				//左下基点アーム座標計算
				if (arm.No != 0) {
					p.ax = (float)(arm.X - xminall);
					p.ay = (float)(arm.Y - ymaxall);
					p.ay = 0 - p.ay;
				}

				//配置図枠内に収まるプーリ径再設定
				yRatio = (float)(pcb.Height / height * 0.9);  // 枠に対して0.9の大きさ
				xRatio = (float)(pcb.Width / wid2 * 0.9);   // 枠に対して0.9の大きさ

				// The smaller ratio wins so that both dimensions fit. For example, a 500 by 300
				// box with a layout 200 wide and 100 high gives xRatio 2.25 and yRatio 2.7, so www
				// is 2.25 pixels per real unit.
				if (yRatio < xRatio) {
					p.www = yRatio;
				}
				else {
					p.www = xRatio;
				}
				p.max = CalcLength.pullyNoMax;

				for (i = 1; i <= CalcLength.pullyNoMax + 1; i++) {
					p.wd[i] = (float)(CalcLength.R[i] * p.www);   // 相対比による描画サイズ
				}

				// The closing slot gets pulley 1's size, so the last belt segment ends on pulley
				// 1.
				p.wd[CalcLength.pullyNoMax + 2] = (float)(CalcLength.R[2] * p.www);

				for (i = 2; i <= CalcLength.pullyNoMax + 1; i++) {
					p.gx[i] = p.gx[i] * p.www; // 相対比によるＸ座標計算
					p.gy[i] = p.gy[i] * p.www; // 相対比によるＹ座標計算
				}

				if (arm.No != 0) {
					p.ax = p.ax * p.www;
					p.ay = p.ay * p.www;
					p.al = p.al * p.www;
				}

				//各プーリ中心配置計算
				dia = Math.Abs(p.wd[1] / 2);
				// mx and my become the largest right and bottom pixel extents of the scaled
				// drawing, counting half of each pulley's size and the arm point.
				mx = (float)(p.gx[1] + dia);
				my = (float)(p.gy[1] + dia);
				for (i = 2; i <= CalcLength.pullyNoMax + 1; i++) {
					dia = Math.Abs(p.wd[i] / 2);
					if ((p.gx[i] + dia) > mx) {
						mx = (float)(p.gx[i] + dia);
					}
					if ((p.gy[i] + dia) > my) {
						my = (float)(p.gy[i] + dia);
					}
				}

				//アーム判定
				if (arm.No != 0) {
					if (p.ax > mx)
						mx = p.ax;
					if (p.ay > my)
						my = p.ay;
				}

				// 定数 (適宜変更）
				p.xdif = (450F - mx) / 2F;
				// Together with xdif above, this centres the drawing in a fixed 450 by 260 area,
				// whatever the picture box size. For example, an mx of 300 gives xdif 75, and an
				// my of 200 gives ydif 30.
				p.ydif = (260F - my) / 2F;

				for (i = 2; i <= CalcLength.pullyNoMax + 1; i++) {

					p.gx[i] = p.gx[i] + p.xdif;
					p.gy[i] = p.gy[i] + p.ydif;
				}

				// Copied only after centering, so the closing slot matches pulley 1's final pixel
				// position.
				p.gx[CalcLength.pullyNoMax + 2] = p.gx[2];
				p.gy[CalcLength.pullyNoMax + 2] = p.gy[2];

				//アーム判定

				if (arm.No != 0) {
					p.ax = p.ax + p.xdif;
					p.ay = p.ay + p.ydif;
				}

				//枠作成
				pulleyBrush = new System.Drawing.SolidBrush(GetArgbCollor("#0071bb"));
				outlinePen = new System.Drawing.Pen(Color.Black, 1);

				axisPen = new System.Drawing.Pen(Color.Black, 1);
				beltPen = new System.Drawing.Pen(Color.Blue, 1);



				armPen = new System.Drawing.Pen(Color.Red, 1);

				//アンチエリアシングする。
				g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;



				//矢印を付ける(Ｌ)
				axisPen.CustomEndCap = new AdjustableArrowCap(3, 3);


				//印字
				for (i = 2; i <= CalcLength.pullyNoMax + 1; i++) {
					wid2 = p.gx[i] - Math.Abs(p.wd[i] / 2) / (float)1.2; //左上点 X座標
					my = p.gy[i] - Math.Abs(p.wd[i] / 2) / (float)1.2; //左上点 Y座標
					mx = Math.Abs(p.wd[i]) / (float)1.2; //幅寸法
					ny = Math.Abs(p.wd[i]) / (float)1.2; //高さ寸法

					// firstSign takes the sign of pulley 1. Both branches below fill with the
					// same brush.
					if (i == 2) {
						//基本プーリは青色で表示
						g.FillEllipse(pulleyBrush, p.gx[i] - Math.Abs(p.wd[i] / 2), p.gy[i] - Math.Abs(p.wd[i] / 2), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));
						if (p.wd[i] < 0) {
							firstSign = -1;
						}
						else {
							firstSign = 1;
						}
					}

					if ((p.wd[i] * firstSign) < 0) {
						g.FillEllipse(pulleyBrush, p.gx[i] - Math.Abs(p.wd[i] / 2), p.gy[i] - Math.Abs(p.wd[i] / 2), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));
					}
					else {
						g.FillEllipse(pulleyBrush, p.gx[i] - Math.Abs(p.wd[i] / 2), p.gy[i] - Math.Abs(p.wd[i] / 2), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));

					}
					// The ellipse is given by its top-left corner and the absolute size, so a
					// negative wd still draws a normal circle centred on gx, gy.
					g.DrawEllipse(outlinePen, p.gx[i] - Math.Abs(p.wd[i] / 2), p.gy[i] - Math.Abs(p.wd[i] / 2), Math.Abs(p.wd[i]), Math.Abs(p.wd[i]));

					fnt = new Font("consolas", 7);

					// The label is the 1-based pulley number, drawn starting at the centre point.
					g.DrawString((i - 1).ToString(), fnt, Brushes.White, p.gx[i], p.gy[i]);
					fnt.Dispose();

					// This is the belt segment from pulley i to the next slot. Each end is pushed
					// from its centre by half the signed size along the sin and cos of ang3[i-1],
					// so pulleys of opposite sign get their ends on opposite sides. For the last
					// pulley, the next slot is the copy of pulley 1.
					wid2 = (float)(p.gx[i] - p.wd[i] / 2 * Math.Sin(CalcLength.ang3[i - 1]));
					my = (float)(p.gy[i] - p.wd[i] / 2 * Math.Cos(CalcLength.ang3[i - 1]));
					mx = (float)(p.gx[i + 1] - p.wd[i + 1] / 2 * Math.Sin(CalcLength.ang3[i - 1]));
					ny = (float)(p.gy[i + 1] - p.wd[i + 1] / 2 * Math.Cos(CalcLength.ang3[i - 1]));

					g.DrawLine(beltPen, wid2, my, mx, ny);

				}

				//アーム判定

				if (arm.No != 0) {
					// Pulley az sits in slot az+1, and DrawTension reuses az later.
					p.az = arm.No;

					g.DrawLine(armPen, p.ax, p.ay, p.gx[p.az + 1], p.gy[p.az + 1]);

				}


				// Small X and Y arrows in the bottom-left corner show the axis directions. Their
				// positions follow the picture box height, unlike the layout offsets.
				g.DrawLine(axisPen, 10, pcb.Height - 10, 60, pcb.Height - 10);
				g.DrawLine(axisPen, 10, pcb.Height - 10, 10, pcb.Height - 50);



				fnt = new Font("Source Code Pro", 6);
				g.DrawString("Y", fnt, Brushes.Black, 1, pcb.Height - 30);

				g.DrawString("X", fnt, Brushes.Black, 30, pcb.Height - 10);
				fnt.Dispose();


				outlinePen.Dispose();
				axisPen.Dispose();
				beltPen.Dispose();
				armPen.Dispose();
				g.Dispose();
				pulleyBrush.Dispose();

				// pcb shows the canvas bitmap object itself, which later Draw calls paint on and
				// assign again.
				pcb.Image = canvas;

				functionReturnValue = 0;

			}
			finally {

			}

			return functionReturnValue;
		}

		/// <summary>
		/// Parses a "#rrggbb" code by reading two hex digits at offsets 1, 3 and 5, giving an
		/// opaque colour; for example, "#ff8000" yields 255, 128, 0. A code shorter than seven
		/// characters makes Substring throw, and a non-hex digit makes Convert throw.
		/// </summary>
		public System.Drawing.Color GetArgbCollor(string colorCode)
		{
			Int16 redV, greenV, blueV;

			redV = Convert.ToByte(Convert.ToInt32(colorCode.Substring(1, 2), 16));
			greenV = Convert.ToByte(Convert.ToInt32(colorCode.Substring(3, 2), 16));
			blueV = Convert.ToByte(Convert.ToInt32(colorCode.Substring(5, 2), 16));

			return Color.FromArgb(redV, greenV, blueV);
		}

		/// <summary>
		/// グラフィック座標から実寸法
		/// </summary>
		public List<Layout> AdjustScale(PictureField pictureField, List<Layout> layoutList)
		{
			// Inverts DrawPicture's mapping for the first max layouts and writes the real
			// coordinates into layoutList, which is also the list returned. For example, with www
			// 2.25, xdif 75 and xmin 10, a gx of 300 gives (300 - 75) / 2.25 + 10 = 110.
			List<Layout> functionReturnValue = new List<Layout>(); ;
			float ys;
			int i;

			functionReturnValue = layoutList;

			for (i = 0; i <= pictureField.max - 1; i++)
			{
				Layout ltmp = layoutList[i];

				ltmp.Xcoord = ((p.gx[i + 2] - p.xdif) / p.www) + p.xmin;  //プーリ中心点X座標配列

				ys = p.gy[i + 2] - p.ydif;
				// Y is negated back before scaling, undoing the flip done while drawing.
				ys = 0 - ys;
				ltmp.Ycoord = (ys / p.www) + p.ymax;   //プーリ中心点Y座標配列

				// Storing ltmp back at the same index is what puts the new coordinates into the
				// list.
				layoutList[i] = ltmp;
			}

			return functionReturnValue;
		}


		/// <summary>
		/// グラフィック座標から実寸法
		/// </summary>
		/// <param name="X">X値</param>
		/// <param name="Y">Y値</param>
		public float[] FromGraphic(PictureField pictureField, int x, int y)
		{
			// Converts a pixel point to real coordinates with the same formulas as AdjustScale,
			// rounding each to an int. The returned array has three slots, and the third stays 0.
			float[] functionReturnValue;
			float work;

			float[] AAA = new float[3];



			try
			{
				// Because of checked, an out-of-range result throws OverflowException, for example
				// when www is 0 and the division yields infinity. The catch records the exception
				// with SetProjectError and throws it on.
				x = checked((int)Math.Round((float)((x - p.xdif) / p.www) + p.xmin));
				work = y - p.ydif;
				work = 0 - work;
				y = checked((int)Math.Round((float)(work / p.www) + p.ymax));

				AAA[0] = x;
				AAA[1] = y;

				functionReturnValue = AAA;
			}
			catch (OverflowException ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				OverflowException Ov = ex;



				throw Ov;
			}
			finally
			{
			}

			return functionReturnValue;
		}

		/// <summary>
		/// 実寸法からグラフィック座標
		/// </summary>
		public float[] ToGraphic(PictureField pictureField, int x, int y)
		{
			float[] functionReturnValue;
			float work;


			float[] AAA = new float[3];


			try
			{
				// This is the forward mapping and the inverse of FromGraphic. For example, with
				// xmin 10, www 2.25 and xdif 75, an x of 110 becomes 300. With ymax 50 and ydif
				// 20, a y of 30 becomes -(30 - 50) * 2.25 + 20 = 65.
				x = checked((int)Math.Round((float)(((x - p.xmin) * p.www) + p.xdif)));
				work = -(y - p.ymax) * p.www;
				y = checked((int)Math.Round((float)(work + p.ydif)));

				AAA[0] = x;
				AAA[1] = y;

				functionReturnValue = AAA;
			}
			catch (OverflowException ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				OverflowException Ov = ex;



				throw Ov;
			}
			finally
			{
			}

			return functionReturnValue;
		}

		/// <summary>
		/// 作図写し（第1）
		/// </summary>
		public int DrawCopy(ref PictureBox pcb)
		{
			// Shows the bitmap from the last DrawPicture call in another picture box, so both
			// boxes refer to one Bitmap object.
			pcb.Image = canvas;

			return 0;

		}
		/// <summary>
		/// 作図写し（第2）
		/// </summary>
		public int DrawCopy(PictureBox pcbFrom, PictureBox pcbTo)
		{
			// Gives pcbTo the same image object as pcbFrom; nothing new is drawn.
			pcbTo.Image = pcbFrom.Image;

			return 0;

		}

		
		public int DrawTension(ref PictureBox pcb, List<Layout> LayoutList, RotationalMove Arm, CalcTension CalcTension)
		{
			Pen tensionPen;
			// Adds a line on the existing canvas from pulley az (slot az + 1) to the tension point
			// qx, qy. The point is rounded to whole real units before ToGraphic. Since canvas must
			// already exist, DrawPicture has to run first.
			Graphics g = Graphics.FromImage(canvas);

			//Tension描画
			float[] tensionPoint = new float[3];

			tensionPoint = ToGraphic(p, (int)Math.Round(CalcTension.qx), (int)Math.Round(CalcTension.qy));

			tensionPen = new Pen(Color.Aqua, 1);


			g.DrawLine(tensionPen, p.gx[p.az + 1], p.gy[p.az + 1], tensionPoint[0], tensionPoint[1]);
			tensionPen.Dispose();
			g.Dispose();



			pcb.Image = canvas;


			return 0;

		}


		public int DrawSpring(ref PictureBox pcb, List<Layout> layoutList, RotationalMove arm, CalcSpring calcSpring)
		{
			Pen springPen;
		  
			// Draws the spring as a line between (sx0, sy0) and (sx1, sy1) on the canvas made by
			// DrawPicture. Each point is rounded to whole real units and mapped with ToGraphic.
			Graphics g = Graphics.FromImage(canvas);
			//スプリング描画
			float[] springStart = new float[3];
			float[] springEnd = new float[3];

			springStart = ToGraphic(p, (int)Math.Round(calcSpring.sx0), (int)Math.Round(calcSpring.sy0));
			springEnd = ToGraphic(p, (int)Math.Round(calcSpring.sx1), (int)Math.Round(calcSpring.sy1));

			springPen = new Pen(Color.Green, 1);


			g.DrawLine(springPen, springStart[0], springStart[1], springEnd[0], springEnd[1]);
			springPen.Dispose();
			g.Dispose();

			pcb.Image = canvas;


			return 0;

		}


		/// <summary>
		/// Property over _canvas, a field separate from canvas, which is the one the drawing
		/// methods here use.
		/// </summary>
		public Bitmap canvasb
		{
			get {
				return _canvas;
			}
			set {
				_canvas = value;
			}
		}

		/// <summary>
		/// テストプリント
		/// </summary>
		public string FlashLog()
		{
			// Wraps the PictureField dump between start and end marker lines for a log, with each
			// line ending in CR LF.
			string functionReturnValue = default;

			string wSpc = "     ";

			System.Text.StringBuilder sb = new System.Text.StringBuilder();
			sb.Append("Class Picture >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>");
			sb.Append("\r\n");

			sb.Append(FlashLog_PictureField());

			sb.Append("Class Picture <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<");
			sb.Append("\r\n");

			functionReturnValue = sb.ToString();

			sb = null;

			return functionReturnValue;
		}

		public string FlashLog_PictureField()
		{
			string functionReturnValue = default;

			string wSpc = "     ";

			System.Text.StringBuilder sb = new System.Text.StringBuilder();

			sb.Append("PictureField >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>");
			sb.Append("\r\n");

			PictureField wPF = p;
			sb.Append("描画相対比 www:" + wPF.www.ToString());
			sb.Append("\r\n");
			sb.Append("X差分 xmin:" + wPF.xmin.ToString());
			sb.Append("\r\n");
			sb.Append("Y差分 ymax:" + wPF.ymax.ToString());
			sb.Append("\r\n");
			sb.Append("軸数 max:" + wPF.max.ToString());
			sb.Append("\r\n");
			sb.Append("軸数分");
			sb.Append("\r\n");

			int i;
			// Dumps every slot of gx, gy and wd, which is all 24 from the constructor, not only
			// the max pulleys in use. The loop indexes wd with gx's length.
			for (i = 0; i <= wPF.gx.Length - 1; i++)
			{
				sb.Append(wSpc).Append("----->>");
				sb.Append("\r\n");
				sb.Append(wSpc).Append("グラフィックＸ座標(相対座標) gx(" + i.ToString() + "):" + wPF.gx[i].ToString());
				sb.Append("\r\n");
				sb.Append(wSpc).Append("グラフィックＹ座標(相対座標) gy(" + i.ToString() + "):" + wPF.gy[i].ToString());
				sb.Append("\r\n");
				sb.Append(wSpc).Append("プーリ径（座標調整用) wd(" + i.ToString() + "):" + wPF.wd[i].ToString());
				sb.Append("\r\n");
				sb.Append(wSpc).Append("<<-----");
				sb.Append("\r\n");
			}
			sb.Append("真ん中に移動するX差分 xdif:" + wPF.xdif.ToString());
			sb.Append("\r\n");
			sb.Append("真ん中に移動するY差分 ydif:" + wPF.ydif.ToString());
			sb.Append("\r\n");
			sb.Append("アームX座標(相対座標) ax:" + wPF.ax.ToString());
			sb.Append("\r\n");
			sb.Append("アームY座標(相対座標) ay:" + wPF.ay.ToString());
			sb.Append("\r\n");
			sb.Append("アーム長(相対長) al:" + wPF.al.ToString());
			sb.Append("\r\n");
			sb.Append("アーム選択軸番号(0：未選択) az:" + wPF.az.ToString());
			sb.Append("\r\n");
			sb.Append("選択プーリ 0:未選択 Pnum:" + wPF.Pnum.ToString());
			sb.Append("\r\n");
			sb.Append("PictureField <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<");
			sb.Append("\r\n");

			functionReturnValue = sb.ToString();

			sb = null;

			return functionReturnValue;
		}


	}
}
