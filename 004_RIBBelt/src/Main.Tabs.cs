/*
 * Runs the belt tool's main window. On load it reads the master data and creates the shared design
 * objects, then fills the input controls. The input tab's grids are read into an Input, which
 * Candidates and CalcCandidate expand into one candidate per spec and form, and CalculateRead
 * turns those into the recommendation. Tab changes carry the chosen recommendation into the layout
 * tab, where one pulley can be moved on a line or on an arm to a standard belt length, and then
 * into the result tab. OpenDesign replays the same steps in that order with ReadFlg set, putting
 * the file's Adjust and Result back over the fresh calculation. A separate layout design tab draws
 * and adjusts a free pulley layout without touching the main design.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using ClassLibrary;
using RIB_Belt.My.Resources;
using Message = ClassLibrary.Message;
using Utils = ClassLibrary.Utils;

namespace RIB_Belt
{
    /// <summary>
    /// The ribbed-belt tool's window: opening with the master data, the input tab and its
    /// calculation, the tab changes, the layout tab, the layout design tab and return / exit. The
    /// recommend and result tabs are in Main.cs, Main.ResultDisplay.cs and Main.ResultCommands.cs.
    /// </summary>
    public partial class Main
    {
        /// <summary>
        /// Public and static, so other forms and the static methods here (Candidates,
        /// CalcCandidate) can reach them. OpenMaster creates every one of them again each time the
        /// window loads.
        /// </summary>
        public static RibBelt RibBelt;
        public static RibFact RibFact;
        public static ServiceFactor ServiceFactor;
        public static GarneLor.PreparePrint PreparePrint;
        public static FileIO FileIO;
        public static Recommend RecommendRead;
        public static GarneLor.LCInput LCInput;
        public static GarneLor.LCAdjust LCAdjust;
        public static GarneLor.LCResult LCResult;
        public static GarneLor.LCPicture LCPicture;

        /// <summary>
        /// cboPowerUnit gives each unit the id index + 1. So kW is 1, which matches the
        /// Input.PowerUnit = 1 that OpenMaster sets, and lb-ft is 8.
        /// </summary>
        private static readonly string[] PowerUnits = { "kW", "W", "HP", "PS", "Nm", "Ncm", "lb-in", "lb-ft" };

        /// <summary>Sort order and column of the recommend grid (column 10: unrounded rib count).</summary>
        private SortOrder sOrder = SortOrder.Ascending;
        private int SortColIdx = 10;
        /// <summary>Index of the tab shown last.</summary>
        private int _BeforeTab;
        private string UserType;
        /// <summary>
        /// The texts the layout grid's inside/outside cell holds. ReadInput sets InOut to 1 only
        /// for the RadioOUT text; any other text, an empty cell included, counts as inside (0).
        /// </summary>
        private string RadioIN;
        private string RadioOUT;
        /// <summary>
        /// True while code fills controls. Handlers such as cboSpec_SelectedIndexChanged and
        /// cboStdBelt_SelectedIndexChanged then skip the work a user's own choice would start.
        /// </summary>
        private bool filling;

        public Main()
        {
            InitializeComponent();
        }

        #region "Open / return / exit"

        /// <summary>
        /// Order matters here. OpenMaster must succeed before the Init methods run, because they
        /// read RibBelt, Input and the other objects it creates.
        /// </summary>
        private void Main_Load(object sender, EventArgs e)
        {
            // The running window registers itself; a Main built elsewhere (frmServiceFactor's
            // Return key) is never shown and so never replaces it.
            My.MyProject.Forms.Main = this;
            // The window starts with IsShow true. Only btnExit_Click sets it false, and
            // Main_FormClosing leaves it as it is, so a close by any other way leaves it true.
            config.BeltDesignConfig.IsShow = true;
            UserType = AppConfig.UserType;
            RadioIN = ResourceNames1.RadioIN;
            RadioOUT = ResourceNames1.RadioOUT;
            // OpenMaster has already shown its message; the window closes before any control is
            // filled.
            if (!OpenMaster())
            {
                Close();
                return;
            }
            InitControls();
            InitRecommend();
            InitResult();
            InitProducts();
            // grdAdjustLayout takes grdLayoutResult's header texts column by column, so it needs
            // at least as many columns as grdLayoutResult.
            for (int i = 0; i < grdLayoutResult.Columns.Count; i++)
                grdAdjustLayout.Columns[i].HeaderText = grdLayoutResult.Columns[i].HeaderText;
            // Wired once the objects exist: the grid makes a current cell as soon as it is shown.
            grdTransmissionResult.CurrentCellChanged += grdTransmissionResult_CurrentCellChanged;
        }

        /// <summary>
        /// Loads the master data of the chosen area and the service factor tables and creates the
        /// objects of a new design. False (message shown) when a master file is missing or broken.
        /// </summary>
        private bool OpenMaster()
        {
            // Only the two master reads are guarded. The design objects below are created only
            // after both reads succeed.
            try
            {
                RibBelt = new RibBelt();
                RibBelt.GetMst(config.UIArea, config.UIStandard);
                RibFact = new RibFact();
                RibFact.GetMst();
            }
            catch (Exception ex)
            {
                // ShowMasterError rethrows any exception type it does not know, so such an error
                // leaves this method instead of returning false.
                ShowMasterError(ex);
                return false;
            }
            // Calc is handed the RibBelt that was just read.
            Calc = new Calc();
            Calc.RibBelt = RibBelt;
            Input = new Input();
            Input.AreaID = Utils.ToInt(config.UIArea);
            // 1 is the first power unit (kW) in cboPowerUnit.
            Input.PowerUnit = 1;
            // Stays null until CalcCandidate makes its calculation copy of Input.
            Inputc = null;
            Recommend = new Recommend();
            Recommend.AllReset();
            Adjust = new Adjust();
            Result = new Result();
            Picture = new Picture();
            ServiceFactor = new ServiceFactor();
            PreparePrint = GarneLor.PreparePrint.FromMenu();
            FileIO = new FileIO();
            GarneLor.BeltClassList noBelts = null;
            LCInput = new GarneLor.LCInput(ref noBelts);
            LCAdjust = new GarneLor.LCAdjust();
            LCResult = new GarneLor.LCResult();
            LCPicture = new GarneLor.LCPicture();
            // A new design is not one being read; OpenDesign sets ReadFlg true only while it
            // restores a file.
            ReadFlg = false;
            return true;
        }

        /// <summary>
        /// The message of a master-data error: the file, and the element that was being read.
        /// </summary>
        internal static void ShowMasterError(Exception ex)
        {
            // The exception type decides the message. A missing file gets MSG_006 with only the
            // file name and returns at once. The other known types get MSG_001 plus one line for
            // their type, shown with file and item. An unknown type is rethrown.
            string msg;
            string file = "";
            string item = "";
            if (ex is NotExistsException)
            {
                msg = ResourceMessage.MSG_006;
                // Param1 of NotExistsException is shown as the file.
                file = Convert.ToString(((NotExistsException)ex).Param1);
                Message.MeaageShow(ref msg, ref file);
                return;
            }
            msg = ResourceMessage.MSG_001;
            if (ex is NoItemException)
            {
                file = Convert.ToString(((NoItemException)ex).Param1);
                item = Convert.ToString(((NoItemException)ex).Param2);
                msg += "\r\n" + ResourceMessage.MSG_042;
            }
            else if (ex is ValueNothingException)
            {
                file = Convert.ToString(((ValueNothingException)ex).FileNM);
                item = Convert.ToString(((ValueNothingException)ex).ItemNM);
                msg += "\r\n" + ResourceMessage.MSG_002;
            }
            else if (ex is InvaildDataException)
            {
                file = Convert.ToString(((InvaildDataException)ex).FileNM);
                item = Convert.ToString(((InvaildDataException)ex).ItemNM);
                msg += "\r\n" + ResourceMessage.MSG_003;
            }
            else if (ex is DataDuplicateException)
            {
                file = Convert.ToString(((DataDuplicateException)ex).Param1);
                item = Convert.ToString(((DataDuplicateException)ex).Param2);
                msg += "\r\n" + ResourceMessage.MSG_004;
            }
            else if (ex is FileReadException)
            {
                // FileReadException names only a file, so item stays empty and MSG_001 gets no
                // second line.
                file = Convert.ToString(((FileReadException)ex).Param1);
            }
            else
            {
                throw ex;
            }
            Message.MeaageShow(ref msg, ref file, ref item);
        }

        private void InitControls()
        {
            // Held true until the end so that filling cboSpec does not fire FillForms;
            // FillForms(0) is called once, explicitly.
            filling = true;
            lblAreaVal.Text = config.UIAreaTxt;
            cboSpec.Items.Clear();
            // Id 0 is Auto. Candidates treats SpecID 0 as every spec, and FormID 0 as every form.
            cboSpec.Items.Add(new CmbItem(0, ResourceNames1.Auto));
            foreach (int specID in RibBelt.GetSpecs.Keys)
                cboSpec.Items.Add(new CmbItem(specID, RibBelt.get_SpecNm(specID)));
            cboSpec.SelectedIndex = 0;
            FillForms(0);
            cboRotation.Items.Clear();
            cboRotation.Items.Add(new CmbItem(0, ResourceNames1.cboRotation_1));
            cboRotation.Items.Add(new CmbItem(1, ResourceNames1.cboRotation_2));
            cboRotation.SelectedIndex = 0;
            // cboPowerUnit must be filled before InitTransmission, which writes cboPowerUnit.Text
            // into every power row.
            cboPowerUnit.Items.Clear();
            for (int i = 0; i < PowerUnits.Length; i++)
                cboPowerUnit.Items.Add(new CmbItem(i + 1, PowerUnits[i]));
            cboPowerUnit.SelectedIndex = 0;
            cboArmRotation.Items.Clear();
            cboArmRotation.Items.Add(new CmbItem(0, ResourceNames1.cboRotation_1));
            cboArmRotation.Items.Add(new CmbItem(1, ResourceNames1.cboRotation_2));
            cboArmRotation.SelectedIndex = 0;
            cboLCArmRotation.Items.Clear();
            // The same CmbItem objects are added, so ItemId reads the same rotation ids from both
            // combos.
            cboLCArmRotation.Items.AddRange(new object[] { cboArmRotation.Items[0], cboArmRotation.Items[1] });
            cboLCArmRotation.SelectedIndex = 0;
            // The layout design tab copies its labels from the layout tab's controls.
            optLCLinear.Text = optLinear.Text;
            optLCRotational.Text = optRotational.Text;
            chkLCSpring.Text = chkSpring.Text;
            btnLCAdjust.Text = btnAdjust.Text;
            // Columns 1, 2 and 4 are X, Y and diameter, as ReadInput reads them; column 3 holds
            // the inside/outside text. The unit goes on a second header line, which CellError
            // turns into a space.
            grdLayout.Columns[1].HeaderText = ResourceNames1.grdLayout_01 + "\r\n" + config.Unit1;
            grdLayout.Columns[2].HeaderText = ResourceNames1.grdLayout_02 + "\r\n" + config.Unit1;
            grdLayout.Columns[4].HeaderText = ResourceNames1.grdLayout_04 + "\r\n" + config.Unit1;
            // InitTransmission must run before SetLayoutRows. SetLayoutRows calls
            // SetTransmissionVisible, which indexes the pulley rows up to row 22.
            InitTransmission();
            SetLayoutRows();
            txtService.Text = "";
            // 0 is the input tab.
            _BeforeTab = 0;
            filling = false;
        }

        /// <summary>
        /// Refills cboForm with Auto and the forms of specID. With specID 0 (Auto) the list holds
        /// only Auto.
        /// </summary>
        private void FillForms(int specID)
        {
            cboForm.Items.Clear();
            cboForm.Items.Add(new CmbItem(0, ResourceNames1.Auto));
            if (specID != 0)
            {
                foreach (KeyValuePair<int, Form> form in RibBelt[specID].Forms)
                    cboForm.Items.Add(new CmbItem(form.Key, form.Value.Name));
            }
            // The form falls back to Auto whenever the spec list changes.
            cboForm.SelectedIndex = 0;
        }

        private void cboSpec_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (filling)
                return;
            FillForms(ItemId(cboSpec));
        }

        /// <summary>
        /// Reads the Id of the selected CmbItem. With nothing selected it gives 0, the same id as
        /// Auto.
        /// </summary>
        private static int ItemId(ComboBox cbo)
        {
            return cbo.SelectedItem == null ? 0 : Utils.ToInt(((CmbItem)cbo.SelectedItem).Id);
        }

        /// <summary>
        /// Checks every item, so the last item with that id ends up selected. With no match the
        /// selection stays as it was.
        /// </summary>
        private static void SelectItem(ComboBox cbo, int id)
        {
            for (int i = 0; i < cbo.Items.Count; i++)
            {
                if (Utils.ToInt(((CmbItem)cbo.Items[i]).Id) == id)
                    cbo.SelectedIndex = i;
            }
        }

        /// <summary>
        /// Return keeps IsShow true while Exit sets it false; both then close the window.
        /// </summary>
        private void btnReturn_Click(object sender, EventArgs e)
        {
            config.BeltDesignConfig.IsShow = true;
            Close();
        }

        private void btnExit_Click(object sender, EventArgs e)
        {
            config.BeltDesignConfig.IsShow = false;
            Close();
        }

        private void Main_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Clears the registration only when this window is the registered one, so closing
            // another Main leaves the running window registered.
            if (ReferenceEquals(My.MyProject.Forms.Main, this))
                My.MyProject.Forms.Main = null;
        }

        /// <summary>
        /// Return in a text box or grid cell selects its text.
        /// </summary>
        public void Select_All(object sender, EventArgs e)
        {
            // Only TextBox senders are handled; any other sender is ignored.
            TextBox txt = sender as TextBox;
            if (txt != null)
                txt.SelectAll();
        }

        #endregion

        #region "Input"

        /// <summary>
        /// The drive grid: drive speed, usage rate and belt speed rows, then one power row per
        /// pulley; the load column is used with motor load input.
        /// </summary>
        private void InitTransmission()
        {
            // Rows: 0 drive speed (rpm), 1 usage rate (%), 2 belt speed (read-only), 3 to 22 the
            // powers of pulleys 1 to 20. Columns: 0 name, 1 unit, 2 load check, then one column
            // per condition from 3 on. The writes below reach row 22, so ROWCNT_MAX must be at
            // least 23.
            DataGridView grd = grdTransmission;
            grd.Rows.Clear();
            for (int i = 0; i < ClsConst.TR_GRD_RIB.ROWCNT_MAX; i++)
                grd.Rows.Add();
            grd.Columns[0].HeaderText = "";
            grd.Columns[1].HeaderText = "";
            grd.Columns[2].HeaderText = ResourceNames1.LoadCheck;
            for (int c = 1; c <= ClsConst.TR_GRD_RIB.CONDCNT; c++)
                grd.Columns[c + 2].HeaderText = ResourceNames1.grdTransmission_1 + c;
            grd.Columns[0].ReadOnly = true;
            grd.Columns[1].ReadOnly = true;
            grd.Rows[0].Cells[0].Value = ResourceNames1.grdTransmission_01;
            grd.Rows[0].Cells[1].Value = "rpm";
            grd.Rows[1].Cells[0].Value = ResourceNames1.grdTransmission_02;
            grd.Rows[1].Cells[1].Value = "%";
            grd.Rows[2].Cells[0].Value = ResourceNames1.grdTransmission_03;
            grd.Rows[2].Cells[1].Value = config.Unit4;
            // ReadInput never reads the belt speed row.
            grd.Rows[2].ReadOnly = true;
            // Pulley p sits in row p + 2: pulley 1 in row 3, pulley 20 in row 22.
            for (int p = 1; p <= 20; p++)
            {
                grd.Rows[p + 2].Cells[0].Value = ResourceNames1.Pulley + " " + p;
                grd.Rows[p + 2].Cells[1].Value = cboPowerUnit.Text;
            }
            // Each condition starts with a usage rate of 100.
            for (int c = 1; c <= ClsConst.TR_GRD_RIB.CONDCNT; c++)
                grd.Rows[1].Cells[c + 2].Value = "100";
            SetTransmissionVisible();
        }

        private void SetLayoutRows()
        {
            // Shows only the first n layout rows; with n = 3, rows 0 to 2 are visible.
            int n = (int)nudPulleyCount.Value;
            for (int i = 0; i < grdLayout.Rows.Count; i++)
                grdLayout.Rows[i].Visible = i < n;
            SetTransmissionVisible();
        }

        private void SetTransmissionVisible()
        {
            // With 3 pulleys and 2 conditions, rows 3 to 5 and columns 3 and 4 are visible. The
            // load column 2 shows only in motor input mode.
            int n = (int)nudPulleyCount.Value;
            int conds = (int)nudCondCount.Value;
            for (int p = 1; p <= 20; p++)
                grdTransmission.Rows[p + 2].Visible = p <= n;
            for (int c = 1; c <= ClsConst.TR_GRD_RIB.CONDCNT; c++)
                grdTransmission.Columns[c + 2].Visible = c <= conds;
            grdTransmission.Columns[2].Visible = optMotor.Checked;
        }

        private void nudPulleyCount_ValueChanged(object sender, EventArgs e)
        {
            SetLayoutRows();
        }

        private void nudCondCount_ValueChanged(object sender, EventArgs e)
        {
            SetTransmissionVisible();
        }

        /// <summary>The powers are read in the unit chosen (Input.PowerUnit): their rows say so.</summary>
        private void cboPowerUnit_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The loop runs from row 3 to the last row, so it covers every power row whatever the
            // grid's size.
            for (int p = 1; p + 2 < grdTransmission.Rows.Count; p++)
                grdTransmission.Rows[p + 2].Cells[1].Value = cboPowerUnit.Text;
        }

        private void optInputMode_CheckedChanged(object sender, EventArgs e)
        {
            SetTransmissionVisible();
        }

        private void btnServiceFactor_Click(object sender, EventArgs e)
        {
            // Modal; the service factor text is refreshed when the dialog closes, whether or not
            // it was changed.
            frmServiceFactor f = new frmServiceFactor();
            f.ShowDialog(this);
            ShowServiceFactor();
        }

        /// <summary>Input.SF (frmServiceFactor's Set writes it) into the input tab.</summary>
        internal void ShowServiceFactor()
        {
            // A factor of zero or less shows as empty; otherwise one decimal is shown, so 2 reads
            // "2.0".
            txtService.Text = Input.SF > 0 ? Input.SF.ToString("0.0") : "";
        }

        private void btnCalculation_Click(object sender, EventArgs e)
        {
            // Tab 1 is the recommendation tab, which tabCtrl_SelectedIndexChanged refuses while no
            // recommendation exists.
            if (Calculate())
                tabCtrl.SelectedIndex = 1;
        }

        /// <summary>
        /// Reads the input tab into Input and makes the belt recommendation. False (message shown)
        /// when an entry is refused or no belt fits.
        /// </summary>
        internal bool Calculate()
        {
            // A refused entry leaves Input, Adjust and Result untouched.
            Input read = ReadInput();
            if (read == null)
                return false;
            // From here on a failure in CalculateRead still leaves the new Input in place and
            // Adjust and Result reset.
            Input = read;
            Adjust = new Adjust();
            Result = new Result();
            if (!CalculateRead())
                return false;
            // -1 means no belt is chosen yet; SelectAdjust does nothing until one is.
            Recommend.RecommendID = -1;
            ReadFlg = false;
            InitResult();
            return true;
        }

        /// <summary>
        /// The specs and forms to calculate: all of them, all forms of the chosen spec, or the
        /// chosen form.
        /// </summary>
        internal static List<BeltRecommend> Candidates()
        {
            // With SpecID and FormID both 0, two specs of three forms each give six candidates.
            // With one spec chosen and Auto form, that spec's three forms are given. The order
            // follows the dictionaries' key order.
            List<BeltRecommend> list = new List<BeltRecommend>();
            foreach (int specID in RibBelt.GetSpecs.Keys)
            {
                if (Input.SpecID != 0 && Input.SpecID != specID)
                    continue;
                foreach (KeyValuePair<int, Form> form in RibBelt[specID].Forms)
                {
                    if (Input.FormID != 0 && Input.FormID != form.Key)
                        continue;
                    BeltRecommend r = new BeltRecommend();
                    r.SpecID = specID;
                    r.SpecName = RibBelt.get_SpecNm(specID);
                    r.FormID = form.Key;
                    r.FormName = form.Value.Name;
                    list.Add(r);
                }
            }
            return list;
        }

        /// <summary>
        /// Belt length, layout, design study and design tension of one spec and form, on a fresh
        /// calculation copy of Input.
        /// </summary>
        internal static BeltRecommend CalcCandidate(BeltRecommend r)
        {
            // Works on shared state. SelSpecID and SelFormID are written into Input before it is
            // copied, so the copy carries them. Inputc is replaced for each candidate, so after
            // CalculateRead's loop it holds the last candidate's copy, which MakeRecommend gets.
            RibBeltBean bean = new RibBeltBean();
            bean.SpecID = r.SpecID;
            bean.FormID = r.FormID;
            Input.SelSpecID = r.SpecID;
            Input.SelFormID = r.FormID;
            Inputc = GarneLor.DeepCopyHelper.DeepCopy(Input);
            Input.CalcData(Input, ref Inputc);
            GarneLor.BeltLength length = Calc.CallCalcBelt(Inputc.GetLayoutList(), bean);
            r.CalcLength = length.Length;
            // Rounded to two decimals away from zero; a length of 1234.565 becomes 1234.57.
            r.BeltLength = Convert.ToDouble(Utils.Round(new decimal(r.CalcLength), 2, MidpointRounding.AwayFromZero));
            r.CondList = new List<Conds>();
            // A length of 0 means no belt path was found. The candidate is still returned, with an
            // empty CondList and its layout fields left unset.
            if (r.CalcLength != 0)
            {
                // The layout list CopyLayout returns replaces the copy's list, and the
                // recommendation takes its layout from that.
                Inputc.UpdateLayoutList(Calc.CopyLayout(Inputc.GetLayoutList()));
                r.LayoutList = Inputc.GetLayoutList();
                r.SumSpanLength = Calc.SumSpanLength(r.LayoutList);
                // The drive pulley is pulley 1, the first layout row.
                r.DrivePully = r.LayoutList[0].PulleyDia;
                r = Calc.CalcDesignStudy(Inputc, r);
                r = Calc.CalcDesignTension(Inputc, r);
            }
            return r;
        }

        /// <summary>
        /// The input tab as a new Input, or null (message shown, cell marked) when a cell is empty
        /// or not a valid number.
        /// </summary>
        private Input ReadInput()
        {
            // Old marks are cleared first, so only the cell that fails this time stays red.
            // Reading stops at the first bad cell, with one message.
            ClearMarks(grdLayout);
            ClearMarks(grdTransmission);
            int pulleys = (int)nudPulleyCount.Value;
            int conds = (int)nudCondCount.Value;
            Input input = new Input();
            input.AreaID = Utils.ToInt(config.UIArea);
            input.SpecID = ItemId(cboSpec);
            input.FormID = ItemId(cboForm);
            input.Rotation = ItemId(cboRotation);
            input.PowerUnit = ItemId(cboPowerUnit);
            input.InputMode = optMotor.Checked ? 1 : 0;
            input.SF = Input.SF;
            for (int i = 0; i < pulleys; i++)
            {
                double x, y, dia;
                // X and Y are checked with IsNum rule 0 and the diameter with rule 1. The
                // coordinate range and the diameter being above 0 are checked only after all three
                // parse.
                if (!CellValue(grdLayout, i, 1, 0, out x) || !CellValue(grdLayout, i, 2, 0, out y) || !CellValue(grdLayout, i, 4, 1, out dia))
                    return null;
                if (!Check.chkCoordinates(x))
                    return CellError(grdLayout, i, 1, ResourceMessage.MSG_012);
                if (!Check.chkCoordinates(y))
                    return CellError(grdLayout, i, 2, ResourceMessage.MSG_012);
                if (dia <= 0)
                    return CellError(grdLayout, i, 4, ResourceMessage.MSG_013);
                Layout layout = new Layout();
                layout.No = i + 1;
                layout.Xcoord = x;
                layout.Ycoord = y;
                // Only the RadioOUT text gives outside (1).
                layout.InOut = Convert.ToString(grdLayout.Rows[i].Cells[3].Value) == RadioOUT ? 1 : 0;
                layout.PulleyDia = dia;
                input.AddLayout(layout);
            }
            for (int c = 1; c <= conds; c++)
            {
                double rpm, rate;
                if (!CellValue(grdTransmission, 0, c + 2, 1, out rpm) || !CellValue(grdTransmission, 1, c + 2, 1, out rate))
                    return null;
                // The drive speed must be above 0. The usage rate is only checked as a number.
                if (rpm <= 0)
                    return CellError(grdTransmission, 0, c + 2, ResourceMessage.MSG_013);
                GarneLor.Drive drive = new GarneLor.Drive();
                drive.Cond = c;
                drive.Rpm = (float)rpm;
                drive.Rate = (float)rate;
                input.AddDrive(drive);
                for (int p = 1; p <= pulleys; p++)
                {
                    double power = 0;
                    object cell = grdTransmission.Rows[p + 2].Cells[c + 2].Value;
                    // In actual input mode (0) pulleys 2 and on need a power; in motor mode (1)
                    // only pulley 1 does. Other cells are read only when not blank, else they
                    // count as 0. Example: mode 0 with 3 pulleys leaves a blank pulley 1 at 0 and
                    // requires pulleys 2 and 3.
                    bool needed = input.InputMode == 0 ? p > 1 : p == 1;
                    if (needed || Convert.ToString(cell).Trim() != "")
                    {
                        if (!CellValue(grdTransmission, p + 2, c + 2, 1, out power))
                            return null;
                    }
                    // One power per pulley is added for condition c, in pulley order, blanks
                    // included as 0.
                    input.AddTransPower(power, c);
                }
            }
            for (int p = 1; p <= pulleys; p++)
            {
                GarneLor.Load load = new GarneLor.Load();
                load.No = p;
                // Only the text "1" counts as a checked load.
                load.LoadChk = Convert.ToString(grdTransmission.Rows[p + 2].Cells[2].Value).Trim() == "1" ? 1 : 0;
                input.AddLoadList(load);
            }
            // The service factor comes from the current Input (set by frmServiceFactor), not from
            // a cell. It is checked last, after every cell has passed.
            if (input.SF <= 0)
            {
                string msg = ResourceMessage.MSG_011;
                string item = ResourceNames1.ServiceFactor;
                Message.MeaageShow(ref msg, ref item);
                txtService.BackColor = Color.Red;
                return null;
            }
            // The colour is reset only when the whole input passed.
            txtService.BackColor = SystemColors.Control;
            return input;
        }

        /// <summary>
        /// The cell as a number (Check.IsNum rule f); false (message shown, cell marked) when it
        /// is empty or not a number.
        /// </summary>
        private static bool CellValue(DataGridView grd, int row, int col, int f, out double value)
        {
            // value stays 0 on failure. An empty cell gives MSG_011 and a non-number gives
            // MSG_012.
            value = 0;
            string s = Convert.ToString(grd.Rows[row].Cells[col].Value).Trim();
            if (s == "")
            {
                CellError(grd, row, col, ResourceMessage.MSG_011);
                return false;
            }
            if (!Check.IsNum(s, f))
            {
                CellError(grd, row, col, ResourceMessage.MSG_012);
                return false;
            }
            value = Utils.ToDouble(s);
            return true;
        }

        private static Input CellError(DataGridView grd, int row, int col, string message)
        {
            grd.Rows[row].Cells[col].Style.BackColor = Color.Red;
            // The item named in the message is the row's first cell plus the column header on one
            // line, for example the pulley name followed by the X header and its unit.
            string item = Convert.ToString(grd.Rows[row].Cells[0].Value) + " " + grd.Columns[col].HeaderText.Replace("\r\n", " ");
            Message.MeaageShow(ref message, ref item);
            // Returns null so ReadInput can return its result directly.
            return null;
        }

        private static void ClearMarks(DataGridView grd)
        {
            // Color.Empty drops the cell's own colour, so the grid's default style shows again.
            foreach (DataGridViewRow row in grd.Rows)
                foreach (DataGridViewCell cell in row.Cells)
                    cell.Style.BackColor = Color.Empty;
            // Mono repaints no cell for a changed style: a mark would stay red on screen.
            grd.Invalidate();
        }

        /// <summary>Shows Input in the input tab (after a design file is read).</summary>
        internal void ShowInput()
        {
            // filling keeps cboSpec's handler from refilling the forms while values are restored.
            filling = true;
            SelectItem(cboSpec, Input.SpecID);
            // The form list depends on the spec, so it is refilled between selecting the spec and
            // selecting the form.
            FillForms(Input.SpecID);
            SelectItem(cboForm, Input.FormID);
            SelectItem(cboRotation, Input.Rotation);
            SelectItem(cboPowerUnit, Input.PowerUnit);
            optMotor.Checked = Input.InputMode == 1;
            optActual.Checked = Input.InputMode != 1;
            // The counts never go below 2 pulleys and 1 condition, even for a file with fewer.
            nudPulleyCount.Value = Math.Max(2, Input.GetLayoutCount());
            nudCondCount.Value = Math.Max(1, Input.GetDriveCount());
            // All 20 rows are written, so rows beyond the file's pulleys are emptied and set to
            // inside.
            for (int i = 0; i < 20; i++)
            {
                Layout l = Input.GetLayout(i + 1);
                bool used = i < Input.GetLayoutCount();
                grdLayout.Rows[i].Cells[1].Value = used ? (object)l.Xcoord : null;
                grdLayout.Rows[i].Cells[2].Value = used ? (object)l.Ycoord : null;
                grdLayout.Rows[i].Cells[3].Value = used && l.InOut == 1 ? RadioOUT : RadioIN;
                grdLayout.Rows[i].Cells[4].Value = used ? (object)l.PulleyDia : null;
            }
            for (int c = 1; c <= Input.GetDriveCount(); c++)
            {
                GarneLor.Drive d = Input.GetDrive(c);
                // Texts as typed: the result tab copies these cells, and its number format
                // would show a number 1500 as 1500.0.
                grdTransmission.Rows[0].Cells[c + 2].Value = d.Rpm.ToString();
                grdTransmission.Rows[1].Cells[c + 2].Value = d.Rate.ToString();
                for (int p = 0; p < d.TransPowerList.Count; p++)
                    grdTransmission.Rows[p + 3].Cells[c + 2].Value = d.TransPowerList[p].ToString();
            }
            for (int p = 1; p <= Input.GetLayoutCount(); p++)
                grdTransmission.Rows[p + 2].Cells[2].Value = Input.GetLoadChk(p) == 1 ? "1" : null;
            // Row and column visibility is set again from the restored counts.
            SetLayoutRows();
            ShowServiceFactor();
            filling = false;
        }

        #endregion

        #region "Tabs"

        private void tabCtrl_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Tabs 1 to 3 need a recommendation. Without one the choice goes back to tab 0, which
            // runs this handler again for tab 0 before the return.
            int idx = tabCtrl.SelectedIndex;
            if ((idx == 1 || idx == 2 || idx == 3) && Recommend.GetCount() == 0)
            {
                tabCtrl.SelectedIndex = 0;
                return;
            }
            switch (idx)
            {
                case 1:
                    SelectRecommend();
                    break;
                case 2:
                    SelectAdjust();
                    break;
                case 3:
                    // When the layout tab holds another belt's layout, it is refreshed first so
                    // the result tab works on the chosen belt.
                    if (Adjust.RecommendID != Recommend.RecommendID)
                        SelectAdjust();
                    SelectResults();
                    // The result shows the adjusted layout's drawing (printed from there too).
                    if (pctAdjust.Image != null)
                        Picture.DrawCopy(pctAdjust, pctResult);
                    break;
            }
            // Set after the switch: refilling the recommend grid must not count as the user's choice.
            _BeforeTab = idx;
        }

        /// <summary>
        /// Layout tab reset for a newly chosen belt: with reset the adjusted layout starts again
        /// from the recommendation.
        /// </summary>
        private void InitTab_Layout(bool reset)
        {
            // Without reset the current Adjust is kept and only the controls and drawing are
            // cleared.
            if (reset)
            {
                Adjust = new Adjust();
            }
            cboStdBelt.Items.Clear();
            lblCalcLength.Text = "";
            lblAdjustInfo.Text = "";
            grdAllClear(grdAdjustLayout, 0);
            ClassLibrary.Picture.InitAllowLine(pctAdjust);
        }

        /// <summary>Result tab reset for a newly chosen belt.</summary>
        private void InitTab_Result()
        {
            // Clears the result and refills its tab.
            Result.ResetAll();
            InitResult();
        }

        /// <summary>
        /// Takes the chosen recommendation into the layout tab (the first time for that belt: its
        /// layout, standard lengths and move settings) and draws it.
        /// </summary>
        public void SelectAdjust()
        {
            // Nothing happens while no belt is chosen (id -1).
            int id = Recommend.RecommendID;
            if (id < 0)
                return;
            BeltRecommend r = Recommend.GetRecommend(id);
            // The recommendation's layout and settings are taken only for a newly chosen belt, or
            // when the adjusted list is empty. Otherwise the moves already made are kept.
            if (Adjust.RecommendID != id || Adjust.LayoutList.Count == 0)
            {
                Adjust.RecommendID = id;
                // New lists, so adding or replacing entries during adjustment leaves r.LayoutList
                // as it is.
                Adjust.LayoutList = new List<Layout>(r.LayoutList);
                Adjust.LayoutListW = new List<Layout>(r.LayoutList);
                Adjust.CalcLength = r.CalcLength;
                Adjust.TargetLength = r.CalcLength;
                Adjust.crtStdBeltList(r);
                // Example: standards 1000, 1100, 1200 and a length of 1150 give 1100.
                Adjust.FTargetLength = NearestStdLength(r.CalcLength);
                Adjust.MoveType = (int)AdjustMove.OptionEnum.LinearMove;
                Adjust.FMoveType = Adjust.MoveType;
                GarneLor.LinearMove move = new GarneLor.LinearMove();
                // The pulley to move starts as the last pulley, and nudMovePulley is set to match.
                move.No = r.LayoutList.Count;
                move.FNo = 0;
                Adjust.LinearMove = move;
                Adjust.Renew = true;
                filling = true;
                nudMovePulley.Maximum = r.LayoutList.Count;
                nudMovePulley.Value = r.LayoutList.Count;
                optLinear.Checked = true;
                txtDirection.Text = "0";
                txtArmX.Text = "";
                txtArmY.Text = "";
                chkSpring.Checked = false;
                filling = false;
            }
            filling = true;
            cboStdBelt.Items.Clear();
            // The standard within 0.005 of the target is selected. With none, the cleared list
            // keeps no selection.
            foreach (StdBeltNames s in Adjust.StdBeltList)
            {
                cboStdBelt.Items.Add(s.StdBeltName);
                if (Math.Abs(s.StdBeltLength - Adjust.FTargetLength) < 0.005)
                    cboStdBelt.SelectedIndex = cboStdBelt.Items.Count - 1;
            }
            filling = false;
            DrawLayout();
        }

        /// <summary>
        /// The longest standard length not above length within 0.005 (the shortest when all are above).
        /// </summary>
        private double NearestStdLength(double length)
        {
            // The first entry is always taken, then any later one below length + 0.005 replaces
            // it, so the last such entry in list order wins. Example: 1000, 1100, 1200 with length
            // 1150: 1000, then 1100; 1200 is skipped. When none is below, the first entry stays.
            double best = 0;
            foreach (StdBeltNames s in Adjust.StdBeltList)
            {
                if (best == 0 || s.StdBeltLength < length + 0.005)
                    best = s.StdBeltLength;
            }
            return best;
        }

        private void cboStdBelt_SelectedIndexChanged(object sender, EventArgs e)
        {
            // The combo was filled in StdBeltList order, so its index addresses the list.
            if (!filling && cboStdBelt.SelectedIndex >= 0)
                Adjust.FTargetLength = Adjust.StdBeltList[cboStdBelt.SelectedIndex].StdBeltLength;
        }

        private RibBeltBean SelectedBean()
        {
            // Builds a bean from the chosen recommendation, with only its spec and form set.
            BeltRecommend r = Recommend.GetRecommend();
            RibBeltBean bean = new RibBeltBean();
            bean.SpecID = r.SpecID;
            bean.FormID = r.FormID;
            return bean;
        }

        /// <summary>
        /// Moves the chosen pulley on a line (Calc.LinearCal) or on an arm (Calc.RotationalCal) so
        /// that the belt gets the chosen standard length; optional spring; then stores the layout
        /// in the recommendation and redraws.
        /// </summary>
        private void btnAdjust_Click(object sender, EventArgs e)
        {
            // Needs a belt in the layout tab and a standard length to aim at.
            if (Adjust.RecommendID < 0 || Adjust.FTargetLength <= 0)
                return;
            int no = (int)nudMovePulley.Value;
            // The working list is reset to the current layout before the move is computed.
            Adjust.LayoutListW = new List<Layout>(Adjust.LayoutList);
            Layout moved;
            if (optLinear.Checked)
            {
                double direction;
                if (!TextValue(txtDirection, ResourceNames1.Direction, 0, out direction))
                    return;
                GarneLor.LinearMove move = new GarneLor.LinearMove();
                move.No = no;
                move.Direction = direction;
                move.FNo = no;
                move.FDirection = direction;
                Adjust.LinearMove = move;
                Adjust.MoveType = (int)AdjustMove.OptionEnum.LinearMove;
                moved = Calc.LinearCal(Adjust.Adjustments, SelectedBean());
            }
            else
            {
                double ax, ay;
                if (!TextValue(txtArmX, "X", 0, out ax) || !TextValue(txtArmY, "Y", 0, out ay))
                    return;
                Adjust.RotationalMove = ArmMove(Adjust.RotationalMove, Adjust.LayoutList[no - 1], no, ax, ay, cboArmRotation);
                Adjust.MoveType = (int)AdjustMove.OptionEnum.RotationMove;
                moved = Calc.RotationalCal(Adjust.Adjustments, SelectedBean());
            }
            // No position reached the length (No 0): the layout stays unchanged.
            if (moved.No == 0)
            {
                string msg = ResourceMessage.MSG_039;
                Message.MeaageShow(ref msg);
                return;
            }
            // Only X and Y are taken from the result; the pulley's other fields stay as they were.
            Layout target = Adjust.LayoutList[no - 1];
            target.Xcoord = moved.Xcoord;
            target.Ycoord = moved.Ycoord;
            Adjust.LayoutList[no - 1] = target;
            Adjust.FMoveType = Adjust.MoveType;
            RecalcLength();
            // A spring applies only to the arm move. A linear move clears SpringChk even if the
            // box is checked.
            if (chkSpring.Checked && optRotational.Checked)
            {
                // A refused spring entry returns after the pulley has moved and the length was
                // recalculated, but before the layout is saved into the recommendation.
                if (!SetSpring())
                    return;
            }
            else
            {
                Adjust.SpringChk = 0;
            }
            Recommend.SaveLayout();
            Adjust.Renew = true;
            DrawLayout();
        }

        /// <summary>
        /// The arm of pulley no turning about the pivot (ax, ay), typed in display units, in the
        /// direction chosen in cbo; its length runs from the pivot to the pulley's centre in l.
        /// </summary>
        private static GarneLor.RotationalMove ArmMove(GarneLor.RotationalMove arm, Layout l, int no, double ax, double ay, ComboBox cbo)
        {
            // The pivot is stored converted to internal lengths (X, Y) and as typed (DX, DY). The
            // Adjustments wrapper serves only to hand the pivot to CalcArmLength.
            arm.No = no;
            arm.FNo = no;
            arm.X = config.ToLength(ax);
            arm.Y = config.ToLength(ay);
            arm.DX = ax;
            arm.DY = ay;
            Adjustments pivot = new Adjustments();
            pivot.RotationalMove = arm;
            arm.Length = Calc.CalcArmLength(pivot, (float)l.Xcoord, (float)l.Ycoord);
            arm.DLength = config.FromLength(arm.Length);
            arm.Rotation = ItemId(cbo);
            arm.FRotation = arm.Rotation;
            arm.ArmView = 1;
            return arm;
        }

        /// <summary>
        /// Spring idler on the arm: tension line, spring line and forces (Calc.CalcTensionLine,
        /// CalcSpring, CalcForth).
        /// </summary>
        private bool SetSpring()
        {
            double length, tension;
            // Both spring values are checked with IsNum rule 1.
            if (!TextValue(txtSpringLength, ResourceNames1.SpringLength, 1, out length) || !TextValue(txtSpringTension, ResourceNames1.SpringTension, 1, out tension))
                return false;
            Adjust.SpringMove = SpringOn(Adjust.SpringMove, length, tension);
            CalcSpringForces();
            return true;
        }

        /// <summary>The spring s switched on with the pivot length and tension typed in display units.</summary>
        private static GarneLor.SpringMove SpringOn(GarneLor.SpringMove s, double length, double tension)
        {
            // The F values take the typed values too.
            s.SpringChk = 1;
            s.SpringView = 1;
            s.Length = config.ToLength(length);
            s.Tension = config.ToTension(tension);
            s.DLength = length;
            s.DTension = tension;
            s.FDLength = length;
            s.FDTension = tension;
            return s;
        }

        /// <summary>
        /// Tension and spring lines of the spring on the arm and the forces on them, from
        /// Adjust.SpringMove and the last belt length calculation.
        /// </summary>
        private void CalcSpringForces()
        {
            // Each line is written back into Adjust.SpringMove before the next calculation, which
            // is made from Adjust.Adjustments. The tension line comes first, then the spring line,
            // then the forces.
            GarneLor.SpringMove s = Adjust.SpringMove;
            GarneLor.CalcTension t = Calc.CalcTensionLine(Adjust.Adjustments);
            s.Tensionx = t.qx;
            s.Tensiony = t.qy;
            Adjust.SpringMove = s;
            GarneLor.CalcSpring sp = Calc.CalcSpring(Adjust.Adjustments);
            s.Springx = sp.sx1;
            s.Springy = sp.sy1;
            Adjust.SpringMove = s;
            GarneLor.CalcForth f = Calc.CalcForth(Adjust.Adjustments);
            Adjust.AngleTension = t.degTension;
            Adjust.AngleSpring = sp.degSpring;
            Adjust.BeltForce = f.TensionForth;
            Adjust.SpringForce = f.SpringForth;
        }

        /// <summary>
        /// A click in the drawing with the arm move chosen turns the arm towards the clicked point
        /// (Calc.RotationalClic places the pulley on the arm through it).
        /// </summary>
        private void pctAdjust_MouseClick(object sender, MouseEventArgs e)
        {
            // Works only with the arm move chosen and an arm already set; RotationalMove.No is 0
            // until btnAdjust_Click has made an arm move.
            if (!optRotational.Checked || Adjust.RecommendID < 0 || Adjust.RotationalMove.No == 0)
                return;
            // Converts the mouse position to drawing coordinates.
            float[] xy = Picture.FromGraphic(GarneLor.Picture.p, e.X, e.Y);
            int no = Adjust.RotationalMove.No;
            Layout moved = Calc.RotationalClic(xy[0], xy[1], Adjust.RotationalMove, Adjust.LayoutList[no - 1]);
            Adjust.LayoutList[no - 1] = moved;
            RecalcLength();
            if (Adjust.SpringChk == 1)
                CalcSpringForces();
            Recommend.SaveLayout();
            Adjust.Renew = true;
            DrawLayout();
        }

        private static bool TextValue(TextBox txt, string item, int f, out double value)
        {
            value = 0;
            // The colour is reset first, so a mark from an earlier try goes away once the text is
            // valid.
            txt.BackColor = SystemColors.Window;
            string msg = null;
            if (txt.Text.Trim() == "")
                msg = ResourceMessage.MSG_011;
            else if (!Check.IsNum(txt.Text.Trim(), f))
                msg = ResourceMessage.MSG_012;
            if (msg != null)
            {
                txt.BackColor = Color.Red;
                Message.MeaageShow(ref msg, ref item);
                // Focus moves to the refused box so it can be corrected.
                txt.Focus();
                return false;
            }
            value = Utils.ToDouble(txt.Text.Trim());
            return true;
        }

        /// <summary>Belt length, spans and contact angles of the adjusted layout.</summary>
        private void RecalcLength()
        {
            // Order: length of the adjusted layout, then CopyLayout's layout, then the working
            // list made to match it.
            GarneLor.BeltLength length = Calc.CallCalcBelt(Adjust.LayoutList, SelectedBean());
            Adjust.CalcLength = length.Length;
            Adjust.LayoutList = Calc.CopyLayout(Adjust.LayoutList);
            Adjust.LayoutListW = new List<Layout>(Adjust.LayoutList);
        }

        private void DrawLayout()
        {
            BeltRecommend r = Recommend.GetRecommend();
            // Drawn with the chosen belt's spec and form and the input tab's rotation.
            InputData data = default(InputData);
            data.SpecID = r.SpecID;
            data.FormID = r.FormID;
            data.Rotation = Input.Rotation;
            PictureBox pcb = pctAdjust;
            Picture.DrawPicture(ref pcb, data, Adjust.LayoutList, Adjust.RotationalMove);
            // The tension and spring lines are drawn only with the spring on.
            if (Adjust.SpringChk == 1)
            {
                Picture.DrawTension(ref pcb, new List<GarneLor.Layout>(), Adjust.RotationalMove, Calc.CalcTensionLine(Adjust.Adjustments));
                Picture.DrawSpring(ref pcb, new List<GarneLor.Layout>(), Adjust.RotationalMove, Calc.CalcSpring(Adjust.Adjustments));
            }
            Picture.canvasb = (Bitmap)pcb.Image;
            grdAllClear(grdAdjustLayout, 0);
            // The grid only grows. Surplus rows stay, emptied by grdAllClear.
            while (grdAdjustLayout.Rows.Count < Adjust.LayoutList.Count)
                grdAdjustLayout.Rows.Add();
            SetgrdLayout(grdAdjustLayout, Adjust.LayoutList);
            // Shown in display units, rounded to two decimals away from zero.
            lblCalcLength.Text = Utils.Round(new decimal(config.FromLength(Adjust.CalcLength)), 2, MidpointRounding.AwayFromZero).ToString("0.00") + " " + config.Unit1;
            StdBeltNames std = Adjust.MatchStdBeltLength(Adjust.CalcLength, Adjust.StdBeltList);
            // MSG_031 when the length matches no standard belt.
            lblAdjustInfo.Text = std.StdBeltLength != 0 ? std.StdBeltName : ResourceMessage.MSG_031;
        }

        #endregion

        #region "Result helpers"

        /// <summary>
        /// Checks an entered initial tension against the tension the drive needs; false (message
        /// shown) when it is lower. Modes without an entered tension always pass.
        /// </summary>
        private bool chkTensionValidity(double initTension, double needTension)
        {
            // Only the modes Without and SpringTypeWithFreeTension check an entered tension; every
            // other mode passes.
            if (Result.SelectTension != (int)SelectTension.Without && Result.SelectTension != (int)SelectTension.SpringTypeWithFreeTension)
                return true;
            // Compared and shown in display units: Main.ResultCommands.cs hands mode 3's need already converted.
            double needShown = Result.SelectTension == (int)SelectTension.Without ? config.FromTension(needTension) : needTension;
            // Example: a need of 200 and an entry converting to 190 show MSG_108 with "200.0" and
            // the tension unit.
            if (config.FromTension(initTension) >= needShown)
                return true;
            string msg = ResourceMessage.MSG_108;
            string need = Utils.Round(new decimal(needShown), 1, MidpointRounding.AwayFromZero).ToString("0.0");
            string unit = config.Unit3;
            Message.MeaageShow(ref msg, ref need, ref unit);
            return false;
        }

        /// <summary>Empties every cell from column startCol on.</summary>
        private void grdAllClear(DataGridView grd, int startCol)
        {
            // Rows and columns stay; only values from startCol on are set to null.
            foreach (DataGridViewRow row in grd.Rows)
            {
                for (int c = startCol; c < grd.Columns.Count; c++)
                    row.Cells[c].Value = null;
            }
        }

        /// <summary>
        /// The first cells of the speed rows run on into the next column: no border between them.
        /// </summary>
        private void DataGridView_CellPainting(DataGridViewCellPaintingEventArgs e)
        {
            // Paints the cell with no left border and marks the event handled, so the default
            // painting is skipped.
            e.AdvancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None;
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All);
            e.Handled = true;
        }

        #endregion

        #region "Files"

        private void btnOpen_Click(object sender, EventArgs e)
        {
            OpenFileDialog dialog = new OpenFileDialog();
            dialog.Filter = ResourceNames1.XmlDialogFilter;
            dialog.Title = ResourceNames1.FileOpenDialogTitle;
            // Only a confirmed choice opens the file.
            if (dialog.ShowDialog(this) == DialogResult.OK)
                OpenDesign(dialog.FileName);
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            // Saving needs a chosen recommendation.
            if (Recommend.GetCount() == 0 || Recommend.RecommendID < 0)
            {
                string msg = ResourceMessage.MSG_109;
                Message.MeaageShow(ref msg);
                return;
            }
            SaveFileDialog dialog = new SaveFileDialog();
            dialog.Filter = ResourceNames1.XmlDialogFilter;
            dialog.Title = ResourceNames1.FileSaveDialogTitle;
            dialog.OverwritePrompt = true;
            if (dialog.ShowDialog(this) == DialogResult.OK)
                SaveDesign(dialog.FileName);
        }

        /// <summary>Writes the open design to fileName; false (message shown) when it fails.</summary>
        internal bool SaveDesign(string fileName)
        {
            FileIO.OpenFileName = fileName;
            // FileIO.Save returns 0 on success; any other value shows MSG_043.
            if (FileIO.Save() == 0)
                return true;
            string msg = ResourceMessage.MSG_043;
            Message.MeaageShow(ref msg);
            return false;
        }

        /// <summary>
        /// Reads a design (FileIO.Read) and restores every tab: the input, the recommendation with
        /// the saved belt chosen (Recommend.CheckRead), its adjusted layout and the result with the
        /// saved tension choice (SetResult).
        /// </summary>
        internal bool OpenDesign(string fileName)
        {
            // The file is read into a new FileIO. The shared FileIO is replaced only when the read
            // succeeds.
            FileIO io = new FileIO();
            io.OpenFileName = fileName;
            if (io.Read() != 0)
                return false;
            FileIO = io;
            // The Adjust and Result as they stand after the read are held here, and put back after
            // the recalculation and the belt check.
            Adjust readAdjust = Adjust;
            Result readResult = Result;
            // ReadFlg stays true through every restoring step; the finally resets it on each exit,
            // failures included.
            ReadFlg = true;
            try
            {
                ShowInput();
                tabCtrl.SelectedIndex = 0;
                if (!CalculateRead())
                    return false;
                // A negative result means the saved belt is not among the new recommendations. The
                // message names only the file, without its path.
                if (Recommend.CheckRead(ref Recommend, ref RecommendRead) < 0)
                {
                    string msg = ResourceMessage.MSG_041;
                    string file = System.IO.Path.GetFileName(fileName);
                    Message.MeaageShow(ref msg, ref file);
                    return false;
                }
                Adjust = readAdjust;
                Result = readResult;
                // _BeforeTab is set before each step to the tab that step stands for, as if the
                // tabs were passed in turn.
                _BeforeTab = 1;
                SelectRecommend((object)Recommend.RecommendID);
                BeltRecommend r = Recommend.GetRecommend();
                Adjust.RecommendID = Recommend.RecommendID;
                Adjust.LayoutList = new List<Layout>(r.LayoutList);
                // The saved layout's length is calculated again and stored in the recommendation
                // before the standard lengths are listed.
                RecalcLength();
                Recommend.SaveLayout();
                Adjust.crtStdBeltList(r);
                if (Adjust.SpringChk == 1)
                {
                    // The arm's angle, which the spring line is drawn from, is not in the file: the arm
                    // move is done again through the saved pulley (Calc.RotationalClic), which stays put.
                    Layout l = Adjust.LayoutList[Math.Max(1, Adjust.RotationalMove.No) - 1];
                    Calc.RotationalClic((float)l.Xcoord, (float)l.Ycoord, Adjust.RotationalMove, l);
                    CalcSpringForces();
                }
                _BeforeTab = 2;
                SelectAdjust();
                bool arm = Adjust.MoveType == (int)AdjustMove.OptionEnum.RotationMove;
                optLinear.Checked = !arm;
                optRotational.Checked = arm;
                nudMovePulley.Maximum = Adjust.LayoutList.Count;
                // nudMovePulley shows the moved pulley of the saved move type, at least 1.
                nudMovePulley.Value = Math.Max(1, arm ? Adjust.RotationalMove.No : Adjust.LinearMove.No);
                SelectItem(cboArmRotation, Adjust.RotationalMove.Rotation);
                txtDirection.Text = Adjust.LinearMove.FDirection.ToString();
                txtArmX.Text = arm ? Adjust.RotationalMove.DX.ToString() : "";
                txtArmY.Text = arm ? Adjust.RotationalMove.DY.ToString() : "";
                chkSpring.Checked = Adjust.SpringChk == 1;
                txtSpringLength.Text = Adjust.SpringChk == 1 ? Adjust.SpringMove.DLength.ToString() : "";
                txtSpringTension.Text = Adjust.SpringChk == 1 ? Adjust.SpringMove.DTension.ToString() : "";
                Adjust.Renew = true;
                InitResult();
                SetSettingCondView();
                _BeforeTab = 3;
                RecalcRead();
                SelectResults();
                // The result shows the adjusted drawing, as a tab change to the result tab does.
                Picture.DrawCopy(pctAdjust, pctResult);
                SetResult();
                return true;
            }
            finally
            {
                ReadFlg = false;
            }
        }

        /// <summary>
        /// A design saved after Recalculate gets btnRecalc_Click's design study again (saved rib
        /// count, adjusted layout, saved tension choice); SelectResults only redoes the tensions.
        /// </summary>
        private void RecalcRead()
        {
            // Only a recommendation marked ReCalc with a saved rib count other than 0 is
            // recalculated.
            BeltRecommend r = Recommend.GetRecommend();
            if (!r.ReCalc || Result.FNumber == 0)
                return;
            // Rounded to the nearest whole rib (6.0 gives 6); checked makes an out-of-range count
            // throw instead of wrapping.
            r.SelMaxNum = checked((int)Math.Round(Result.FNumber));
            r.LayoutList = Adjust.LayoutList;
            r.CondList = new List<Conds>(); // empty: CalcResult runs the design study
            r.CondList = Result.CalcResult(r);
            r.MaxInitTension = Recommend.GetRecommend().MaxInitTension;
            Recommend.SetRecommend(r);
        }

        /// <summary>The recommendation of the design just read, keeping its Adjust and Result.</summary>
        private bool CalculateRead()
        {
            // A fresh Recommend each time, so no candidate of an earlier calculation stays.
            Recommend = new Recommend();
            Recommend.AllReset();
            Recommend.InitFlgMinPulley();
            try
            {
                foreach (BeltRecommend candidate in Candidates())
                    Recommend.AddList(CalcCandidate(candidate));
                // Gets the Inputc of the last candidate calculated.
                Recommend.MakeRecommend(Inputc);
            }
            catch (NoAvailableBeltFixedException ex)
            {
                string msg = Convert.ToString(ex.ErrMsg);
                Message.MeaageShow(ref msg);
                // On either failure the recommendation is emptied, so tabs 1 to 3 stay closed.
                Recommend.Clear();
                return false;
            }
            catch (NoAvailableBeltException)
            {
                string msg = ResourceMessage.MSG_105;
                Message.MeaageShow(ref msg);
                Recommend.Clear();
                return false;
            }
            // The recommend grid is refilled only on success.
            InitRecommend();
            return true;
        }

        #endregion

        #region "Layout design"

        /// <summary>The layout design's pulleys as drawn last, then as btnLCAdjust_Click moved them.</summary>
        private List<Layout> LCLayoutList = new List<Layout>();
        /// <summary>The standard belts cboLCStdBelt lists.</summary>
        private List<StdBeltNames> LCStdBeltList = new List<StdBeltNames>();

        /// <summary>
        /// Draws a free pulley layout (positions and diameters) and shows its belt length and
        /// spans; the cells are checked with IsLCNum.
        /// </summary>
        private void btnLCCalc_Click(object sender, EventArgs e)
        {
            // Blank rows are skipped and the rest are numbered in order. Rows 0 and 2 filled give
            // pulleys 1 and 2.
            List<Layout> list = new List<Layout>();
            // LCInput's list is emptied first and filled in step with list.
            LCInput.GetLayoutList().Clear();
            ClearMarks(grdLCLayout);
            for (int i = 0; i < grdLCLayout.Rows.Count; i++)
            {
                string sx = Convert.ToString(grdLCLayout.Rows[i].Cells[1].Value).Trim();
                string sy = Convert.ToString(grdLCLayout.Rows[i].Cells[2].Value).Trim();
                string sd = Convert.ToString(grdLCLayout.Rows[i].Cells[3].Value).Trim();
                if (sx == "" && sy == "" && sd == "")
                    continue;
                // The first bad cell is marked and stops the calculation with one message.
                if (!IsLCNum(sx, 0)) { CellError(grdLCLayout, i, 1, ResourceMessage.MSG_012); return; }
                if (!IsLCNum(sy, 0)) { CellError(grdLCLayout, i, 2, ResourceMessage.MSG_012); return; }
                if (!IsLCNum(sd, 0)) { CellError(grdLCLayout, i, 3, ResourceMessage.MSG_012); return; }
                if (Utils.ToDouble(sd) <= 0) { CellError(grdLCLayout, i, 3, ResourceMessage.MSG_013); return; }
                Layout l = new Layout();
                l.No = list.Count + 1;
                // Typed in display units; stored in internal lengths. The diameter also serves as
                // the pitch.
                l.Xcoord = config.ToLength(Utils.ToDouble(sx));
                l.Ycoord = config.ToLength(Utils.ToDouble(sy));
                l.PulleyDia = config.ToLength(Utils.ToDouble(sd));
                l.Pitch = l.PulleyDia;
                list.Add(l);
                GarneLor.Layout gl = new GarneLor.Layout();
                gl.No = l.No;
                gl.Xcoord = l.Xcoord;
                gl.Ycoord = l.Ycoord;
                gl.OutSide = l.PulleyDia;
                gl.Pitch = l.PulleyDia;
                LCInput.GetLayoutList().Add(gl);
            }
            // Fewer than two pulleys give MSG_106 and nothing is drawn.
            if (list.Count < 2)
            {
                string msg = ResourceMessage.MSG_106;
                Message.MeaageShow(ref msg);
                return;
            }
            // An empty bean: this layout belongs to no spec or form.
            GarneLor.BeltLength length = Calc.CallCalcBelt(list, new RibBeltBean());
            // A length of 0 means no belt path; MSG_107, and the earlier drawing stays.
            if (length.Length == 0)
            {
                string msg = ResourceMessage.MSG_107;
                Message.MeaageShow(ref msg);
                return;
            }
            // A new LCAdjust drops any earlier move.
            LCLayoutList = Calc.CopyLayout(list);
            LCAdjust = new GarneLor.LCAdjust();
            LCAdjust.CalcLength = length.Length;
            nudLCMovePulley.Maximum = list.Count;
            nudLCMovePulley.Value = list.Count;
            // Every standard belt of the master; the longest not above the drawn length is chosen.
            LCStdBeltList = new List<StdBeltNames>();
            cboLCStdBelt.Items.Clear();
            int pick = -1;
            foreach (int specID in RibBelt.GetSpecs.Keys)
            {
                foreach (int formID in RibBelt[specID].Forms.Keys)
                {
                    foreach (StdBeltNames std in RibBelt.GetStdBeltNames(specID, formID.ToString()))
                    {
                        // Keeps the index of the longest standard not above the drawn length.
                        // Example: 900, 1000, 1100 against 1050 picks 1000. The list covers every
                        // spec and form, so a length can appear more than once.
                        if (std.StdBeltLength <= length.Length && (pick < 0 || std.StdBeltLength > LCStdBeltList[pick].StdBeltLength))
                            pick = LCStdBeltList.Count;
                        LCStdBeltList.Add(std);
                        cboLCStdBelt.Items.Add(std.StdBeltName);
                    }
                }
            }
            if (cboLCStdBelt.Items.Count > 0)
                cboLCStdBelt.SelectedIndex = Math.Max(0, pick);
            ShowLC();
        }

        /// <summary>
        /// Moves a pulley of the layout design to the chosen standard belt's length, on a line
        /// (Calc.LinearCal) or on an arm (Calc.RotationalCal) with an optional spring, as the layout
        /// tab moves its own; the move is kept in LCAdjust, which SelectLCResults reads.
        /// </summary>
        private void btnLCAdjust_Click(object sender, EventArgs e)
        {
            // Needs a drawn layout and a chosen standard belt.
            if (LCLayoutList.Count < 2 || cboLCStdBelt.SelectedIndex < 0)
                return;
            int no = (int)nudLCMovePulley.Value;
            bool arm = optLCRotational.Checked;
            bool spring = arm && chkLCSpring.Checked;
            double direction = 0, ax = 0, ay = 0, springLength = 0, springTension = 0;
            // Only the entries of the chosen move are read; the spring only with the arm.
            if (!arm && !TextValue(txtLCDirection, ResourceNames1.Direction, 0, out direction))
                return;
            if (arm && (!TextValue(txtLCArmX, "X", 0, out ax) || !TextValue(txtLCArmY, "Y", 0, out ay)))
                return;
            if (spring && (!TextValue(txtLCSpringLength, ResourceNames1.SpringLength, 1, out springLength) || !TextValue(txtLCSpringTension, ResourceNames1.SpringTension, 1, out springTension)))
                return;
            // Built from LCLayoutList and LCAdjust alone, so the main design's Adjust is not
            // touched.
            Adjustments move = new Adjustments();
            move.LayoutListW = new List<Layout>(LCLayoutList);
            move.CalcLength = LCAdjust.CalcLength;
            move.FTargetLength = LCStdBeltList[cboLCStdBelt.SelectedIndex].StdBeltLength;
            GarneLor.LinearMove linear = new GarneLor.LinearMove();
            GarneLor.RotationalMove rotational = new GarneLor.RotationalMove();
            Layout moved;
            if (!arm)
            {
                linear.No = no;
                linear.Direction = direction;
                linear.FNo = no;
                linear.FDirection = direction;
                move.LinearMove = linear;
                moved = Calc.LinearCal(move, new RibBeltBean());
            }
            else
            {
                rotational = ArmMove(rotational, LCLayoutList[no - 1], no, ax, ay, cboLCArmRotation);
                move.RotationalMove = rotational;
                moved = Calc.RotationalCal(move, new RibBeltBean());
            }
            // No position reached the length: the layout stays unchanged.
            if (moved.No == 0)
            {
                string msg = ResourceMessage.MSG_039;
                Message.MeaageShow(ref msg);
                return;
            }
            Layout target = LCLayoutList[no - 1];
            target.Xcoord = moved.Xcoord;
            target.Ycoord = moved.Ycoord;
            LCLayoutList[no - 1] = target;
            // The length is calculated again for the moved layout, then CopyLayout's layout
            // replaces the list.
            LCAdjust.CalcLength = Calc.CallCalcBelt(LCLayoutList, new RibBeltBean()).Length;
            LCLayoutList = Calc.CopyLayout(LCLayoutList);
            LCAdjust.MoveType = (int)(arm ? AdjustMove.OptionEnum.RotationMove : AdjustMove.OptionEnum.LinearMove);
            LCAdjust.FMoveType = LCAdjust.MoveType;
            // Both moves are stored; the one not used keeps its defaults.
            LCAdjust.LinearMove = linear;
            LCAdjust.RotationalMove = rotational;
            // The spring is reset to a new, switched-off SpringMove when not used.
            LCAdjust.SpringMove = spring ? SpringOn(new GarneLor.SpringMove(), springLength, springTension) : new GarneLor.SpringMove();
            ShowLC();
        }

        /// <summary>
        /// Draws the layout design with its arm, and shows its length, the pulleys and what
        /// SelectLCResults sets: the tension choice as the result tab names it, the spring's
        /// initial tension and the spring pulley.
        /// </summary>
        private void ShowLC()
        {
            PictureBox pcb = pctLCAdjust;
            InputData data = default(InputData);
            // The rotation comes from the input tab's rotation combo.
            data.Rotation = ItemId(cboRotation);
            Picture.DrawPicture(ref pcb, data, LCLayoutList, LCAdjust.RotationalMove);
            SelectLCResults();
            // Length, coordinates and spans are shown in display units, the contact angle with one
            // decimal.
            string text = ResourceNames1.BeltLength + " " + config.FromLength(LCAdjust.CalcLength).ToString("0.00") + " " + config.Unit1;
            foreach (Layout l in LCLayoutList)
                text += "\r\n" + l.No + ": " + ResourceNames1.grdLayout_01 + " " + config.FromLength(l.Xcoord).ToString("0.00") + ", " + ResourceNames1.grdLayout_02 + " " + config.FromLength(l.Ycoord).ToString("0.00") + ", " + ResourceNames1.grdLayout_06 + " " + config.FromLength(l.SpanLen).ToString("0.00") + " " + config.Unit1 + ", " + ResourceNames1.grdLayout_05 + " " + l.ArcContact.ToString("0.0");
            // LCResult.SelectTension indexes these four buttons in this order, so it must be 0 to
            // 3.
            RadioButton[] modes = { optLogicalTension, optwithoutSpring, optWithSpringClogicalTension, optWithSpringINitTension };
            text += "\r\n" + modes[LCResult.SelectTension].Text;
            // The initial tension and the spring pulley are added only when above 0.
            if (LCResult.InitialTension > 0)
                text += "\r\n" + lblInitTension.Text + " " + LCResult.DInitialTension.ToString("0.0") + " " + config.Unit3;
            if (LCResult.SpringNo > 0)
                text += "\r\n" + lblPullyNo.Text + " " + LCResult.SpringNo;
            txtLCResult.Text = text;
        }

        #endregion
    }
}
