using System.Drawing;
using System.Windows.Forms;

namespace RIB_Belt
{
    public partial class Main
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            tabCtrl = new TabControl { Location = new Point(8, 8), Size = new Size(800, 590) };
            tabInput = new TabPage { Text = My.Resources.ResourceNames1.tabInput };
            tabRecommend = new TabPage { Text = My.Resources.ResourceNames1.tabRecommend };
            tabAdjust = new TabPage { Text = My.Resources.ResourceNames1.tabAdjust };
            tabResult = new TabPage { Text = My.Resources.ResourceNames1.tabResult };
            tabProduct = new TabPage { Text = My.Resources.ResourceNames1.tabProduct, BackgroundImageLayout = ImageLayout.Zoom };
            tabLayoutDesign = new TabPage { Text = My.Resources.ResourceNames1.tabLayoutDesign };
            tabCtrl.TabPages.AddRange(new TabPage[] { tabInput, tabRecommend, tabAdjust, tabResult, tabProduct, tabLayoutDesign });

            // input tab
            Lbl(tabInput, 10, 12, 60).Text = My.Resources.ResourceNames1.lblArea;
            lblAreaVal = Lbl(tabInput, 70, 12, 120);
            Lbl(tabInput, 200, 12, 60).Text = My.Resources.ResourceNames1.grdRecommnd_0;
            cboSpec = Cbo(tabInput, 260, 8, 150);
            Lbl(tabInput, 420, 12, 50).Text = My.Resources.ResourceNames1.grdRecommnd_1;
            cboForm = Cbo(tabInput, 470, 8, 110);
            Lbl(tabInput, 590, 12, 70).Text = My.Resources.ResourceNames1.lblRotation;
            cboRotation = Cbo(tabInput, 660, 8, 120);
            Lbl(tabInput, 10, 42, 60).Text = My.Resources.ResourceNames1.lblPulleyCount;
            nudPulleyCount = new NumericUpDown { Location = new Point(70, 40), Size = new Size(60, 22), Minimum = 2, Maximum = 20, Value = 2 };
            tabInput.Controls.Add(nudPulleyCount);
            Lbl(tabInput, 140, 42, 80).Text = My.Resources.ResourceNames1.lblCondCount;
            nudCondCount = new NumericUpDown { Location = new Point(220, 40), Size = new Size(60, 22), Minimum = 1, Maximum = 10, Value = 1 };
            tabInput.Controls.Add(nudCondCount);
            Lbl(tabInput, 290, 42, 80).Text = My.Resources.ResourceNames1.lblPowerUnit;
            cboPowerUnit = Cbo(tabInput, 370, 38, 90);
            optActual = new RadioButton { Location = new Point(470, 40), Size = new Size(140, 22), Checked = true, Text = My.Resources.ResourceNames1.InputMode_Actual };
            optMotor = new RadioButton { Location = new Point(610, 40), Size = new Size(140, 22), Text = My.Resources.ResourceNames1.InputMode_Motor };
            tabInput.Controls.AddRange(new Control[] { optActual, optMotor });
            grdLayout = new DataGridView { Location = new Point(10, 70), Size = new Size(520, 250) };
            Grid(grdLayout, tabInput);
            grdLayout.Columns.Add("colNo", My.Resources.ResourceNames1.grdLayout_00);
            grdLayout.Columns.Add("colX", My.Resources.ResourceNames1.grdLayout_01);
            grdLayout.Columns.Add("colY", My.Resources.ResourceNames1.grdLayout_02);
            DataGridViewComboBoxColumn colInOut = new DataGridViewComboBoxColumn { Name = "colInOut", HeaderText = My.Resources.ResourceNames1.grdLayout_03 };
            colInOut.Items.AddRange(My.Resources.ResourceNames1.RadioIN, My.Resources.ResourceNames1.RadioOUT);
            grdLayout.Columns.Add(colInOut);
            grdLayout.Columns.Add("colDia", My.Resources.ResourceNames1.grdLayout_04);
            grdLayout.Columns[0].ReadOnly = true;
            for (int i = 0; i < 20; i++)
                grdLayout.Rows.Add(i + 1, null, null, My.Resources.ResourceNames1.RadioIN, null);
            Lbl(tabInput, 540, 74, 100).Text = My.Resources.ResourceNames1.lblService;
            txtService = new TextBox { Location = new Point(640, 72), Size = new Size(60, 22), ReadOnly = true };
            tabInput.Controls.Add(txtService);
            btnServiceFactor = Btn(tabInput, 540, 100, 160);
            btnServiceFactor.Text = My.Resources.ResourceNames1.btnServiceFactor;
            btnCalculation = Btn(tabInput, 540, 290, 160);
            btnCalculation.Text = My.Resources.ResourceNames1.btnCalculation;
            grdTransmission = new DataGridView { Location = new Point(10, 330), Size = new Size(770, 220) };
            Grid(grdTransmission, tabInput);
            TransmissionColumns(grdTransmission);

            // recommend tab
            grdRecommend = new DataGridView { Location = new Point(10, 10), Size = new Size(770, 260), ReadOnly = true, SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false };
            Grid(grdRecommend, tabRecommend);
            for (int i = 0; i <= 10; i++)
                grdRecommend.Columns.Add("colRecommend" + i, "");
            for (int i = 7; i <= 10; i++)
                grdRecommend.Columns[i].Visible = false;
            foreach (DataGridViewColumn c in grdRecommend.Columns)
                c.SortMode = DataGridViewColumnSortMode.Programmatic;
            grdRecommend.Columns[2].DefaultCellStyle.Format = "0.00";
            grdRecommend.Columns[4].DefaultCellStyle.Format = "0.00";
            pctRecommend = new PictureBox { Location = new Point(10, 280), Size = new Size(450, 260), BackColor = Color.White, BorderStyle = BorderStyle.FixedSingle };
            tabRecommend.Controls.Add(pctRecommend);
            lblMinPulley = Lbl(tabRecommend, 470, 280, 310);
            lblMinPulley.Size = new Size(310, 60);
            btnGoToAdjust = Btn(tabRecommend, 620, 510, 160);
            btnGoToAdjust.Text = My.Resources.ResourceNames1.btnGoToAdjust;

            // layout tab
            pctAdjust = new PictureBox { Location = new Point(10, 10), Size = new Size(450, 260), BackColor = Color.White, BorderStyle = BorderStyle.FixedSingle };
            tabAdjust.Controls.Add(pctAdjust);
            Lbl(tabAdjust, 470, 12, 110).Text = My.Resources.ResourceNames1.lblStdBelt;
            cboStdBelt = Cbo(tabAdjust, 580, 8, 200);
            Lbl(tabAdjust, 470, 40, 110).Text = My.Resources.ResourceNames1.BeltLength;
            lblCalcLength = Lbl(tabAdjust, 580, 40, 200);
            Lbl(tabAdjust, 470, 68, 110).Text = My.Resources.ResourceNames1.lblMovePulley;
            nudMovePulley = new NumericUpDown { Location = new Point(580, 66), Size = new Size(60, 22), Minimum = 1, Maximum = 20, Value = 2 };
            tabAdjust.Controls.Add(nudMovePulley);
            optLinear = new RadioButton { Location = new Point(470, 96), Size = new Size(100, 22), Checked = true, Text = My.Resources.ResourceNames1.optLinear };
            optRotational = new RadioButton { Location = new Point(470, 122), Size = new Size(100, 22), Text = My.Resources.ResourceNames1.optRotational };
            tabAdjust.Controls.AddRange(new Control[] { optLinear, optRotational });
            Lbl(tabAdjust, 580, 98, 90).Text = My.Resources.ResourceNames1.lblDirection;
            txtDirection = Txt(tabAdjust, 680, 96, 100);
            Lbl(tabAdjust, 580, 124, 40).Text = "X, Y";
            txtArmX = Txt(tabAdjust, 620, 122, 76);
            txtArmY = Txt(tabAdjust, 704, 122, 76);
            cboArmRotation = Cbo(tabAdjust, 580, 150, 200);
            chkSpring = new CheckBox { Location = new Point(470, 180), Size = new Size(100, 22), Text = My.Resources.ResourceNames1.chkSpring };
            tabAdjust.Controls.Add(chkSpring);
            Lbl(tabAdjust, 580, 182, 90).Text = My.Resources.ResourceNames1.lblSpring;
            txtSpringLength = Txt(tabAdjust, 680, 180, 48);
            txtSpringTension = Txt(tabAdjust, 732, 180, 48);
            btnAdjust = Btn(tabAdjust, 470, 212, 150);
            btnAdjust.Text = My.Resources.ResourceNames1.btnAdjust;
            lblAdjustInfo = Lbl(tabAdjust, 470, 244, 310);
            grdAdjustLayout = new DataGridView { Location = new Point(10, 280), Size = new Size(770, 220), ReadOnly = true };
            Grid(grdAdjustLayout, tabAdjust);
            LayoutColumns(grdAdjustLayout);
            btnGoToDetails = Btn(tabAdjust, 620, 510, 160);
            btnGoToDetails.Text = My.Resources.ResourceNames1.btnGoToDetails;

            // result tab
            lblResultArea = Lbl(tabResult, 10, 8, 90);
            lblResultSpec = Lbl(tabResult, 100, 8, 150);
            lblResultForm = Lbl(tabResult, 250, 8, 80);
            lblResultRotation = Lbl(tabResult, 330, 8, 120);
            lblLoadMethodText = Lbl(tabResult, 450, 8, 110);
            lblPowerUnit = Lbl(tabResult, 560, 8, 80);
            Lbl(tabResult, 10, 30, 40).Text = "SF";
            lblResultService = Lbl(tabResult, 50, 30, 50);
            lblSFResult = Lbl(tabResult, 100, 30, 50);
            Lbl(tabResult, 160, 30, 60).Text = My.Resources.ResourceNames1.lblBeltSize;
            lblBeltSizeText = Lbl(tabResult, 220, 30, 160);
            lblBeltNumberText = Lbl(tabResult, 380, 30, 40);
            lblBeltNumberUnit = Lbl(tabResult, 420, 30, 40);
            lblBeltLengthText = Lbl(tabResult, 460, 30, 80);
            lblBeltLengthUnit = Lbl(tabResult, 540, 30, 40);
            pbxBelt1 = new PictureBox { Location = new Point(640, 8), Size = new Size(140, 44), SizeMode = PictureBoxSizeMode.Zoom };
            tabResult.Controls.Add(pbxBelt1);
            optLogicalTension = new RadioButton { Location = new Point(10, 54), Size = new Size(150, 22), Checked = true, Text = My.Resources.ResourceNames1.DataGridView6_14 };
            optwithoutSpring = new RadioButton { Location = new Point(160, 54), Size = new Size(150, 22), Text = My.Resources.ResourceNames1.optwithoutSpring };
            optWithSpringClogicalTension = new RadioButton { Location = new Point(310, 54), Size = new Size(170, 22), Text = My.Resources.ResourceNames1.optWithSpringClogicalTension };
            optWithSpringINitTension = new RadioButton { Location = new Point(480, 54), Size = new Size(170, 22), Text = My.Resources.ResourceNames1.optWithSpringINitTension };
            tabResult.Controls.AddRange(new Control[] { optLogicalTension, optwithoutSpring, optWithSpringClogicalTension, optWithSpringINitTension });
            lblInitTension = Lbl(tabResult, 10, 82, 100);
            lblInitTension.Text = My.Resources.ResourceNames1.lblInitTension;
            txtInitTension = Txt(tabResult, 110, 80, 70);
            lblPullyNo = Lbl(tabResult, 190, 82, 90);
            lblPullyNo.Text = My.Resources.ResourceNames1.lblPullyNo;
            txtPullyNo = Txt(tabResult, 280, 80, 50);
            lblInputNumber = Lbl(tabResult, 340, 82, 60);
            lblInputNumber.Text = My.Resources.ResourceNames1.grdRecommnd_3;
            txtInputNumber = Txt(tabResult, 400, 80, 50);
            btnRecalc = Btn(tabResult, 460, 78, 100);
            btnRecalc.Text = My.Resources.ResourceNames1.btnRecalc;
            btnPrint = Btn(tabResult, 680, 78, 100);
            btnPrint.Text = My.Resources.ResourceNames1.btnPrint;
            grdTransmissionResult = new DataGridView { Location = new Point(10, 110), Size = new Size(380, 150) };
            Grid(grdTransmissionResult, tabResult);
            // InitResult adds one row less than it fills: the last one is the grid's new row.
            grdTransmissionResult.AllowUserToAddRows = true;
            TransmissionColumns(grdTransmissionResult);
            foreach (DataGridViewColumn c in grdTransmissionResult.Columns)
                c.ReadOnly = true;
            grdLayoutResult = new DataGridView { Location = new Point(400, 110), Size = new Size(380, 150) };
            Grid(grdLayoutResult, tabResult);
            grdLayoutResult.AllowUserToAddRows = true;
            LayoutColumns(grdLayoutResult);
            foreach (DataGridViewColumn c in grdLayoutResult.Columns)
                c.ReadOnly = true;
            grdCalcResult = new DataGridView { Location = new Point(10, 266), Size = new Size(520, 200), ReadOnly = true };
            Grid(grdCalcResult, tabResult);
            for (int i = 0; i <= 21; i++)
                grdCalcResult.Columns.Add("colCalc" + i, "");
            pctResult = new PictureBox { Location = new Point(540, 266), Size = new Size(240, 200), BackColor = Color.White, BorderStyle = BorderStyle.FixedSingle, SizeMode = PictureBoxSizeMode.Zoom };
            tabResult.Controls.Add(pctResult);
            TxtWarningMessage = new TextBox { Location = new Point(10, 472), Size = new Size(770, 80), Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical };
            tabResult.Controls.Add(TxtWarningMessage);

            // product tab
            lblPDF_RIB = new LinkLabel { Location = new Point(10, 530), Size = new Size(200, 20), Text = My.Resources.ResourceNames1.lblPDF_RIB };
            tabProduct.Controls.Add(lblPDF_RIB);

            // layout design tab
            grdLCLayout = new DataGridView { Location = new Point(10, 10), Size = new Size(440, 300) };
            Grid(grdLCLayout, tabLayoutDesign);
            grdLCLayout.Columns.Add("colLCNo", My.Resources.ResourceNames1.grdLayout_00);
            grdLCLayout.Columns.Add("colLCX", My.Resources.ResourceNames1.grdLayout_01);
            grdLCLayout.Columns.Add("colLCY", My.Resources.ResourceNames1.grdLayout_02);
            grdLCLayout.Columns.Add("colLCDia", My.Resources.ResourceNames1.grdLayout_04);
            grdLCLayout.Columns[0].ReadOnly = true;
            for (int i = 0; i < 20; i++)
                grdLCLayout.Rows.Add(i + 1, null, null, null);
            pctLCAdjust = new PictureBox { Location = new Point(460, 10), Size = new Size(320, 300), BackColor = Color.White, BorderStyle = BorderStyle.FixedSingle };
            tabLayoutDesign.Controls.Add(pctLCAdjust);
            btnLCCalc = Btn(tabLayoutDesign, 10, 320, 150);
            btnLCCalc.Text = My.Resources.ResourceNames1.btnLCCalc;
            txtLCResult = new TextBox { Location = new Point(10, 356), Size = new Size(770, 190), Multiline = true, ReadOnly = true };
            tabLayoutDesign.Controls.Add(txtLCResult);
            // the layout design's move, as on the layout tab (InitControls copies those captions),
            // above the result text
            txtLCResult.Bounds = new Rectangle(10, 388, 770, 158);
            Lbl(tabLayoutDesign, 170, 326, 40).Text = My.Resources.ResourceNames1.grdRecommnd_0;
            cboLCStdBelt = Cbo(tabLayoutDesign, 210, 322, 170);
            Lbl(tabLayoutDesign, 390, 326, 50).Text = My.Resources.ResourceNames1.Pulley;
            nudLCMovePulley = new NumericUpDown { Location = new Point(440, 323), Size = new Size(50, 22), Minimum = 1, Maximum = 20, Value = 2 };
            tabLayoutDesign.Controls.Add(nudLCMovePulley);
            btnLCAdjust = Btn(tabLayoutDesign, 630, 320, 150);
            optLCLinear = new RadioButton { Location = new Point(10, 356), Size = new Size(80, 22), Checked = true };
            txtLCDirection = Txt(tabLayoutDesign, 90, 356, 50);
            optLCRotational = new RadioButton { Location = new Point(150, 356), Size = new Size(60, 22) };
            tabLayoutDesign.Controls.AddRange(new Control[] { optLCLinear, optLCRotational });
            txtLCArmX = Txt(tabLayoutDesign, 210, 356, 56);
            txtLCArmY = Txt(tabLayoutDesign, 270, 356, 56);
            cboLCArmRotation = Cbo(tabLayoutDesign, 332, 356, 150);
            chkLCSpring = new CheckBox { Location = new Point(500, 356), Size = new Size(80, 22) };
            tabLayoutDesign.Controls.Add(chkLCSpring);
            txtLCSpringLength = Txt(tabLayoutDesign, 580, 356, 56);
            txtLCSpringTension = Txt(tabLayoutDesign, 640, 356, 56);

            btnOpen = Btn(this, 816, 30, 110);
            btnOpen.Text = My.Resources.ResourceNames1.FileOpenDialogTitle;
            btnSave = Btn(this, 816, 64, 110);
            btnSave.Text = My.Resources.ResourceNames1.btnSave;
            btnReturn = Btn(this, 816, 520, 110);
            btnReturn.Text = My.Resources.ResourceNames1.btnMenu;
            btnExit = Btn(this, 816, 554, 110);
            btnExit.Text = My.Resources.ResourceNames1.btnExit;
            Controls.Add(tabCtrl);
            ClientSize = new Size(936, 606);
            FormBorderStyle = FormBorderStyle.FixedSingle;
            MaximizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            Name = "Main";
            Text = My.Resources.ResourceNames1.MainTitle;

            Load += Main_Load;
            FormClosing += Main_FormClosing;
            tabCtrl.SelectedIndexChanged += tabCtrl_SelectedIndexChanged;
            nudPulleyCount.ValueChanged += nudPulleyCount_ValueChanged;
            nudCondCount.ValueChanged += nudCondCount_ValueChanged;
            cboSpec.SelectedIndexChanged += cboSpec_SelectedIndexChanged;
            optMotor.CheckedChanged += optInputMode_CheckedChanged;
            cboPowerUnit.SelectedIndexChanged += cboPowerUnit_SelectedIndexChanged;
            btnServiceFactor.Click += btnServiceFactor_Click;
            btnCalculation.Click += btnCalculation_Click;
            grdRecommend.CurrentCellChanged += grdRecommend_CurrentCellChanged;
            grdRecommend.ColumnHeaderMouseClick += grdRecommend_SortCompare;
            btnGoToAdjust.Click += btnGoToAdjust_Click;
            cboStdBelt.SelectedIndexChanged += cboStdBelt_SelectedIndexChanged;
            btnAdjust.Click += btnAdjust_Click;
            pctAdjust.MouseClick += pctAdjust_MouseClick;
            btnGoToDetails.Click += btnGoToDetails_Click;
            grdTransmissionResult.CellPainting += grdTransmissionResult_CellPainting;
            optLogicalTension.CheckedChanged += optTension_CheckedChanged;
            optwithoutSpring.CheckedChanged += optTension_CheckedChanged;
            optWithSpringClogicalTension.CheckedChanged += optTension_CheckedChanged;
            optWithSpringINitTension.CheckedChanged += optTension_CheckedChanged;
            grdLayoutResult.Leave += DgrdLayoutResult_Leave;
            grdCalcResult.Leave += grdCalcResult_Leave;
            btnRecalc.Click += btnRecalc_Click;
            btnPrint.Click += btnPrint_Click;
            lblPDF_RIB.Click += lblPDF_RIB_Click;
            btnLCCalc.Click += btnLCCalc_Click;
            btnLCAdjust.Click += btnLCAdjust_Click;
            btnOpen.Click += btnOpen_Click;
            btnSave.Click += btnSave_Click;
            btnReturn.Click += btnReturn_Click;
            btnExit.Click += btnExit_Click;
        }

        /// <summary>
        /// Name, unit, load and ten condition columns (ClsConst.TR_GRD_RIB.COL) with the 23 rows
        /// of ClsConst.TR_GRD_RIB.ROW.
        /// </summary>
        private static void TransmissionColumns(DataGridView g)
        {
            for (int i = 0; i <= 12; i++)
                g.Columns.Add("colTr" + i, "");
            foreach (DataGridViewColumn c in g.Columns)
                c.SortMode = DataGridViewColumnSortMode.NotSortable;
        }

        /// <summary>No, X, Y, in/out, diameter, arc of contact, span, centre distance (SetgrdLayout).</summary>
        private static void LayoutColumns(DataGridView g)
        {
            for (int i = 0; i <= 7; i++)
                g.Columns.Add("colLay" + i, "");
            foreach (DataGridViewColumn c in g.Columns)
                c.SortMode = DataGridViewColumnSortMode.NotSortable;
            foreach (int i in new[] { 1, 2, 4, 5, 6, 7 })
                g.Columns[i].DefaultCellStyle.Format = "0.00";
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

        internal TabControl tabCtrl;
        internal TabPage tabInput, tabRecommend, tabAdjust, tabResult, tabProduct, tabLayoutDesign;
        internal Label lblAreaVal, lblMinPulley, lblCalcLength, lblAdjustInfo, lblLoadMethodText, lblPowerUnit;
        internal ComboBox cboSpec, cboForm, cboRotation, cboPowerUnit, cboStdBelt, cboArmRotation;
        internal NumericUpDown nudPulleyCount, nudCondCount, nudMovePulley;
        internal RadioButton optActual, optMotor, optLinear, optRotational;
        internal RadioButton optwithoutSpring, optWithSpringClogicalTension, optWithSpringINitTension;
        internal DataGridView grdLayout, grdTransmission, grdRecommend, grdAdjustLayout, grdTransmissionResult, grdLCLayout;
        internal TextBox txtService, txtDirection, txtArmX, txtArmY, txtSpringLength, txtSpringTension, txtLCResult;
        internal CheckBox chkSpring;
        internal PictureBox pctRecommend, pctAdjust, pctLCAdjust;
        internal Button btnServiceFactor, btnCalculation, btnGoToAdjust, btnAdjust, btnGoToDetails, btnRecalc, btnPrint, btnLCCalc;
        internal Button btnOpen, btnSave, btnReturn, btnExit;
        internal LinkLabel lblPDF_RIB;
        internal ComboBox cboLCStdBelt, cboLCArmRotation;
        internal NumericUpDown nudLCMovePulley;
        internal RadioButton optLCLinear, optLCRotational;
        internal TextBox txtLCDirection, txtLCArmX, txtLCArmY, txtLCSpringLength, txtLCSpringTension;
        internal CheckBox chkLCSpring;
        internal Button btnLCAdjust;
    }
}
