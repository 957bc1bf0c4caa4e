using System.Drawing;
using System.Windows.Forms;

namespace GarneLor
{
    public partial class Main
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.toolTip = new ToolTip(this.components);
            this.tabCtrl = new TabControl();
            this.tabInput = new TabPage();
            this.tabRecommend = new TabPage();
            this.tabLayout = new TabPage();
            this.tabResult = new TabPage();
            this.tabLayoutDesign = new TabPage();
            this.btnOpen = new Button();
            this.btnSave = new Button();
            this.btnReturn = new Button();
            this.btnExit = new Button();
            this.openFileDialog = new OpenFileDialog();
            this.saveFileDialog = new SaveFileDialog();

            // input tab
            this.lblType = Lbl(tabInput, 10, 12, 90);
            this.cboType = Cbo(tabInput, 104, 8, 140);
            this.lblSpec = Lbl(tabInput, 254, 12, 70);
            this.cboSpec = Cbo(tabInput, 328, 8, 160);
            this.lblProfile = Lbl(tabInput, 498, 12, 70);
            this.cboProfile = Cbo(tabInput, 572, 8, 140);
            this.lblRotation = Lbl(tabInput, 10, 42, 90);
            this.cboRotation = Cbo(tabInput, 104, 38, 140);
            this.lblPulleyInput = Lbl(tabInput, 254, 42, 70);
            this.cboPulleyInput = Cbo(tabInput, 328, 38, 160);
            this.lblPulleyCount = Lbl(tabInput, 498, 42, 70);
            this.nudPulleyCount = new NumericUpDown { Location = new Point(572, 38), Size = new Size(60, 22), Minimum = 2, Maximum = 20, Value = 2 };
            this.tabInput.Controls.Add(this.nudPulleyCount);
            this.grdLayout = new UserDataGridView { Location = new Point(10, 70), Size = new Size(520, 250) };
            Grid(this.grdLayout, tabInput);
            this.lblPowerUnit = Lbl(tabInput, 546, 74, 90);
            this.cboPowerUnit = Cbo(tabInput, 640, 70, 90);
            this.optActual = new RadioButton { Location = new Point(546, 100), Size = new Size(190, 22), Checked = true };
            this.optMotor = new RadioButton { Location = new Point(546, 124), Size = new Size(190, 22) };
            this.tabInput.Controls.Add(this.optActual);
            this.tabInput.Controls.Add(this.optMotor);
            this.lblCondCount = Lbl(tabInput, 546, 154, 90);
            this.nudCondCount = new NumericUpDown { Location = new Point(640, 150), Size = new Size(60, 22), Minimum = 1, Maximum = 10, Value = 1 };
            this.tabInput.Controls.Add(this.nudCondCount);
            this.btnServiceFactor = Btn(tabInput, 546, 184, 150);
            this.lblServiceFactor = Lbl(tabInput, 700, 190, 80);
            this.btnCalculation = Btn(tabInput, 546, 290, 150);
            this.grdTransmission = new UserDataGridView2 { Location = new Point(10, 330), Size = new Size(770, 220) };
            Grid(this.grdTransmission, tabInput);

            // recommend tab
            this.grdRecommend = new DataGridView { Location = new Point(10, 10), Size = new Size(770, 500) };
            Grid(this.grdRecommend, tabRecommend);
            this.grdRecommend.ReadOnly = true;
            this.grdRecommend.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            this.grdRecommend.MultiSelect = false;
            this.btnSelect = Btn(tabRecommend, 630, 518, 150);

            // layout tab
            this.pctAdjust = new PictureBox { Location = new Point(5, 10), Size = new Size(450, 260), BackColor = Color.White, BorderStyle = BorderStyle.FixedSingle };
            this.tabLayout.Controls.Add(this.pctAdjust);
            this.lblStdBelt = Lbl(tabLayout, 460, 14, 100);
            this.cboStdBelt = Cbo(tabLayout, 564, 10, 210);
            this.lblMovePulley = Lbl(tabLayout, 460, 44, 100);
            this.nudMovePulley = new NumericUpDown { Location = new Point(564, 40), Size = new Size(60, 22), Minimum = 1, Maximum = 20, Value = 2 };
            this.tabLayout.Controls.Add(this.nudMovePulley);
            this.optLinear = new RadioButton { Location = new Point(460, 70), Size = new Size(100, 22), Checked = true };
            this.optRotational = new RadioButton { Location = new Point(460, 96), Size = new Size(100, 22) };
            this.tabLayout.Controls.Add(this.optLinear);
            this.tabLayout.Controls.Add(this.optRotational);
            this.txtDirection = Txt(tabLayout, 564, 70, 60);
            this.txtArmX = Txt(tabLayout, 564, 96, 60);
            this.txtArmY = Txt(tabLayout, 628, 96, 60);
            this.cboArmRotation = Cbo(tabLayout, 692, 96, 82);
            this.chkSpring = new CheckBox { Location = new Point(460, 124), Size = new Size(100, 22) };
            this.tabLayout.Controls.Add(this.chkSpring);
            this.txtSpringLength = Txt(tabLayout, 564, 124, 60);
            this.txtSpringTension = Txt(tabLayout, 628, 124, 60);
            this.btnAdjust = Btn(tabLayout, 564, 154, 120);
            this.lblAdjustInfo = Lbl(tabLayout, 460, 186, 320);
            this.lblAdjustInfo.Size = new Size(320, 120);
            this.grdLayoutResult = new DataGridView { Location = new Point(10, 400), Size = new Size(770, 150) };
            Grid(this.grdLayoutResult, tabLayout);
            this.grdLayoutResult.ReadOnly = true;
            this.btnGoToResult = Btn(tabLayout, 630, 360, 150);

            // result tab
            this.lblBeltSize = Lbl(tabResult, 10, 12, 500);
            this.DataGridView6 = new DataGridView { Location = new Point(10, 36), Size = new Size(560, 260) };
            Grid(this.DataGridView6, tabResult);
            this.DataGridView6.ReadOnly = true;
            this.pctBelt = new PictureBox { Location = new Point(580, 36), Size = new Size(200, 120), BorderStyle = BorderStyle.FixedSingle, SizeMode = PictureBoxSizeMode.Zoom };
            this.tabResult.Controls.Add(this.pctBelt);
            this.txtWarning = new TextBox { Location = new Point(10, 306), Size = new Size(770, 240), Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical };
            this.tabResult.Controls.Add(this.txtWarning);

            // layout design tab
            this.cboLCSpec = Cbo(tabLayoutDesign, 10, 10, 200);
            this.cboLCProfile = Cbo(tabLayoutDesign, 220, 10, 160);
            this.nudLCPulleyCount = new NumericUpDown { Location = new Point(390, 10), Size = new Size(60, 22), Minimum = 2, Maximum = 20, Value = 2 };
            this.tabLayoutDesign.Controls.Add(this.nudLCPulleyCount);
            this.btnLCCalc = Btn(tabLayoutDesign, 460, 8, 120);
            this.cboLCPulleyInput = Cbo(tabLayoutDesign, 590, 10, 190);
            this.grdLCLayout = new UserDataGridView { Location = new Point(10, 40), Size = new Size(320, 250) };
            Grid(this.grdLCLayout, tabLayoutDesign);
            this.grdLCLayout.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            this.pctLCAdjust = new PictureBox { Location = new Point(335, 40), Size = new Size(450, 250), BackColor = Color.White, BorderStyle = BorderStyle.FixedSingle };
            this.tabLayoutDesign.Controls.Add(this.pctLCAdjust);
            this.lblLCMove = Lbl(tabLayoutDesign, 10, 300, 90);
            this.nudLCMovePulley = new NumericUpDown { Location = new Point(104, 296), Size = new Size(60, 22), Minimum = 1, Maximum = 20, Value = 2 };
            this.tabLayoutDesign.Controls.Add(this.nudLCMovePulley);
            this.optLCLinear = new RadioButton { Location = new Point(174, 296), Size = new Size(90, 22), Checked = true };
            this.optLCRotational = new RadioButton { Location = new Point(174, 320), Size = new Size(90, 22) };
            this.tabLayoutDesign.Controls.Add(this.optLCLinear);
            this.tabLayoutDesign.Controls.Add(this.optLCRotational);
            this.txtLCDirection = Txt(tabLayoutDesign, 268, 296, 50);
            this.txtLCArmX = Txt(tabLayoutDesign, 268, 320, 50);
            this.txtLCArmY = Txt(tabLayoutDesign, 322, 320, 50);
            this.cboLCArmRotation = Cbo(tabLayoutDesign, 376, 320, 82);
            this.cboLCStdBelt = Cbo(tabLayoutDesign, 468, 296, 190);
            this.btnLCAdjust = Btn(tabLayoutDesign, 668, 292, 112);
            this.txtLCResult = new TextBox { Location = new Point(10, 350), Size = new Size(770, 190), Multiline = true, ReadOnly = true };
            this.tabLayoutDesign.Controls.Add(this.txtLCResult);

            // tabs and buttons
            this.tabCtrl.Location = new Point(8, 8);
            this.tabCtrl.Size = new Size(800, 590);
            this.tabCtrl.TabPages.AddRange(new TabPage[] { this.tabInput, this.tabRecommend, this.tabLayout, this.tabResult, this.tabLayoutDesign });
            this.btnOpen.Location = new Point(816, 30);
            this.btnSave.Location = new Point(816, 64);
            this.btnReturn.Location = new Point(816, 520);
            this.btnExit.Location = new Point(816, 554);
            foreach (Button b in new[] { this.btnOpen, this.btnSave, this.btnReturn, this.btnExit })
            {
                b.Size = new Size(110, 28);
                this.Controls.Add(b);
            }
            this.Controls.Add(this.tabCtrl);

            this.ClientSize = new Size(936, 606);
            this.FormBorderStyle = FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Name = "Main";
            this.Load += new System.EventHandler(this.Main_Load);
            this.FormClosing += new FormClosingEventHandler(this.Main_FormClosing);
            this.cboType.SelectedIndexChanged += new System.EventHandler(this.cboType_SelectedIndexChanged);
            this.cboSpec.SelectedIndexChanged += new System.EventHandler(this.cboSpec_SelectedIndexChanged);
            this.cboPulleyInput.SelectedIndexChanged += new System.EventHandler(this.cboPulleyInput_SelectedIndexChanged);
            this.cboPowerUnit.SelectedIndexChanged += new System.EventHandler(this.cboPowerUnit_SelectedIndexChanged);
            this.nudPulleyCount.ValueChanged += new System.EventHandler(this.nudPulleyCount_ValueChanged);
            this.nudCondCount.ValueChanged += new System.EventHandler(this.nudCondCount_ValueChanged);
            this.optActual.CheckedChanged += new System.EventHandler(this.optInputMode_CheckedChanged);
            this.btnServiceFactor.Click += new System.EventHandler(this.btnServiceFactor_Click);
            this.btnCalculation.Click += new System.EventHandler(this.btnCalculation_Click);
            this.grdRecommend.ColumnHeaderMouseClick += new DataGridViewCellMouseEventHandler(this.grdRecommend_ColumnHeaderMouseClick);
            this.grdRecommend.CellDoubleClick += new DataGridViewCellEventHandler(this.grdRecommend_CellDoubleClick);
            this.grdRecommend.VisibleChanged += new System.EventHandler(this.grdRecommend_VisibleChanged);
            this.btnSelect.Click += new System.EventHandler(this.btnSelect_Click);
            this.cboStdBelt.SelectedIndexChanged += new System.EventHandler(this.cboStdBelt_SelectedIndexChanged);
            this.btnAdjust.Click += new System.EventHandler(this.btnAdjust_Click);
            this.pctAdjust.MouseClick += new MouseEventHandler(this.pctAdjust_MouseClick);
            this.btnGoToResult.Click += new System.EventHandler(this.btnGoToResult_Click);
            this.cboLCSpec.SelectedIndexChanged += new System.EventHandler(this.cboLCSpec_SelectedIndexChanged);
            this.nudLCPulleyCount.ValueChanged += new System.EventHandler(this.nudLCPulleyCount_ValueChanged);
            this.btnLCCalc.Click += new System.EventHandler(this.btnLCCalc_Click);
            this.cboLCPulleyInput.SelectedIndexChanged += new System.EventHandler(this.cboLCPulleyInput_SelectedIndexChanged);
            this.cboLCStdBelt.SelectedIndexChanged += new System.EventHandler(this.cboLCStdBelt_SelectedIndexChanged);
            this.btnLCAdjust.Click += new System.EventHandler(this.btnLCAdjust_Click);
            this.btnOpen.Click += new System.EventHandler(this.btnOpen_Click);
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            this.btnReturn.Click += new System.EventHandler(this.btnReturn_Click);
            this.btnExit.Click += new System.EventHandler(this.btnExit_Click);
            this.KeyPreview = true;
        }

        private static Label Lbl(Control parent, int x, int y, int w)
        {
            Label l = new Label { Location = new Point(x, y), Size = new Size(w, 18) };
            parent.Controls.Add(l);
            return l;
        }

        private static ComboBox Cbo(Control parent, int x, int y, int w)
        {
            ComboBox c = new ComboBox { Location = new Point(x, y), Size = new Size(w, 22), DropDownStyle = ComboBoxStyle.DropDownList };
            parent.Controls.Add(c);
            return c;
        }

        private static TextBox Txt(Control parent, int x, int y, int w)
        {
            TextBox t = new TextBox { Location = new Point(x, y), Size = new Size(w, 22) };
            parent.Controls.Add(t);
            return t;
        }

        private static Button Btn(Control parent, int x, int y, int w)
        {
            Button b = new Button { Location = new Point(x, y), Size = new Size(w, 28) };
            parent.Controls.Add(b);
            return b;
        }

        private static void Grid(DataGridView g, Control parent)
        {
            g.AllowUserToAddRows = false;
            g.AllowUserToDeleteRows = false;
            g.RowHeadersVisible = false;
            g.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            g.ColumnHeadersHeight = 34;
            parent.Controls.Add(g);
        }

        internal ToolTip toolTip;
        internal TabControl tabCtrl;
        internal TabPage tabInput, tabRecommend, tabLayout, tabResult, tabLayoutDesign;
        internal Button btnOpen, btnSave, btnReturn, btnExit;
        internal OpenFileDialog openFileDialog;
        internal SaveFileDialog saveFileDialog;
        internal Label lblType, lblSpec, lblProfile, lblRotation, lblPulleyInput, lblPulleyCount, lblPowerUnit, lblCondCount, lblServiceFactor;
        internal ComboBox cboType, cboSpec, cboProfile, cboRotation, cboPulleyInput, cboPowerUnit;
        internal NumericUpDown nudPulleyCount, nudCondCount;
        internal UserDataGridView grdLayout;
        internal UserDataGridView2 grdTransmission;
        internal RadioButton optActual, optMotor;
        internal Button btnServiceFactor, btnCalculation;
        internal DataGridView grdRecommend;
        internal Button btnSelect;
        internal PictureBox pctAdjust;
        internal Label lblStdBelt, lblMovePulley, lblAdjustInfo;
        internal ComboBox cboStdBelt, cboArmRotation;
        internal NumericUpDown nudMovePulley;
        internal RadioButton optLinear, optRotational;
        internal TextBox txtDirection, txtArmX, txtArmY, txtSpringLength, txtSpringTension;
        internal CheckBox chkSpring;
        internal Button btnAdjust, btnGoToResult;
        internal DataGridView grdLayoutResult;
        internal Label lblBeltSize;
        internal DataGridView DataGridView6;
        internal PictureBox pctBelt;
        internal TextBox txtWarning;
        internal ComboBox cboLCSpec, cboLCProfile;
        internal NumericUpDown nudLCPulleyCount;
        internal Button btnLCCalc;
        internal UserDataGridView grdLCLayout;
        internal PictureBox pctLCAdjust;
        internal TextBox txtLCResult;
        internal ComboBox cboLCPulleyInput, cboLCStdBelt, cboLCArmRotation;
        internal Label lblLCMove;
        internal NumericUpDown nudLCMovePulley;
        internal RadioButton optLCLinear, optLCRotational;
        internal TextBox txtLCDirection, txtLCArmX, txtLCArmY;
        internal Button btnLCAdjust;
    }
}
