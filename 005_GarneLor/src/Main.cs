/*
 * Drives the timing-belt design window from master data through candidates to a moved layout. It
 * loads the belt master data, reads the input grids into an Input and lists candidates from
 * Recommend.MakeRecommend, then takes the chosen one into Adjust and Result. There the user moves
 * a pulley to reach a standard belt and sees widths, warnings and per-condition results. A
 * separate layout design tab works on the LC objects, and designs are opened and saved through
 * FileIO. RefreshLayout recomputes everything downstream after each change, and the filling flag
 * makes guarded handlers skip their work while code sets controls.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using ClassLibrary;
using GarneLor.My.Resources;
using Microsoft.VisualBasic;
using Message = ClassLibrary.Message;

namespace GarneLor
{
    /// <summary>
    /// The timing-belt tool's window. The objects of the open design are shared through the static
    /// fields below, which the other classes read as Main.X.
    /// </summary>
    public partial class Main : Form
    {
        /// <summary>
        /// OpenMaster creates these for a new design; btnCalculation_Click replaces Input,
        /// Calculate replaces Adjust, and OpenDesign replaces FileIO and Recommend.
        /// </summary>
        public static FileIO FileIO;
        public static Result Result;
        public static Adjust Adjust;
        public static Input Input;
        public static Input Inputc;
        public static ServiceFactor ServiceFactor;
        public static BeltClassList BeltList;
        public static TimingBelt TimingBelt;
        public static TimingBelt LCTimingBelt;
        public static Recommend Recommend;
        public static Recommend RecommendRead;
        public static Calc Calc;
        public static TGFact TGFact;
        public static PreparePrint PreparePrint;
        public static LCAdjust LCAdjust;
        public static LCInput LCInput;
        public static LCCalc LCCalc;

        /// <summary>
        /// One object per belt family, each created and added to BeltList by OpenMaster in this
        /// order.
        /// </summary>
        public static SuperTrque SuperTrque;
        public static Classical Classical;
        public static MegaTorqueU MegaTorqueU;
        public static MegaTorqueG MegaTorqueG;
        public static MegaTorqueG2 MegaTorqueG2;
        public static GigaTorqueGX GigaTorqueGX;
        public static MegaTorqueG2P MegaTorqueG2P;
        public static MegaTorqueG3 MegaTorqueG3;
        public static MegaTorqueEX MegaTorqueEX;
        public static MegaTorqueEP MegaTorqueEP;
        public static SuperTorqueGPlus SuperTorqueGPlus;

        /// <summary>Type, spec and profile choices of the master data.</summary>
        public BeltSelectC SelectBelts;

        /// <summary>
        /// Objects of the layout design and the two drawing helpers; unlike the statics they belong
        /// to this window.
        /// </summary>
        private LCRecommend LCRecommend;
        private LCResult LCResult;
        private readonly Picture Picture = new Picture();
        private readonly LCPicture LCPicture = new LCPicture();
        /// <summary>True while the controls are filled by code, so their events do nothing.</summary>
        private bool filling;

        public Main()
        {
            InitializeComponent();
        }

        #region "Open / return / exit"

        private void Main_Load(object sender, EventArgs e)
        {
            // The running window registers itself; a Main built elsewhere (frmServiceFactor's Return
            // key) is never shown and so never replaces it.
            My.MyProject.Forms.Main = this;
            // IsShow is set true on load and by the return button, false by the exit button,
            // before the window closes.
            config.BeltDesignConfig.IsShow = true;
            // A failed master load closes the window before InitControls, so no control is filled
            // from objects that were not created.
            if (!OpenMaster())
            {
                Close();
                return;
            }
            InitControls();
        }

        /// <summary>
        /// Loads the master data of the chosen area and creates the objects of a new design. A
        /// broken file has already shown its message when this returns false.
        /// </summary>
        private bool OpenMaster()
        {
            // The || chain stops at the first belt whose SpecName comes back empty: later families
            // are then neither created nor added, and their static fields keep whatever they held
            // before.
            BeltList = new BeltClassList();
            if (!AddBelt(SuperTrque = new SuperTrque()) || !AddBelt(Classical = new Classical())
                || !AddBelt(MegaTorqueU = new MegaTorqueU()) || !AddBelt(MegaTorqueG = new MegaTorqueG())
                || !AddBelt(MegaTorqueG2 = new MegaTorqueG2()) || !AddBelt(GigaTorqueGX = new GigaTorqueGX())
                || !AddBelt(MegaTorqueG2P = new MegaTorqueG2P()) || !AddBelt(MegaTorqueG3 = new MegaTorqueG3())
                || !AddBelt(MegaTorqueEX = new MegaTorqueEX()) || !AddBelt(MegaTorqueEP = new MegaTorqueEP())
                || !AddBelt(SuperTorqueGPlus = new SuperTorqueGPlus()))
            {
                return false;
            }
            // TGFact.Flg false also aborts the load.
            TGFact = new TGFact();
            if (!TGFact.Flg)
            {
                return false;
            }
            SelectBelts = new BeltSelectC();
            Calc = new Calc();
            // PowerUnit 1 matches index 0 of cboPowerUnit ("kW"); ReadInput stores index + 1 and
            // ShowInput shows PowerUnit - 1.
            Input = new Input(ref BeltList);
            Input.PowerUnit = 1;
            // Inputc, RecommendRead, TimingBelt and LCTimingBelt start null for a new design;
            // TimingBelt is set once a candidate is chosen.
            Inputc = null;
            Recommend = new Recommend();
            Recommend.AllReset();
            RecommendRead = null;
            Adjust = new Adjust();
            Result = new Result();
            ServiceFactor = new ServiceFactor();
            FileIO = new FileIO();
            PreparePrint = new PreparePrint();
            TimingBelt = null;
            LCInput = new LCInput(ref BeltList);
            LCCalc = new LCCalc();
            LCAdjust = new LCAdjust();
            LCRecommend = new LCRecommend();
            LCResult = new LCResult();
            LCTimingBelt = null;
            return true;
        }

        /// <summary>
        /// The belt is boxed into an object because AddList takes it by ref; it is added even when
        /// its SpecName is empty, and that empty name is what reports the failure.
        /// </summary>
        private static bool AddBelt(TimingBelt belt)
        {
            object o = belt;
            BeltList.AddList(ref o);
            return belt.SpecName != "";
        }

        private void InitControls()
        {
            // filling stays true while captions and lists are set, so handlers guarded by it do
            // nothing; it is cleared before ShowInput, which raises it again itself.
            filling = true;
            Text = ResourceNames1.Main_Title;
            tabInput.Text = ResourceNames1.tabInput;
            tabRecommend.Text = ResourceNames1.tabRecommend;
            tabLayout.Text = ResourceNames1.tabLayout;
            tabResult.Text = ResourceNames1.tabResult;
            tabLayoutDesign.Text = ResourceNames1.tabLayoutDesign;
            btnOpen.Text = ResourceNames1.btnOpen;
            btnSave.Text = ResourceNames1.btnSave;
            btnReturn.Text = ResourceNames1.btnReturn;
            btnExit.Text = ResourceNames1.btnExit;
            lblType.Text = ResourceNames1.lblType;
            lblSpec.Text = ResourceNames1.DataGridView3_1;
            lblProfile.Text = ResourceNames1.DataGridView3_2;
            lblRotation.Text = ResourceNames1.lblRotation;
            lblPulleyInput.Text = ResourceNames1.lblPulleyInput;
            lblPulleyCount.Text = ResourceNames1.lblPulleyCount;
            lblPowerUnit.Text = ResourceNames1.lblPowerUnit;
            lblCondCount.Text = ResourceNames1.lblCondCount;
            btnServiceFactor.Text = ResourceNames1.DataGridView3_6;
            btnCalculation.Text = ResourceNames1.btnCalculation_1;
            btnSelect.Text = ResourceNames1.btnSelect;
            lblStdBelt.Text = ResourceNames1.lblStdBelt;
            lblMovePulley.Text = ResourceNames1.lblMovePulley;
            optLinear.Text = ResourceNames1.optLinear;
            optRotational.Text = ResourceNames1.optRotational;
            chkSpring.Text = ResourceNames1.chkSpring;
            btnAdjust.Text = ResourceNames1.btnAdjust;
            btnGoToResult.Text = ResourceNames1.tabResult;
            btnLCCalc.Text = btnCalculation.Text;
            optActual.Text = ResourceNames1.InputMode_Actual;
            optMotor.Text = ResourceNames1.InputMode_Motor;
            // These tooltip texts double as field names: TextValue passes a box's tooltip as the
            // item of its messages, and SetSpring does the same for the spring length.
            toolTip.SetToolTip(pctAdjust, ResourceNames1.Layout_ToolTip_01);
            toolTip.SetToolTip(txtDirection, ResourceNames1.Layout_ToolTip_02);
            toolTip.SetToolTip(txtArmX, ResourceNames1.Layout_ToolTip_03 + " (" + config.Unit1 + ")");
            toolTip.SetToolTip(txtArmY, ResourceNames1.Layout_ToolTip_04 + " (" + config.Unit1 + ")");
            toolTip.SetToolTip(txtSpringLength, ResourceNames1.Layout_ToolTip_05 + " (" + config.Unit1 + ")");
            toolTip.SetToolTip(txtSpringTension, ResourceNames1.Layout_ToolTip_06 + " (" + config.Unit3 + ")");
            openFileDialog.Title = ResourceNames1.FileOpenDialogTitle;
            openFileDialog.Filter = ResourceNames1.FileSaveDialogFilter;
            saveFileDialog.Title = ResourceNames1.FileSaveDialogTitle;
            saveFileDialog.Filter = ResourceNames1.FileSaveDialogFilter;

            cboType.Items.Clear();
            cboType.Items.Add(ResourceNames1.cboType_1);
            cboType.Items.Add(ResourceNames1.cboType_2);
            cboRotation.Items.Clear();
            cboRotation.Items.Add(ResourceNames1.cboRotation_1);
            cboRotation.Items.Add(ResourceNames1.cboRotation_2);
            cboArmRotation.Items.Clear();
            cboArmRotation.Items.Add(ResourceNames1.cboRotation_1);
            cboArmRotation.Items.Add(ResourceNames1.cboRotation_2);
            cboArmRotation.SelectedIndex = 0;
            cboPulleyInput.Items.Clear();
            cboPulleyInput.Items.Add(ResourceNames1.cboPulleyInput_1);
            cboPulleyInput.Items.Add(ResourceNames1.cboPulleyInput_2);
            cboPowerUnit.Items.Clear();
            // The order matters: PowerUnit is index + 1, so "W" is unit 2 and "lb-ft" unit 8.
            cboPowerUnit.Items.AddRange(new object[] { "kW", "W", "HP", "PS", "Nm", "Ncm", "lb-in", "lb-ft" });

            InitLayoutGrid(grdLayout);
            InitLayoutGrid(grdLCLayout);
            InitRecommendGrid();
            // Both layout grids and the candidate grid are built before ShowInput fills them.
            filling = false;
            ShowInput();
            // Selecting the first spec inside FillLCSpecs raises cboLCSpec_SelectedIndexChanged,
            // which fills the layout design's profiles.
            FillLCSpecs();
            // The layout design's move takes the captions of the layout tab's move.
            lblLCMove.Text = lblMovePulley.Text;
            optLCLinear.Text = optLinear.Text;
            optLCRotational.Text = optRotational.Text;
            btnLCAdjust.Text = btnAdjust.Text;
            toolTip.SetToolTip(cboLCPulleyInput, lblPulleyInput.Text);
            toolTip.SetToolTip(cboLCStdBelt, lblStdBelt.Text);
            toolTip.SetToolTip(txtLCDirection, toolTip.GetToolTip(txtDirection));
            toolTip.SetToolTip(txtLCArmX, toolTip.GetToolTip(txtArmX));
            toolTip.SetToolTip(txtLCArmY, toolTip.GetToolTip(txtArmY));
            cboLCPulleyInput.Items.AddRange(new object[] { ResourceNames1.cboPulleyInput_1, ResourceNames1.cboPulleyInput_2 });
            cboLCPulleyInput.SelectedIndex = 0;
            cboLCArmRotation.Items.AddRange(new object[] { ResourceNames1.cboRotation_1, ResourceNames1.cboRotation_2 });
            cboLCArmRotation.SelectedIndex = 0;
            // Called directly so the layout design grid gets rows for the counter's starting
            // value.
            nudLCPulleyCount_ValueChanged(null, EventArgs.Empty);
        }

        /// <summary>
        /// Both buttons only set IsShow and close; Main_FormClosing then drops the registration.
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

        /// <summary>
        /// Only the registered window clears the registration, so closing a Main that was never
        /// shown leaves the running one in place.
        /// </summary>
        private void Main_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (ReferenceEquals(My.MyProject.Forms.Main, this))
            {
                My.MyProject.Forms.Main = null;
            }
        }

        #endregion

        #region "Input"

        /// <summary>Shows Main.Input in the input tab.</summary>
        private void ShowInput()
        {
            // filling is raised around each group of controls; it is raised again after FillSpecs
            // because FillSpecs clears it on return.
            filling = true;
            cboType.SelectedIndex = Input.TypeID;
            filling = false;
            FillSpecs(Input.TypeID, Input.SpecID, Input.ProfileID);
            filling = true;
            cboRotation.SelectedIndex = Input.Rotation == 1 ? 1 : 0;
            // Diameter input (index 1) is chosen when some layout has no teeth, no outside value
            // and a positive pitch, which is how ReadLayouts stores a diameter.
            cboPulleyInput.SelectedIndex = Input.GetLayoutList().Exists(l => l.Teeth == 0 && l.OutSide == 0 && l.Pitch > 0) ? 1 : 0;
            // Math.Max keeps the index at 0 for a PowerUnit of 0.
            cboPowerUnit.SelectedIndex = Math.Max(0, Input.PowerUnit - 1);
            optMotor.Checked = Input.InputMode == 1;
            optActual.Checked = !optMotor.Checked;
            // A design without layouts or drives still shows 2 pulleys and 1 condition.
            int pulleys = Math.Max(2, Input.GetLayoutCount());
            int conds = Math.Max(1, Input.GetDriveCount());
            // The counters are set while filling is true, so their handlers do not resize the
            // grids; SetRows and SetTransmissionGrid are then called with the same counts.
            nudPulleyCount.Value = pulleys;
            nudCondCount.Value = conds;
            SetRows(grdLayout, pulleys);
            // Layout i goes to grid row i - 1; InOut 1 shows the grdLayout_9 text, anything else
            // grdLayout_8.
            for (int i = 1; i <= Input.GetLayoutCount(); i++)
            {
                Layout l = Input.GetLayout(i);
                DataGridViewRow row = grdLayout.Rows[i - 1];
                row.Cells[1].Value = l.Xcoord.ToString();
                row.Cells[2].Value = l.Ycoord.ToString();
                row.Cells[3].Value = l.InOut == 1 ? ResourceNames1.grdLayout_9 : ResourceNames1.grdLayout_8;
                row.Cells[4].Value = PulleyValue(l);
            }
            SetTransmissionGrid(pulleys, conds);
            for (int c = 1; c <= Input.GetDriveCount(); c++)
            {
                Drive d = Input.GetDrive(c);
                // Condition c sits in column 2 + c with its rpm in row 0; the power of pulley i
                // goes to row i from list index i - 1, and entries beyond the pulley count are not
                // shown.
                grdTransmission.Rows[0].Cells[2 + c].Value = d.Rpm.ToString();
                for (int i = 1; i <= d.TransPowerList.Count && i <= pulleys; i++)
                {
                    grdTransmission.Rows[i].Cells[2 + c].Value = d.TransPowerList[i - 1].ToString();
                }
            }
            for (int i = 1; i <= pulleys; i++)
            {
                grdTransmission.Rows[i].Cells[1].Value = Input.GetLoadChk(i) == 1;
            }
            // "##0.0" gives one decimal, e.g. 12.34 shows "12.3"; a total of 0 or less leaves the
            // label empty.
            lblServiceFactor.Text = ServiceFactor.TotalSF > 0 ? ServiceFactor.TotalSF.ToString("##0.0") : "";
            filling = false;
            // Read-only states are applied after filling is cleared, for the input mode just
            // shown.
            SetTransmissionReadOnly();
        }

        /// <summary>
        /// Teeth win when positive; otherwise an outside pulley (InOut 1) shows its outside value
        /// and any other pulley its pitch. Example: Teeth 0, InOut 1, OutSide 80 gives "80".
        /// </summary>
        private static string PulleyValue(Layout l)
        {
            if (l.Teeth > 0)
            {
                return l.Teeth.ToString();
            }
            return (l.InOut == 1 ? l.OutSide : l.Pitch).ToString();
        }

        /// <summary>
        /// A type change lists the new type's specs with spec and profile id 0 asked for.
        /// </summary>
        private void cboType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!filling)
            {
                FillSpecs(cboType.SelectedIndex, 0, 0);
            }
        }

        /// <summary>Spec choices of the drive type (BeltSelectC.TypeSelect), "not specified" first.</summary>
        private void FillSpecs(int typeID, int specID, int profileID)
        {
            filling = true;
            cboSpec.Items.Clear();
            cboSpec.Items.Add(new CmbItem(0, ResourceNames1.cboSpec_0));
            int select = 0;
            foreach (BeltSelect s in SelectBelts.TypeSelect(typeID))
            {
                // A spec already listed (same Spec_Id) is skipped, so each spec appears once; the
                // entry whose SpecID equals specID becomes selected, otherwise the placeholder at
                // index 0 stays.
                if (FindItem(cboSpec, s.Spec_Id) < 0)
                {
                    cboSpec.Items.Add(new CmbItem(s.Spec_Id, s.Spec_Name));
                    if (s.SpecID == specID)
                    {
                        select = cboSpec.Items.Count - 1;
                    }
                }
            }
            // filling is still true here, so setting the index does not run
            // cboSpec_SelectedIndexChanged; FillProfiles is called explicitly afterwards.
            cboSpec.SelectedIndex = select;
            filling = false;
            FillProfiles(profileID);
        }

        private void cboSpec_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!filling)
            {
                FillProfiles(0);
            }
        }

        /// <summary>Profile choices of the spec (BeltSelectC.SpecSelect), "not specified" first.</summary>
        private void FillProfiles(int profileID)
        {
            filling = true;
            cboProfile.Items.Clear();
            cboProfile.Items.Add(new CmbItem(0, ResourceNames1.cboProfile_0));
            int select = 0;
            // Id 0 is the placeholder, so only the profile placeholder is offered when no spec is
            // chosen.
            int specId = ((CmbItem)cboSpec.SelectedItem).Id;
            if (specId != 0)
            {
                foreach (BeltSelect s in SelectBelts.SpecSelect(specId))
                {
                    cboProfile.Items.Add(new CmbItem(s.Profile_Id, s.Profile_Name));
                    if (s.ProfileID == profileID)
                    {
                        select = cboProfile.Items.Count - 1;
                    }
                }
            }
            cboProfile.SelectedIndex = select;
            filling = false;
        }

        /// <summary>
        /// Linear search by Id; -1 means the id is not listed. Every item must be a CmbItem or the
        /// cast throws.
        /// </summary>
        private static int FindItem(ComboBox cbo, int id)
        {
            for (int i = 0; i < cbo.Items.Count; i++)
            {
                if (((CmbItem)cbo.Items[i]).Id == id)
                {
                    return i;
                }
            }
            return -1;
        }

        private void InitLayoutGrid(DataGridView grd)
        {
            // The same builder serves both layout grids; reference equality with grdLCLayout only
            // picks the header texts.
            bool lc = grd == grdLCLayout;
            grd.Columns.Clear();
            grd.Columns.Add("No", lc ? ResourceNames1.grdLCLayout_0 : ResourceNames1.grdLayout_0);
            grd.Columns.Add("X", (lc ? ResourceNames1.grdLCLayout_01 : ResourceNames1.grdLayout_01) + "\r\n" + config.Unit1);
            grd.Columns.Add("Y", (lc ? ResourceNames1.grdLCLayout_02 : ResourceNames1.grdLayout_02) + "\r\n" + config.Unit1);
            DataGridViewComboBoxColumn inout = new DataGridViewComboBoxColumn { Name = "InOut", HeaderText = lc ? ResourceNames1.grdLCLayout_1 : ResourceNames1.grdLayout_1 };
            // Both grids use the grdLayout_8 and grdLayout_9 texts, which ShowInput writes and
            // ReadLayouts compares against.
            inout.Items.Add(ResourceNames1.grdLayout_8);
            inout.Items.Add(ResourceNames1.grdLayout_9);
            grd.Columns.Add(inout);
            grd.Columns.Add("Value", lc ? ResourceNames1.grdLCLayout_2 : ResourceNames1.grdLayout_2);
            grd.Columns[0].ReadOnly = true;
            foreach (DataGridViewColumn c in grd.Columns)
            {
                c.SortMode = DataGridViewColumnSortMode.NotSortable;
            }
        }

        /// <summary>
        /// Adds numbered rows with the grdLayout_8 default or removes rows from the end; rows that
        /// remain keep their values. From 3 to 5 adds rows "4" and "5"; from 5 to 2 removes rows 5,
        /// 4 and 3.
        /// </summary>
        private static void SetRows(DataGridView grd, int count)
        {
            while (grd.Rows.Count < count)
            {
                int i = grd.Rows.Add();
                grd.Rows[i].Cells[0].Value = (i + 1).ToString();
                grd.Rows[i].Cells[3].Value = ResourceNames1.grdLayout_8;
            }
            while (grd.Rows.Count > count)
            {
                grd.Rows.RemoveAt(grd.Rows.Count - 1);
            }
        }

        /// <summary>
        /// Index 1 switches column 4's header to the diameter text with its unit; this handler is
        /// not guarded by filling.
        /// </summary>
        private void cboPulleyInput_SelectedIndexChanged(object sender, EventArgs e)
        {
            grdLayout.Columns[4].HeaderText = cboPulleyInput.SelectedIndex == 1
                ? ResourceNames1.grdLayout_3 + "\r\n" + config.Unit1 : ResourceNames1.grdLayout_2;
        }

        /// <summary>
        /// A pulley count change resizes both grids; a condition count change only the transmission
        /// grid.
        /// </summary>
        private void nudPulleyCount_ValueChanged(object sender, EventArgs e)
        {
            if (!filling)
            {
                SetRows(grdLayout, (int)nudPulleyCount.Value);
                SetTransmissionGrid((int)nudPulleyCount.Value, (int)nudCondCount.Value);
            }
        }

        private void nudCondCount_ValueChanged(object sender, EventArgs e)
        {
            if (!filling)
            {
                SetTransmissionGrid((int)nudPulleyCount.Value, (int)nudCondCount.Value);
            }
        }

        /// <summary>
        /// The unit column of every pulley row follows the chosen power unit; row 0 keeps "rpm".
        /// </summary>
        private void cboPowerUnit_SelectedIndexChanged(object sender, EventArgs e)
        {
            for (int i = 1; i < grdTransmission.Rows.Count; i++)
            {
                grdTransmission.Rows[i].Cells[2].Value = cboPowerUnit.Text;
            }
        }

        private void optInputMode_CheckedChanged(object sender, EventArgs e)
        {
            if (!filling)
            {
                SetTransmissionReadOnly();
            }
        }

        /// <summary>
        /// Drive-condition grid: row 0 holds each condition's rpm, row i the power of pulley i; column
        /// 1 flags the loaded pulleys, columns 3.. are the conditions.
        /// </summary>
        private void SetTransmissionGrid(int pulleys, int conds)
        {
            DataGridView grd = grdTransmission;
            // Columns are rebuilt, and all rows with their values dropped, only when the condition
            // count changes; a pulley count change keeps the typed values.
            if (grd.Columns.Count != conds + 3)
            {
                grd.Columns.Clear();
                grd.Columns.Add("No", ResourceNames1.grdTransmission_06);
                grd.Columns.Add(new DataGridViewCheckBoxColumn { Name = "Load", HeaderText = ResourceNames1.grdTransmission_02 });
                grd.Columns.Add("Unit", "");
                for (int c = 1; c <= conds; c++)
                {
                    grd.Columns.Add("Cond" + c, ResourceNames1.DataGridView6_00 + " " + c);
                }
                foreach (DataGridViewColumn c in grd.Columns)
                {
                    c.SortMode = DataGridViewColumnSortMode.NotSortable;
                }
                grd.Rows.Clear();
            }
            // One row per pulley plus the rpm row and one spare: 3 pulleys give 5 rows, indices 0
            // to 4.
            while (grd.Rows.Count < pulleys + 2)
            {
                grd.Rows.Add();
            }
            while (grd.Rows.Count > pulleys + 2)
            {
                grd.Rows.RemoveAt(grd.Rows.Count - 1);
            }
            // The spare last row is hidden: for 3 pulleys, row 4 of rows 0 to 4.
            foreach (DataGridViewRow r in grd.Rows)
            {
                r.Visible = r.Index <= pulleys;
            }
            grd.Rows[0].Cells[0].Value = ResourceNames1.grdTransmission_01;
            grd.Rows[0].Cells[2].Value = "rpm";
            // The rpm row has no load flag.
            grd.Rows[0].Cells[1].ReadOnly = true;
            for (int i = 1; i <= pulleys; i++)
            {
                grd.Rows[i].Cells[0].Value = ResourceNames1.grdTransmission_1 + i;
                grd.Rows[i].Cells[2].Value = cboPowerUnit.Text;
            }
            grdTransmission.GridMaxRows = grd.Rows.Count;
            grd.Columns[0].ReadOnly = true;
            grd.Columns[2].ReadOnly = true;
            SetTransmissionReadOnly();
        }

        /// <summary>
        /// Actual load: the driver's power is the sum of the others (Input.CalcData). Motor: only the
        /// driver's power is typed, the load flags pick the loaded pulleys.
        /// </summary>
        private void SetTransmissionReadOnly()
        {
            DataGridView grd = grdTransmission;
            // Row 0, the rpm row, stays editable; each pulley row's load flag is read-only in
            // actual mode.
            for (int i = 1; i < grd.Rows.Count; i++)
            {
                grd.Rows[i].Cells[1].ReadOnly = optActual.Checked;
                for (int c = 3; c < grd.Columns.Count; c++)
                {
                    // Actual mode locks row 1, the driver; motor mode locks every row except row
                    // 1. Locked cells get the Control background.
                    bool ro = optActual.Checked ? i == 1 : i != 1;
                    grd.Rows[i].Cells[c].ReadOnly = ro;
                    grd.Rows[i].Cells[c].Style.BackColor = ro ? SystemColors.Control : SystemColors.Window;
                }
            }
        }

        /// <summary>
        /// Builds an Input from the typed values. An empty or invalid cell shows its message, is
        /// marked red and gives null.
        /// </summary>
        private Input ReadInput()
        {
            // A new Input is built and Main.Input is left as it is, so a failed read changes no
            // design data; ExceptSF and GxSF are carried over from the current Input.
            Input input = new Input(ref BeltList);
            input.TypeID = cboType.SelectedIndex;
            input.SpecID = SelectBelts.SpecID(((CmbItem)cboSpec.SelectedItem).Id);
            input.ProfileID = SelectBelts.ProfileID(((CmbItem)cboProfile.SelectedItem).Id);
            input.Rotation = cboRotation.SelectedIndex;
            input.ExceptSF = Input.ExceptSF;
            input.GxSF = Input.GxSF;
            input.PowerUnit = cboPowerUnit.SelectedIndex + 1;
            input.InputMode = optMotor.Checked ? 1 : 0;
            // Red marks of the last attempt are cleared first, so only the new bad cell shows red.
            ClearMarks(grdLayout);
            ClearMarks(grdTransmission);

            if (!ReadLayouts(grdLayout, input, cboPulleyInput.SelectedIndex == 1))
            {
                return null;
            }

            DataGridView grd = grdTransmission;
            // Column 3 is condition 1 and column 4 condition 2, hence Cond = c - 2.
            for (int c = 3; c < grd.Columns.Count; c++)
            {
                double rpm;
                // The rpm must pass mode 1 and be above 0.
                if (!CellValue(grd, 0, c, 1, out rpm) || !Positive(grd, 0, c, rpm))
                {
                    return null;
                }
                input.AddDrive(new Drive { Cond = c - 2, Rpm = (float)rpm });
                // Rows 1 to the pulley count; the hidden spare row is left out.
                for (int i = 1; i < grd.Rows.Count - 1; i++)
                {
                    double power = 0;
                    // Read-only cells are not read and add a power of 0, so in actual mode the
                    // driver's power arrives here as 0.
                    if (!grd.Rows[i].Cells[c].ReadOnly && !CellValue(grd, i, c, 1, out power))
                    {
                        return null;
                    }
                    input.AddTransPower(power, c - 2);
                }
            }
            // Actual mode flags every pulley as loaded; motor mode takes the checkbox, where a
            // cell that was never set counts as false.
            for (int i = 1; i < grd.Rows.Count - 1; i++)
            {
                bool load = optActual.Checked || Convert.ToBoolean(grd.Rows[i].Cells[1].Value ?? false);
                input.AddLoadList(new Load { No = i, LoadChk = load ? 1 : 0 });
            }
            return input;
        }

        /// <summary>Reads the layout grid into AddLayout: X, Y, inside/outside and teeth or diameter.</summary>
        private bool ReadLayouts(DataGridView grd, Input input, bool diameter)
        {
            // Every row is read in order and numbered from 1; the first bad cell stops the read.
            for (int i = 0; i < grd.Rows.Count; i++)
            {
                double x, y, v;
                // X and Y accept any sign (mode 0) and must also pass Check.chkCoordinates.
                if (!CellValue(grd, i, 1, 0, out x) || !CellValue(grd, i, 2, 0, out y)
                    || !Coordinate(grd, i, 1, x) || !Coordinate(grd, i, 2, y))
                {
                    return false;
                }
                Layout l = new Layout { No = i + 1, Xcoord = x, Ycoord = y };
                l.InOut = Convert.ToString(grd.Rows[i].Cells[3].Value) == ResourceNames1.grdLayout_9 ? 1 : 0;
                // Only type 0 stores an outside value; for other types an outside row is read as
                // teeth or a diameter.
                bool outside = l.InOut == 1 && input.TypeID == 0;
                // Outside values and diameters use mode 1, teeth mode 2, and the value must be
                // above 0. Example: type 0, an outside row and diameter input store the value in
                // OutSide, not Pitch.
                if (!CellValue(grd, i, 4, diameter || outside ? 1 : 2, out v) || !Positive(grd, i, 4, v))
                {
                    return false;
                }
                if (outside)
                {
                    l.OutSide = v;
                }
                else if (diameter)
                {
                    l.Pitch = v;
                }
                else
                {
                    l.Teeth = v;
                }
                input.AddLayout(l);
            }
            return true;
        }

        /// <summary>Check.IsNum on a cell (f: 0 signed, 1 positive, 2 positive integer).</summary>
        private static bool CellValue(DataGridView grd, int row, int col, int f, out double value)
        {
            // The text is trimmed first: "  " counts as empty (MSG_011), and "1a" fails the mode
            // check (MSG_012).
            value = 0;
            string s = Convert.ToString(grd.Rows[row].Cells[col].Value).Trim();
            if (s == "")
            {
                return CellError(grd, row, col, ResourceMessage.MSG_011);
            }
            if (!Check.IsNum(s, f))
            {
                return CellError(grd, row, col, ResourceMessage.MSG_012);
            }
            value = Utils.ToDouble(s);
            return true;
        }

        /// <summary>
        /// Zero or a negative value gives MSG_012.
        /// </summary>
        private static bool Positive(DataGridView grd, int row, int col, double value)
        {
            return value > 0 || CellError(grd, row, col, ResourceMessage.MSG_012);
        }

        private static bool Coordinate(DataGridView grd, int row, int col, double value)
        {
            return Check.chkCoordinates(value) || CellError(grd, row, col, ResourceMessage.MSG_012);
        }

        /// <summary>
        /// Always returns false, so callers can return it directly or chain it with ||. The item
        /// reads "&lt;header&gt; (&lt;row label&gt;)": the header with its line break turned into a
        /// space, then the label from column 0.
        /// </summary>
        private static bool CellError(DataGridView grd, int row, int col, string message)
        {
            DataGridViewCell cell = grd.Rows[row].Cells[col];
            string item = grd.Columns[col].HeaderText.Replace("\r\n", " ") + " (" + Convert.ToString(grd.Rows[row].Cells[0].Value) + ")";
            cell.Style.BackColor = Color.Red;
            Message.MeaageShow(ref message, ref item);
            // The current cell moves to the bad cell.
            grd.CurrentCell = cell;
            return false;
        }

        private static void ClearMarks(DataGridView grd)
        {
            foreach (DataGridViewRow r in grd.Rows)
            {
                foreach (DataGridViewCell c in r.Cells)
                {
                    // Only red cells are reset, so the Control background of locked cells stays.
                    if (c.Style.BackColor == Color.Red)
                    {
                        c.Style.BackColor = SystemColors.Window;
                    }
                }
            }
        }

        /// <summary>
        /// The spec of the current choice is written into Input before the dialog opens; the label
        /// is refreshed from ServiceFactor.TotalSF once it closes.
        /// </summary>
        private void btnServiceFactor_Click(object sender, EventArgs e)
        {
            Input.SpecID = SelectBelts.SpecID(((CmbItem)cboSpec.SelectedItem).Id);
            using (frmServiceFactor f = new frmServiceFactor())
            {
                f.ShowDialog(this);
            }
            lblServiceFactor.Text = ServiceFactor.TotalSF > 0 ? ServiceFactor.TotalSF.ToString("##0.0") : "";
        }

        private void btnCalculation_Click(object sender, EventArgs e)
        {
            Input input = ReadInput();
            if (input == null)
            {
                return;
            }
            // Main.Input is replaced only by a complete read.
            Input = input;
            Calculate();
        }

        /// <summary>Input.CalcData and Recommend.MakeRecommend on Main.Input; shows the candidates.</summary>
        private void Calculate()
        {
            // The candidate list and Adjust are reset first, so a failed recommendation leaves
            // nothing of an earlier candidate.
            Recommend.AllReset();
            Adjust = new Adjust();
            try
            {
                Recommend.MakeRecommend(Input);
            }
            catch (NoAvailableBeltFixedException ex)
            {
                // Both exceptions show a message and the emptied or partial list, and stay on the
                // input tab.
                string msg = Convert.ToString(ex.ErrMsg);
                Message.MeaageShow(ref msg);
                ShowRecommend();
                return;
            }
            catch (NoAvailableBeltException)
            {
                string msg = ResourceMessage.MSG_010;
                Message.MeaageShow(ref msg);
                ShowRecommend();
                return;
            }
            // The widths shown are recalculated per candidate (ReCalcWidth writes them to Main.Recommend
            // while chkRecommendBelt walks a copy of the list).
            Recommend.chkRecommendBelt(DeepCopyHelper.DeepCopy(Recommend), Adjust);
            // A fresh Adjust again after the width check, so nothing that check left in Adjust
            // carries over to the next candidate choice.
            Adjust = new Adjust();
            // The button caption changes once a calculation has succeeded.
            btnCalculation.Text = ResourceNames1.btnCalculation_2;
            ShowRecommend();
            tabCtrl.SelectedIndex = ClsConst.TABIDX_TG.RCMMND;
        }

        #endregion

        #region "Recommend"

        /// <summary>
        /// Column 0 holds the candidate's 1-based number, which SelectCandidate,
        /// grdRecommend_VisibleChanged and the comparer's ties read; Programmatic sort mode leaves
        /// header clicks to grdRecommend_ColumnHeaderMouseClick.
        /// </summary>
        private void InitRecommendGrid()
        {
            DataGridView grd = grdRecommend;
            grd.Columns.Clear();
            grd.Columns.Add("No", ResourceNames1.DataGridView3_0);
            grd.Columns.Add("Spec", ResourceNames1.DataGridView3_1);
            grd.Columns.Add("Profile", ResourceNames1.DataGridView3_2);
            grd.Columns.Add("Width", ResourceNames1.DataGridView3_3 + "\r\n" + config.Unit1);
            grd.Columns.Add("CalcWidth", ResourceNames1.DataGridView3_32 + "\r\n" + config.Unit1);
            grd.Columns.Add("Length", ResourceNames1.DataGridView3_4 + "\r\n" + config.Unit1);
            grd.Columns.Add("Teeth", ResourceNames1.DataGridView3_5);
            grd.Columns.Add("SF", ResourceNames1.DataGridView3_6);
            grd.Columns.Add("Speed", ResourceNames1.DataGridView3_7 + "\r\n" + config.Unit4);
            grd.Columns.Add("Pitch", ResourceNames1.DataGridView3_8 + "\r\n" + config.Unit1);
            grd.Columns.Add("Drive", ResourceNames1.DataGridView3_9 + "\r\n" + config.Unit1);
            foreach (DataGridViewColumn c in grd.Columns)
            {
                c.SortMode = DataGridViewColumnSortMode.Programmatic;
            }
        }

        private void ShowRecommend()
        {
            grdRecommend.Rows.Clear();
            for (int i = 0; i < Recommend.GetCount(); i++)
            {
                // Lengths, widths and velocity go through config into display units; the
                // recommended width shows one decimal, the calculated width two, the pitch three.
                BeltRecommend r = Recommend.GetRecommend(i);
                grdRecommend.Rows.Add((i + 1).ToString(), r.SpecName, r.ProfileName,
                    config.FromLength(r.RecommendWidthRslt).ToString("0.0"), config.FromLength(r.CalcWidthRslt).ToString("0.00"),
                    config.FromLength(r.BeltLength).ToString("0.00"), r.CalcTeeth.ToString("0.0"), r.ServiceFactor.ToString("0.0"),
                    config.FromVelocity(r.MaxVelocity).ToString("0.00"), config.FromLength(r.Pitch).ToString("0.000"),
                    config.FromLength(r.DrivePully).ToString("0.00"));
            }
            // A sorted grid stays sorted.
            if (grdRecommend.Tag is int col)
            {
                // grdRecommend.Tag holds the sorted column's index and that column's Tag its
                // SortOrder, both set by GridSortMart.
                grdRecommend.Sort(new RowComparer(grdRecommend.Columns[col], (SortOrder)grdRecommend.Columns[col].Tag));
            }
            // Called directly to make the chosen candidate current after the rows were rebuilt.
            grdRecommend_VisibleChanged(null, EventArgs.Empty);
        }

        /// <summary>
        /// The chosen candidate's row is the current one, also when the grid is first shown (Mono
        /// then makes the first row current).
        /// </summary>
        private void grdRecommend_VisibleChanged(object sender, EventArgs e)
        {
            foreach (DataGridViewRow row in grdRecommend.Rows)
            {
                // Rows are matched by number, not position, so a sorted grid still finds candidate
                // RecommendID + 1; a RecommendID of -1 matches no row.
                if (Convert.ToString(row.Cells[0].Value) == (Recommend.RecommendID + 1).ToString())
                {
                    grdRecommend.CurrentCell = row.Cells[0];
                }
            }
        }

        /// <summary>
        /// A header click sorts by that column: a new column ascending, the same column toggled.
        /// </summary>
        private void grdRecommend_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            DataGridView grd = grdRecommend;
            SortOrder order = SortOrder.Ascending;
            // Example: a first click on column 3 sorts ascending, a second descending, a third
            // ascending again, because only a stored Ascending toggles. Equals compares the boxed
            // indexes by value.
            if (Equals(grd.Tag, e.ColumnIndex) && Equals(grd.Columns[e.ColumnIndex].Tag, SortOrder.Ascending))
            {
                order = SortOrder.Descending;
            }
            GridSortMart(grd, e.ColumnIndex, order);
            grd.Sort(new RowComparer(grd.Columns[e.ColumnIndex], order));
        }

        /// <summary>
        /// Marks the sorted column: its header shows the sort glyph, its Tag holds the order and the
        /// grid's Tag holds its index; the other columns lose their glyph.
        /// </summary>
        public static void GridSortMart(DataGridView grd, int colIdx, SortOrder order)
        {
            // Every column loses its glyph and Tag first, so only one column carries a sort mark.
            foreach (DataGridViewColumn col in grd.Columns)
            {
                col.HeaderCell.SortGlyphDirection = SortOrder.None;
                col.Tag = null;
            }
            grd.Columns[colIdx].HeaderCell.SortGlyphDirection = order;
            grd.Columns[colIdx].Tag = order;
            grd.Tag = colIdx;
        }

        /// <summary>Numeric cells compare by value, others as text; ties keep the candidate order.</summary>
        private class RowComparer : System.Collections.IComparer
        {
            /// <summary>
            /// column is fixed at construction; modifier is -1 for Descending and 1 otherwise.
            /// </summary>
            private readonly int column;
            private readonly int modifier;

            public RowComparer(DataGridViewColumn sortCol, SortOrder order)
            {
                column = sortCol.Index;
                modifier = order == SortOrder.Descending ? -1 : 1;
            }

            public int Compare(object x, object y)
            {
                DataGridViewRow r1 = (DataGridViewRow)x, r2 = (DataGridViewRow)y;
                string a = Convert.ToString(r1.Cells[column].Value), b = Convert.ToString(r2.Cells[column].Value);
                // When both cells are numeric they compare as numbers, so "9" sorts before "10";
                // otherwise as ordinal text, so an empty cell sorts before "5".
                int result = Information.IsNumeric(a) && Information.IsNumeric(b)
                    ? Utils.ToDouble(a).CompareTo(Utils.ToDouble(b)) : string.CompareOrdinal(a, b);
                // Ties order by candidate number ascending and are not flipped by modifier, so
                // tied rows keep the candidate order in both directions.
                if (result == 0)
                {
                    return Utils.ToInt(Convert.ToString(r1.Cells[0].Value)).CompareTo(Utils.ToInt(Convert.ToString(r2.Cells[0].Value)));
                }
                return result * modifier;
            }
        }

        /// <summary>
        /// RowIndex is -1 for a double click on the header, which is ignored.
        /// </summary>
        private void grdRecommend_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex >= 0)
            {
                SelectCandidate(e.RowIndex);
            }
        }

        /// <summary>
        /// No current row, as in an empty grid, does nothing.
        /// </summary>
        private void btnSelect_Click(object sender, EventArgs e)
        {
            if (grdRecommend.CurrentRow != null)
            {
                SelectCandidate(grdRecommend.CurrentRow.Index);
            }
        }

        /// <summary>Chooses the candidate shown in a grid row and moves to the layout tab.</summary>
        private void SelectCandidate(int row)
        {
            // The candidate number comes from column 0, not the row index, because the grid may be
            // sorted.
            Recommend.RecommendID = Utils.ToInt(Convert.ToString(grdRecommend.Rows[row].Cells[0].Value)) - 1;
            Adjust.RecommendID = -1;
            SelectAdjust();
            tabCtrl.SelectedIndex = ClsConst.TABIDX_TG.LAYOUT;
        }

        #endregion

        #region "Layout / adjust"

        /// <summary>
        /// Takes the chosen candidate (Recommend.RecommendID) into Adjust and Result: layouts, the
        /// standard belts and target teeth, the move settings; then draws it and works out the result.
        /// </summary>
        public void SelectAdjust()
        {
            // The candidate is read from Recommend by RecommendID; TimingBelt becomes its spec's
            // belt, from which profiles and standard belts are taken later.
            int id = Recommend.RecommendID;
            BeltRecommend r = Recommend.GetRecommend(id);
            TimingBelt = (TimingBelt)BeltList.GetBelt(r.SpecId);
            Adjust.RecommendID = id;
            Adjust.BeltRecommend = r;
            Adjust.CalcTeeth = r.CalcTeeth;
            Adjust.CalcLength = r.BeltLength;
            // Four separate List objects from the same layouts: replacing an entry in one, as
            // MovePulley does in LayoutList, leaves the others as they are.
            Adjust.LayoutList = new List<Layout>(r.LayoutList);
            Adjust.LayoutListW = new List<Layout>(r.LayoutList);
            Adjust.LayoutListB = new List<Layout>(r.LayoutList);
            Adjust.LayoutListF = new List<Layout>(r.LayoutList);
            Adjust.MoveType = 0;
            Adjust.FMoveType = 0;
            // The default move is linear, on the last pulley, with direction 0.
            Adjust.LinearMove = new LinearMove { No = r.LayoutList.Count, Direction = 0, FNo = r.LayoutList.Count };
            // The standard belt list is built first so the target teeth can be taken from it.
            crtStdBeltList();
            Adjust.TargetTeeth = Adjust.TargetTeeth_StdBelt;
            Adjust.FTargetTeeth = Adjust.TargetTeeth.ToString();

            // Result takes the candidate's ids and recommended width; tension option 1 is the
            // default for a newly chosen candidate.
            Result.RecommendID = id;
            Result.SpecID = r.SpecId;
            Result.ProfileID = r.ProfileID;
            Result.Width = r.RecommendWidth;
            Result.FWidth = r.RecommendWidth;
            Result.SelectTension = 1;
            Result.FSelectTension = 1;

            // The move controls are reset while filling is true, so their handlers do not act on
            // the defaults.
            filling = true;
            // Maximum is set before Value because NumericUpDown refuses a Value above Maximum.
            nudMovePulley.Maximum = r.LayoutList.Count;
            nudMovePulley.Value = r.LayoutList.Count;
            optLinear.Checked = true;
            txtDirection.Text = "0";
            txtArmX.Text = "";
            txtArmY.Text = "";
            chkSpring.Checked = false;
            filling = false;
            // RefreshLayout then computes, draws and shows the result with these defaults.
            RefreshLayout();
        }

        /// <summary>
        /// The standard belts of the chosen spec and profile (TimingBelt.GetStdBeltNames) into
        /// Adjust.StdBeltList and the belt list; the belt nearest the calculated length is chosen.
        /// </summary>
        public void crtStdBeltList()
        {
            BeltRecommend r = Adjust.BeltRecommend;
            TimingBelt belt = (TimingBelt)BeltList.GetBelt(r.SpecId);
            Adjust.StdBeltList = belt.GetStdBeltNames(Input.TypeID, r.SpecId, r.ProfileID);
            // filling is raised so filling the list does not change Adjust.TargetTeeth through
            // cboStdBelt_SelectedIndexChanged.
            filling = true;
            cboStdBelt.Items.Clear();
            foreach (TimingBelt.StdBeltNames s in Adjust.StdBeltList)
            {
                cboStdBelt.Items.Add(s.StdBeltName + " (" + s.StdBeltTeeth + ")");
            }
            int target = Adjust.TargetTeeth_StdBelt;
            // The entry whose teeth equal TargetTeeth_StdBelt is selected; if none matches, the
            // list stays without selection, and with several the last one wins.
            for (int i = 0; i < Adjust.StdBeltList.Count; i++)
            {
                if (Adjust.StdBeltList[i].StdBeltTeeth == target)
                {
                    cboStdBelt.SelectedIndex = i;
                }
            }
            filling = false;
        }

        /// <summary>
        /// List entries are in StdBeltList order, so the selected index picks the teeth directly.
        /// </summary>
        private void cboStdBelt_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!filling && cboStdBelt.SelectedIndex >= 0)
            {
                Adjust.TargetTeeth = Adjust.StdBeltList[cboStdBelt.SelectedIndex].StdBeltTeeth;
            }
        }

        /// <summary>
        /// Moves the chosen pulley linearly (Calc.LinearCal) or on its arm (Calc.RotationalCal) so
        /// that the belt has the target teeth; optional spring idler; then redraws.
        /// </summary>
        private void btnAdjust_Click(object sender, EventArgs e)
        {
            // RecommendID below 0 means no candidate has been taken over.
            if (Adjust.RecommendID < 0)
            {
                return;
            }
            int no = (int)nudMovePulley.Value;
            // profile is captured by the two lambdas and passed to the Calc methods by ref.
            Profile profile = TimingBelt.GetProfile(Adjust.BeltRecommend.ProfileID);
            if (!MovePulley(Adjust, no, optLinear.Checked, txtDirection, txtArmX, txtArmY, cboArmRotation,
                () => Calc.LinearCal(Adjust.Adjustments, Adjust.LayoutList, ref profile),
                () => Calc.RotationalCal(Adjust.Adjustments, Adjust.LayoutList, ref profile)))
            {
                return;
            }
            Adjust.Renew = true;
            // The spring applies only to a rotational move with the box checked; otherwise
            // Adjust.SpringChk is 0 and RefreshLayout draws no spring.
            if (!chkSpring.Checked || !optRotational.Checked)
            {
                Adjust.SpringChk = 0;
            }
            else if (!SetSpring())
            {
                return;
            }
            RefreshLayout();
        }

        /// <summary>
        /// Moves pulley no of the layout or layout design linearly (the direction box, linearCal)
        /// or on its arm (the pivot boxes and rotation, rotationalCal) and writes its new position
        /// into adjust.LayoutList. A bad box or a move that cannot reach the target shows its
        /// message and gives false.
        /// </summary>
        private bool MovePulley(Adjust adjust, int no, bool linear, TextBox txtDirection, TextBox txtArmX, TextBox txtArmY,
            ComboBox cboArmRotation, Func<Layout> linearCal, Func<Layout> rotationalCal)
        {
            // LayoutListW takes the layout as it is before this move.
            adjust.LayoutListW = new List<Layout>(adjust.LayoutList);
            Layout moved;
            if (linear)
            {
                // The direction accepts any sign (mode 0); the move settings are stored in adjust
                // before the callback runs.
                if (!TextValue(txtDirection, 0, out double direction))
                {
                    return false;
                }
                adjust.MoveType = 0;
                adjust.LinearMove = new LinearMove { No = no, Direction = direction, FNo = no, FDirection = direction };
                moved = linearCal();
            }
            else
            {
                if (!TextValue(txtArmX, 0, out double ax) || !TextValue(txtArmY, 0, out double ay))
                {
                    return false;
                }
                // The arm is measured from the pivot to the pulley's current centre.
                adjust.RotationalMove = ArmMove(adjust.RotationalMove, adjust.LayoutList[no - 1], no, ax, ay, cboArmRotation.SelectedIndex);
                adjust.MoveType = 1;
                moved = rotationalCal();
            }
            // A returned layout with No 0 means the target was not reached: MSG_013 is shown and
            // LayoutList keeps the old position, while MoveType and the move settings stay as set
            // above.
            if (moved.No == 0)
            {
                string msg = ResourceMessage.MSG_013;
                Message.MeaageShow(ref msg);
                return false;
            }
            // Only X and Y are copied, so teeth, pitch and the other fields of the pulley remain.
            Layout target = adjust.LayoutList[no - 1];
            target.Xcoord = moved.Xcoord;
            target.Ycoord = moved.Ycoord;
            adjust.LayoutList[no - 1] = target;
            // FMoveType is updated only after a successful move.
            adjust.FMoveType = adjust.MoveType;
            return true;
        }

        /// <summary>
        /// The arm of pulley no turning about the pivot (ax, ay), typed in display units, in the
        /// direction chosen by index; its length runs from the pivot to the pulley's centre in l.
        /// </summary>
        private static RotationalMove ArmMove(RotationalMove arm, Layout l, int no, double ax, double ay, int index)
        {
            // X and Y are stored in internal units through config.ToLength, the F fields in
            // display units. Example: a pulley at (100, 0) with the pivot at (100, 50), in
            // internal units, gives Length 50.
            arm.No = no;
            arm.X = config.ToLength(ax);
            arm.Y = config.ToLength(ay);
            arm.Length = Math.Sqrt(Math.Pow(l.Xcoord - arm.X, 2) + Math.Pow(l.Ycoord - arm.Y, 2));
            // Index 0 becomes Rotation 1 and index 1 Rotation 0; OpenDesign maps it back the same
            // way.
            arm.Rotation = index == 0 ? 1 : 0;
            arm.ArmView = 1;
            // FDLength is the arm length back in display units, which SetSpring compares with the
            // spring length.
            arm.FNo = no; arm.FDX = ax; arm.FDY = ay; arm.FDLength = config.FromLength(arm.Length); arm.FRotation = arm.Rotation;
            return arm;
        }

        /// <summary>Spring idler on the arm: tension line, spring line and forces (Calc.CalcSpring, CalcForth).</summary>
        private bool SetSpring()
        {
            // Length and tension must pass mode 1.
            if (!TextValue(txtSpringLength, 1, out double length) || !TextValue(txtSpringTension, 1, out double tension))
            {
                return false;
            }
            // Both values are in display units; a spring point beyond the arm's end, e.g. 60 on an
            // arm of 50, gets MSG_012.
            if (length > Adjust.RotationalMove.FDLength)
            {
                // The pivot lies on the arm, from 0 to its length (as the design file's reader checks).
                string msg = ResourceMessage.MSG_012;
                string item = toolTip.GetToolTip(txtSpringLength);
                txtSpringLength.BackColor = Color.Red;
                Message.MeaageShow(ref msg, ref item);
                txtSpringLength.Focus();
                return false;
            }
            // s carries the spring values; after each step it is written back to Adjust.SpringMove
            // before the next Calc call on Adjust.Adjustments.
            SpringMove s = Adjust.SpringMove;
            s.SpringChk = 1;
            s.SpringView = 1;
            // Length and tension are stored in internal units; the F fields keep the typed values.
            s.Length = config.ToLength(length);
            s.Tension = config.ToTension(tension);
            s.FDLength = length;
            s.FDTension = tension;
            Adjust.SpringMove = s;
            RecalcLength();
            CalcTension t = Calc.CalcTensionLine(Adjust.Adjustments);
            s.Tensionx = t.qx;
            s.Tensiony = t.qy;
            Adjust.SpringMove = s;
            CalcSpring sp = Calc.CalcSpring(Adjust.Adjustments);
            s.Springx = sp.sx1;
            s.Springy = sp.sy1;
            s.FSpringx = sp.sx1;
            s.FSpringy = sp.sy1;
            Adjust.SpringMove = s;
            CalcForth f = Calc.CalcForth(Adjust.Adjustments);
            Adjust.AngleTension = t.degTension;
            // A spring point on the other side of the arm from the tension line: its angle is
            // measured from the opposite direction, so 180 is added (as Calc.CalcSpring does).
            Adjust.AngleSpring = sp.degSpring
                + (Calc.SpringCheck((float)Adjust.RotationalMove.X, (float)Adjust.RotationalMove.Y, sp.sx1, sp.sy1, t.qx, t.qy) > 0 ? 180 : 0);
            // The forces stay in internal units; RefreshLayout converts them with
            // config.FromTension for display.
            Adjust.BeltForce = f.TensionForth;
            Adjust.SpringForce = f.SpringForth;
            return true;
        }

        private bool TextValue(TextBox txt, int f, out double value)
        {
            value = 0;
            // The background is reset first, so a corrected box loses its red mark on the next
            // try.
            txt.BackColor = SystemColors.Window;
            // The tooltip text names the box in the message.
            string item = toolTip.GetToolTip(txt);
            string msg = null;
            if (txt.Text.Trim() == "")
            {
                msg = ResourceMessage.MSG_011;
            }
            else if (!Check.IsNum(txt.Text.Trim(), f))
            {
                msg = ResourceMessage.MSG_012;
            }
            if (msg != null)
            {
                txt.BackColor = Color.Red;
                Message.MeaageShow(ref msg, ref item);
                txt.Focus();
                return false;
            }
            // The same trimmed text that passed the check.
            value = Utils.ToDouble(txt.Text.Trim());
            return true;
        }

        /// <summary>Length, teeth, contact angles and meshing of the adjusted layout.</summary>
        private void RecalcLength()
        {
            Profile profile = TimingBelt.GetProfile(Adjust.BeltRecommend.ProfileID);
            // Slots 1 to 22 hold the pulleys and slot 0 stays empty, so the layout may have at
            // most 22 entries.
            Layout[] pls = new Layout[23];
            for (int i = 0; i < Adjust.LayoutList.Count; i++)
            {
                pls[i + 1] = Adjust.LayoutList[i];
            }
            BeltLength length = Calc.CalcBelt(Input.TypeID, profile, Adjust.LayoutList.Count, pls);
            Adjust.CalcTeeth = length.Teeth;
            Adjust.CalcLength = length.Length;
            // LayoutList is replaced by the list Calc.CopyLayout returns.
            Adjust.LayoutList = Calc.CopyLayout(Adjust.LayoutList);
        }

        /// <summary>
        /// Recomputes the adjusted drive, stores it in the candidate (Recommend.SaveLayout), checks
        /// its widths again, draws it and works out the result.
        /// </summary>
        private void RefreshLayout()
        {
            // Order: length first, then the layout is stored in the candidate, then the widths are
            // checked on a one-candidate Recommend, then drawing and the result.
            RecalcLength();
            Recommend.SaveLayout();
            BeltRecommend r = Recommend.GetRecommend(Recommend.RecommendID);
            r.LayoutList = new List<Layout>(Adjust.LayoutList);
            // The needed widths follow the moved layout: the chosen belt is checked again as
            // Calculate does (ReCalcWidth stores them in Main.Recommend).
            Recommend chosen = new Recommend();
            // Only the chosen candidate is checked; ReCalcWidth writes the widths into every
            // Main.Recommend entry with the same spec and profile.
            chosen.AddList(r);
            Recommend.chkRecommendBelt(chosen, Adjust);
            // Re-read because the width check writes into the stored entry; the moved layout is
            // set on this copy again before Adjust takes it.
            r = Recommend.GetRecommend(Recommend.RecommendID);
            r.LayoutList = new List<Layout>(Adjust.LayoutList);
            Adjust.BeltRecommend = r;
            // The result takes the width recommended for the moved layout, as SelectAdjust does.
            Result.Width = r.RecommendWidthRslt;
            Result.FWidth = r.RecommendWidthRslt;
            // The candidate grid is refreshed so the new widths show.
            ShowRecommend();
            PictureBox pcb = pctAdjust;
            Picture.DrawPicture(ref pcb, Input.InputData, Adjust.LayoutList, Adjust.RotationalMove);
            // The tension line and the spring are drawn only when a spring is set.
            if (Adjust.SpringChk == 1)
            {
                Picture.DrawTension(ref pcb, Adjust.LayoutList, Adjust.RotationalMove, Calc.CalcTensionLine(Adjust.Adjustments));
                Picture.DrawSpring(ref pcb, Adjust.LayoutList, Adjust.RotationalMove, Calc.CalcSpring(Adjust.Adjustments));
            }
            // Example text: "<length label> 1200.00 <unit>" then "<teeth label> 149.87 / 150", the
            // teeth reached against the target.
            lblAdjustInfo.Text = ResourceNames1.DataGridView3_4 + " " + config.FromLength(Adjust.CalcLength).ToString("0.00") + " " + config.Unit1
                + "\r\n" + ResourceNames1.DataGridView3_5 + " " + Adjust.CalcTeeth.ToString("0.00") + " / " + Adjust.TargetTeeth;
            if (Adjust.SpringChk == 1)
            {
                lblAdjustInfo.Text += "\r\n" + ResourceNames1.Layout_BeltForce + " " + config.FromTension(Adjust.BeltForce).ToString("0.00") + " " + config.Unit3
                    + "\r\n" + ResourceNames1.Layout_SpringForce + " " + config.FromTension(Adjust.SpringForce).ToString("0.00") + " " + config.Unit3
                    + "\r\n" + ResourceNames1.Layout_AngleTension + " " + Adjust.AngleTension.ToString("0.00")
                    + "\r\n" + ResourceNames1.Layout_AngleSpring + " " + Adjust.AngleSpring.ToString("0.00");
            }
            ShowLayoutResult();
            ShowResult();
        }

        private void ShowLayoutResult()
        {
            DataGridView grd = grdLayoutResult;
            // Columns are created once; rows are rebuilt from Adjust.LayoutList on every call.
            if (grd.Columns.Count == 0)
            {
                grd.Columns.Add("No", ResourceNames1.grdLayout_0);
                grd.Columns.Add("X", ResourceNames1.grdLayout_01 + "\r\n" + config.Unit1);
                grd.Columns.Add("Y", ResourceNames1.grdLayout_02 + "\r\n" + config.Unit1);
                grd.Columns.Add("Teeth", ResourceNames1.grdLayout_2);
                grd.Columns.Add("Pitch", ResourceNames1.grdLayout_4 + "\r\n" + config.Unit1);
                grd.Columns.Add("Angle", ResourceNames1.grdLayout_5);
                grd.Columns.Add("Mesh", ResourceNames1.grdLayout_6);
                grd.Columns.Add("Span", ResourceNames1.grdLayout_7 + "\r\n" + config.Unit1);
                grd.Columns.Add("Center", ResourceNames1.grdLayout_10 + "\r\n" + config.Unit1);
            }
            grd.Rows.Clear();
            foreach (Layout l in Adjust.LayoutList)
            {
                grd.Rows.Add(l.No, config.FromLength(l.Xcoord).ToString("0.00"), config.FromLength(l.Ycoord).ToString("0.00"),
                    l.Teeth, config.FromLength(l.Pitch).ToString("0.00"), l.ArcContact.ToString("0.0"), l.Meshing.ToString("0.0"),
                    config.FromLength(l.SpanLen).ToString("0.00"), config.FromLength(l.CenterDistance).ToString("0.00"));
            }
        }

        /// <summary>A click in the picture puts the arm's pulley where the click points (Calc.RotationalClic).</summary>
        private void pctAdjust_MouseClick(object sender, MouseEventArgs e)
        {
            // Clicks count only for a rotational move of a chosen candidate whose arm has a
            // length, which an earlier arm move sets.
            if (!optRotational.Checked || Adjust.RecommendID < 0 || Adjust.RotationalMove.Length <= 0)
            {
                return;
            }
            // Picture.FromGraphic turns the click's pixel position into the point given to
            // RotationalClic.
            float[] p = Picture.FromGraphic(Picture.p, e.X, e.Y);
            int no = Adjust.RotationalMove.No;
            Adjust.LayoutList[no - 1] = Calc.RotationalClic(p[0], p[1], Adjust.RotationalMove, Adjust.LayoutList[no - 1]);
            RefreshLayout();
        }

        private void btnGoToResult_Click(object sender, EventArgs e)
        {
            tabCtrl.SelectedIndex = ClsConst.TABIDX_TG.RESULT;
        }

        /// <summary>
        /// Recalculates the needed width of the candidate in Adjust with its adjusted layout (as
        /// Recommend.chkRecommendBelt asks) and stores it, with the needed width per pulley and
        /// condition, in the candidate list.
        /// </summary>
        public bool ReCalcWidth(ref BeltRecommend recommend)
        {
            // Any exception gives false and leaves recommend unassigned; true comes only after the
            // list has been updated.
            try
            {
                // Works on a DeepCopy of Inputc, or of Input when Inputc is null.
                Input work = DeepCopyHelper.DeepCopy(Inputc ?? Input);
                // Only X and Y follow the adjusted layout, for as many pulleys as both lists have.
                for (int i = 0; i < Adjust.LayoutList.Count && i < work.GetLayoutCount(); i++)
                {
                    Layout l = work.GetLayout(i + 1);
                    l.Xcoord = Adjust.LayoutList[i].Xcoord;
                    l.Ycoord = Adjust.LayoutList[i].Ycoord;
                    work.UpdateLayoutList(i + 1, l);
                }
                bool over = false;
                BeltRecommend r = TimingBelt.GetBeltRecommend(work, TimingBelt.GetProfile(Adjust.BeltRecommend.ProfileID), ref over);
                for (int i = 0; i < Recommend.GetCount(); i++)
                {
                    BeltRecommend c = Recommend.GetRecommend(i);
                    // Every candidate with the same spec and profile gets the new widths and
                    // condition info, not only the chosen one.
                    if (c.SpecId == Adjust.BeltRecommend.SpecId && c.ProfileID == Adjust.BeltRecommend.ProfileID)
                    {
                        Recommend.set_CalcWidthRslt(i, r.CalcWidth);
                        Recommend.set_RecommendWidthRslt(i, r.RecommendWidth);
                        Recommend.set_CondInfoList(i, r.CondInfoList);
                    }
                }
                recommend = r;
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        #endregion

        #region "Result"

        /// <summary>
        /// Result.AddCond per drive condition with the adjusted layout, the warnings of the checks
        /// and the belt size and image.
        /// </summary>
        private void ShowResult()
        {
            BeltRecommend r = Adjust.BeltRecommend;
            // Result's lists are cleared first so conditions and warnings of the previous layout
            // do not pile up.
            Result.CondList.Clear();
            Result.WarningMessage.Clear();
            // The conditions are built from Inputc's drive list with the candidate's adjusted
            // data.
            List<Conds> conds = Result.AddCond(Input.InputData, r, Inputc.GetDriveList());
            List<string> warnings = new List<string>();
            // The check input takes the candidate's spec and profile.
            Input checkInput = DeepCopyHelper.DeepCopy(Inputc);
            checkInput.SpecID = r.SpecId;
            checkInput.ProfileID = r.ProfileID;
            Add(warnings, Calc.CheckBelt(checkInput));
            Add(warnings, Calc.CheckBeltSpeed(r.SpecId, r.ProfileID, conds));
            Add(warnings, Result.CheckTeeth(Adjust.LayoutList));
            Add(warnings, Result.CheckRpm());
            Add(warnings, Result.SingleMsg(r.SpecId, r.ProfileID));
            // User type "2" adds the catalog checks.
            if ("2".Equals(AppConfig.UserType))
            {
                List<CheckCatalog> checks = TimingBelt.GetProfile(r.ProfileID).CheckList;
                string tooMany = Result.CheckTeeth(r.SpecId, r.ProfileID);
                Add(warnings, tooMany);
                bool inTable = true;
                foreach (Layout l in Adjust.LayoutList)
                {
                    // inTable is true only when every pulley's teeth lie between the first and the
                    // last CheckList entry's teeth; e.g. entries from 12 to 100 and a pulley of
                    // 120 teeth give false.
                    inTable &= l.Teeth >= checks[0].Teeth && l.Teeth <= checks[checks.Count - 1].Teeth;
                }
                // CheckTime runs only when the teeth count check found nothing and every pulley
                // lies in the table.
                if (tooMany == "" && inTable)
                {
                    Add(warnings, Result.CheckTime(r.SpecId, r.ProfileID));
                }
                Add(warnings, Result.CheckR(r.SpecId, r.ProfileID));
            }
            // The same list fills Result.WarningMessage and the warning box, one warning per line.
            Result.WarningMessage.AddRange(warnings);
            txtWarning.Text = string.Join("\r\n", warnings);

            // The belt size uses the target teeth and FWidth, which RefreshLayout set from the
            // recommended width.
            Result.BeltSize = TimingBelt.GetBeltSize(Input.TypeID, r.SpecId, r.ProfileID, Adjust.TargetTeeth, Result.FWidth);
            lblBeltSize.Text = Result.BeltSize;
            Result.BeltFileName = TimingBelt.GetBeltImg(Input.TypeID, r.SpecId, r.ProfileID, Adjust.TargetTeeth);
            pctBelt.Image = null;
            if (Result.BeltFileName.Count > 0)
            {
                // Only the first image name is used; when that file does not exist the picture
                // stays empty.
                string file = My.MyProject.Application.Info.DirectoryPath + "/Image/GarneLor/" + Result.BeltFileName[0] + ".png";
                if (File.Exists(file))
                {
                    pctBelt.Image = Image.FromFile(file);
                }
            }

            DataGridView grd = DataGridView6;
            // Clearing the columns also removes the rows.
            grd.Columns.Clear();
            grd.Columns.Add("Item", "");
            // One column per condition and pulley result, named "C<cond>_<no>", e.g. "C2_3" for
            // condition 2, pulley 3; AddResultRow walks the same order.
            foreach (Conds c in conds)
            {
                foreach (Results res in c.ResultList)
                {
                    grd.Columns.Add("C" + c.Cond + "_" + res.No, ResourceNames1.DataGridView6_00 + " " + c.Cond + " / " + ResourceNames1.grdTransmission_1 + res.No);
                }
            }
            AddResultRow(conds, ResourceNames1.DataGridView6_01, res => res.Rpm.ToString("0"));
            AddResultRow(conds, ResourceNames1.DataGridView6_02 + " (" + config.Unit2 + ")", res => config.FromPower(res.TransPower, res.Rpm).ToString("0.00"));
            AddResultRow(conds, ResourceNames1.DataGridView6_03 + " (" + config.Unit3 + ")", res => config.FromTension(res.ValidTension).ToString("0.0"));
            // The minimum and maximum initial tension are Result-wide and repeat in every column;
            // the last row repeats the candidate's service factor.
            AddResultRow(conds, ResourceNames1.DataGridView6_04 + " (" + config.Unit3 + ")", res => config.FromTension(Result.InitMinTension).ToString("0.0"));
            AddResultRow(conds, ResourceNames1.DataGridView6_05 + " (" + config.Unit3 + ")", res => config.FromTension(Result.InitMaxTension).ToString("0.0"));
            AddResultRow(conds, ResourceNames1.DataGridView6_06 + " (" + config.Unit3 + ")", res => config.FromTension(res.DeflectionLoadMin).ToString("0.0") + " - " + config.FromTension(res.DeflectionLoadMax).ToString("0.0"));
            AddResultRow(conds, ResourceNames1.DataGridView6_07, res => res.Mething.ToString("0.00"));
            AddResultRow(conds, ResourceNames1.DataGridView6_08 + " (" + config.Unit1 + ")", res => config.FromLength(res.NeedWidth).ToString("0.00"));
            AddResultRow(conds, ResourceNames1.DataGridView6_09, res => r.ServiceFactor.ToString("0.0"));
        }

        /// <summary>
        /// One row: the title, then value(res) for each condition's results in column order.
        /// </summary>
        private void AddResultRow(List<Conds> conds, string title, Func<Results, string> value)
        {
            List<object> cells = new List<object> { title };
            foreach (Conds c in conds)
            {
                foreach (Results res in c.ResultList)
                {
                    cells.Add(value(res));
                }
            }
            DataGridView6.Rows.Add(cells.ToArray());
        }

        /// <summary>
        /// Empty or null messages are skipped; leading CR and LF are trimmed before
        /// Message.GetMessageOnly.
        /// </summary>
        private static void Add(List<string> list, string message)
        {
            if (!string.IsNullOrEmpty(message))
            {
                list.Add(Message.GetMessageOnly(message.TrimStart('\r', '\n')));
            }
        }

        #endregion

        #region "Layout design"

        /// <summary>Spec and profile choices of the layout design tab (single-sided drive).</summary>
        private void FillLCSpecs()
        {
            cboLCSpec.Items.Clear();
            // Only type 0 specs, listed once per Spec_Id as in FillSpecs; selecting the first
            // fills the profiles through the change handler.
            foreach (BeltSelect s in SelectBelts.TypeSelect(0))
            {
                if (FindItem(cboLCSpec, s.Spec_Id) < 0)
                {
                    cboLCSpec.Items.Add(new CmbItem(s.Spec_Id, s.Spec_Name));
                }
            }
            if (cboLCSpec.Items.Count > 0)
            {
                cboLCSpec.SelectedIndex = 0;
            }
        }

        private void cboLCSpec_SelectedIndexChanged(object sender, EventArgs e)
        {
            cboLCProfile.Items.Clear();
            foreach (BeltSelect s in SelectBelts.SpecSelect(((CmbItem)cboLCSpec.SelectedItem).Id))
            {
                cboLCProfile.Items.Add(new CmbItem(s.Profile_Id, s.Profile_Name));
            }
            // Profiles of the chosen spec, the first one selected.
            cboLCProfile.SelectedIndex = 0;
        }

        /// <summary>
        /// Not guarded by filling; the grid follows the counter at once.
        /// </summary>
        private void nudLCPulleyCount_ValueChanged(object sender, EventArgs e)
        {
            SetRows(grdLCLayout, (int)nudLCPulleyCount.Value);
        }

        private void cboLCPulleyInput_SelectedIndexChanged(object sender, EventArgs e)
        {
            grdLCLayout.Columns[4].HeaderText = cboLCPulleyInput.SelectedIndex == 1
                ? ResourceNames1.grdLCLayout_3 + "\r\n" + config.Unit1 : ResourceNames1.grdLCLayout_2;
        }

        private void cboLCStdBelt_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (cboLCStdBelt.SelectedIndex >= 0)
            {
                LCAdjust.TargetTeeth = LCAdjust.StdBeltList[cboLCStdBelt.SelectedIndex].StdBeltTeeth;
            }
        }

        /// <summary>
        /// The layout design: belt length and teeth of the typed layout (teeth or diameters) for the
        /// chosen spec and profile (LCRecommend), its standard belts, the teeth check (LCResult) and
        /// its picture (LCPicture).
        /// </summary>
        private void btnLCCalc_Click(object sender, EventArgs e)
        {
            LCInput input = new LCInput(ref BeltList);
            // The layout design always uses type 0, so outside rows keep their outside value in
            // ReadLayouts.
            input.TypeID = 0;
            input.SpecID = SelectBelts.SpecID(((CmbItem)cboLCSpec.SelectedItem).Id);
            input.ProfileID = SelectBelts.ProfileID(((CmbItem)cboLCProfile.SelectedItem).Id);
            input.PulleyInputID = cboLCPulleyInput.SelectedIndex;
            ClearMarks(grdLCLayout);
            // A bad cell stops here, before LCInput, LCAdjust or the standard belt list change.
            if (!ReadLayouts(grdLCLayout, input, input.PulleyInputID == 1))
            {
                return;
            }
            LCInput = input;
            LCTimingBelt = (TimingBelt)BeltList.GetBelt(input.SpecID);
            // A fresh LCAdjust and an emptied standard belt list for each calculation.
            LCAdjust = new LCAdjust();
            cboLCStdBelt.Items.Clear();
            LCRecommend.MakeRecommend(input);
            BeltRecommend r = LCRecommend.GetRecommend(0);
            LCRecommend.RecommendID = 0;
            // A belt length of 0 for candidate 0 shows MSG_093 and stops; LCInput and LCAdjust
            // have already been replaced at that point.
            if (r.BeltLength == 0)
            {
                string msg = ResourceMessage.MSG_093;
                Message.MeaageShow(ref msg);
                return;
            }
            LCAdjust.BeltRecommend = r;
            // The design keeps its own layout list through CopyLayout.
            LCAdjust.LayoutList = Main.LCCalc.CopyLayout(r.LayoutList);
            LCAdjust.CalcLength = r.BeltLength;
            LCAdjust.CalcTeeth = r.CalcTeeth;
            LCResult.SpecID = input.SpecID;
            LCResult.ProfileID = input.ProfileID;
            // The standard belts of the spec and profile; the target starts at the one the layout
            // reaches (Adjust.TargetTeeth_StdBelt).
            LCAdjust.StdBeltList = LCTimingBelt.GetStdBeltNames(input.TypeID, input.SpecID, input.ProfileID);
            foreach (TimingBelt.StdBeltNames s in LCAdjust.StdBeltList)
            {
                cboLCStdBelt.Items.Add(s.StdBeltName + " (" + s.StdBeltTeeth + ")");
            }
            if (LCAdjust.StdBeltList.Count > 0)
            {
                int target = LCAdjust.TargetTeeth_StdBelt;
                // FindIndex gives -1 when no standard belt has the target teeth, which leaves the
                // list without selection, and btnLCAdjust_Click then does nothing.
                cboLCStdBelt.SelectedIndex = LCAdjust.StdBeltList.FindIndex(s => s.StdBeltTeeth == target);
            }
            // Maximum before Value, as in SelectAdjust.
            nudLCMovePulley.Maximum = r.LayoutList.Count;
            nudLCMovePulley.Value = r.LayoutList.Count;
            ShowLC();
        }

        /// <summary>
        /// Moves a pulley of the layout design linearly (LCCalc.LinearCal) or on its arm
        /// (LCCalc.RotationalCal) so that the belt has the chosen standard belt's teeth, and keeps
        /// the moved layout in the design (LCRecommend.SaveLayout).
        /// </summary>
        private void btnLCAdjust_Click(object sender, EventArgs e)
        {
            // Moving needs a chosen standard belt, whose teeth are the target.
            if (cboLCStdBelt.SelectedIndex < 0)
            {
                return;
            }
            int no = (int)nudLCMovePulley.Value;
            Profile profile = LCTimingBelt.GetProfile(LCResult.ProfileID);
            if (!MovePulley(LCAdjust, no, optLCLinear.Checked, txtLCDirection, txtLCArmX, txtLCArmY, cboLCArmRotation,
                () => LCCalc.LinearCal(LCAdjust.Adjustments, LCAdjust.LayoutList, ref profile),
                () => LCCalc.RotationalCal(LCAdjust.Adjustments, LCAdjust.LayoutList, ref profile)))
            {
                return;
            }
            // The same 1-based, 23-slot array as RecalcLength, so at most 22 pulleys.
            Layout[] pls = new Layout[23];
            for (int i = 0; i < LCAdjust.LayoutList.Count; i++)
            {
                pls[i + 1] = LCAdjust.LayoutList[i];
            }
            BeltLength length = LCCalc.CalcBelt(LCInput.TypeID, profile, LCAdjust.LayoutList.Count, pls);
            LCAdjust.CalcLength = length.Length;
            LCAdjust.CalcTeeth = length.Teeth;
            LCAdjust.LayoutList = LCCalc.CopyLayout(LCAdjust.LayoutList);
            // SaveLayout keeps the moved layout in LCRecommend.
            LCRecommend.SaveLayout();
            ShowLC();
        }

        /// <summary>Length, teeth and pulley positions of the layout design, the teeth check (LCResult) and its picture (LCPicture).</summary>
        private void ShowLC()
        {
            // The teeth check's message is appended only when it is not empty.
            string warning = LCResult.CheckTeeth(LCAdjust.LayoutList);
            string text = ResourceNames1.DataGridView3_4 + " " + config.FromLength(LCAdjust.CalcLength).ToString("0.00") + " " + config.Unit1
                + "\r\n" + ResourceNames1.DataGridView3_5 + " " + LCAdjust.CalcTeeth.ToString("0.00") + " / " + LCAdjust.TargetTeeth;
            // One line per pulley with X and Y in display units, e.g. "2: <X> 120.00 <Y> 35.50"
            // with the grid's header texts.
            foreach (Layout l in LCAdjust.LayoutList)
            {
                text += "\r\n" + l.No + ": " + ResourceNames1.grdLCLayout_01 + " " + config.FromLength(l.Xcoord).ToString("0.00")
                    + " " + ResourceNames1.grdLCLayout_02 + " " + config.FromLength(l.Ycoord).ToString("0.00");
            }
            txtLCResult.Text = text + (warning == "" ? "" : "\r\n" + Message.GetMessageOnly(warning));
            PictureBox pcb = pctLCAdjust;
            LCPicture.DrawPicture(ref pcb, LCInput.InputData, LCAdjust.LayoutList, LCAdjust.RotationalMove);
        }

        #endregion

        #region "Files"

        private void btnOpen_Click(object sender, EventArgs e)
        {
            if (openFileDialog.ShowDialog(this) == DialogResult.OK)
            {
                OpenDesign(openFileDialog.FileName);
            }
        }

        /// <summary>
        /// Reads a design (FileIO.Read) and restores every tab: input, candidates with the saved one
        /// chosen (Recommend.CheckRead), layout and result.
        /// </summary>
        private bool OpenDesign(string fileName)
        {
            // The new FileIO becomes Main.FileIO before reading, so a later save goes through this
            // object whether or not the read succeeded.
            FileIO io = new FileIO();
            io.OpenFileName = fileName;
            FileIO = io;
            int ret;
            try
            {
                // An area mismatch shows MSG_005_1; any non-zero return gives false without a
                // message here.
                ret = io.Read();
            }
            catch (AreaDifferentException)
            {
                string msg = ResourceMessage.MSG_005_1;
                Message.MeaageShow(ref msg);
                return false;
            }
            if (ret != 0)
            {
                return false;
            }
            // ShowInput shows Main.Input; the candidate list is then rebuilt from scratch.
            ShowInput();
            Recommend = new Recommend();
            Recommend.AllReset();
            // saved keeps the Adjust object held before CheckRead and the width check and is put
            // back after them, so the move settings below come from it.
            Adjust saved = Adjust;
            // CheckRead fills Recommend and RecommendRead by ref; a non-zero result shows the
            // candidates found and stops.
            if (Recommend.CheckRead(Input, ref Recommend, ref RecommendRead) != 0)
            {
                ShowRecommend();
                return false;
            }
            Recommend.chkRecommendBelt(DeepCopyHelper.DeepCopy(Recommend), Adjust);
            ShowRecommend();
            Adjust = saved;
            // The saved candidate is the one RecommendID names after CheckRead.
            BeltRecommend r = Recommend.GetRecommend(Recommend.RecommendID);
            TimingBelt = (TimingBelt)BeltList.GetBelt(r.SpecId);
            Adjust.RecommendID = Recommend.RecommendID;
            Adjust.BeltRecommend = r;
            Adjust.LayoutList = new List<Layout>(r.LayoutList);
            Adjust.StdBeltList = TimingBelt.GetStdBeltNames(Input.TypeID, r.SpecId, r.ProfileID);
            Result.RecommendID = Recommend.RecommendID;
            Result.SpecID = r.SpecId;
            Result.ProfileID = r.ProfileID;
            // Controls are set while filling is true, so their handlers do not overwrite the
            // restored Adjust.
            filling = true;
            cboStdBelt.Items.Clear();
            foreach (TimingBelt.StdBeltNames s in Adjust.StdBeltList)
            {
                cboStdBelt.Items.Add(s.StdBeltName + " (" + s.StdBeltTeeth + ")");
                // The entry matching the saved TargetTeeth is selected; with several, the last
                // one.
                if (s.StdBeltTeeth == Adjust.TargetTeeth)
                {
                    cboStdBelt.SelectedIndex = cboStdBelt.Items.Count - 1;
                }
            }
            nudMovePulley.Maximum = r.LayoutList.Count;
            // The move boxes show the design's saved values (Adjust.FromXML gives them in the current units).
            optRotational.Checked = Adjust.MoveType == 1;
            optLinear.Checked = !optRotational.Checked;
            // The move pulley is at least 1, taken from the saved number of the saved move type.
            nudMovePulley.Value = Math.Max(1, Adjust.MoveType == 1 ? Adjust.RotationalMove.FNo : Adjust.LinearMove.FNo);
            txtDirection.Text = Adjust.LinearMove.FDirection.ToString();
            // Rotation 1 shows as index 0, the inverse of ArmMove's mapping.
            cboArmRotation.SelectedIndex = Adjust.RotationalMove.FRotation == 1 ? 0 : 1;
            txtArmX.Text = Adjust.RotationalMove.FDX.ToString();
            txtArmY.Text = Adjust.RotationalMove.FDY.ToString();
            chkSpring.Checked = Adjust.SpringChk == 1;
            txtSpringLength.Text = Adjust.SpringMove.FDLength.ToString();
            txtSpringTension.Text = Adjust.SpringMove.FDTension.ToString();
            btnCalculation.Text = ResourceNames1.btnCalculation_2;
            filling = false;
            if (Adjust.MoveType == 1 && Adjust.RotationalMove.No > 0)
            {
                // The arm's angle is not in the file: the arm move is done again at the saved
                // position (Calc.RotationalClic), then the spring on it.
                int no = Adjust.RotationalMove.No;
                Adjust.LayoutList[no - 1] = Calc.RotationalClic((float)Adjust.LayoutList[no - 1].Xcoord, (float)Adjust.LayoutList[no - 1].Ycoord, Adjust.RotationalMove, Adjust.LayoutList[no - 1]);
                if (Adjust.SpringChk == 1)
                {
                    SetSpring();
                }
            }
            // RefreshLayout then recomputes and draws the restored layout before the layout tab
            // opens.
            RefreshLayout();
            tabCtrl.SelectedIndex = ClsConst.TABIDX_TG.LAYOUT;
            return true;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            if (saveFileDialog.ShowDialog(this) == DialogResult.OK)
            {
                SaveDesign(saveFileDialog.FileName);
            }
        }

        private bool SaveDesign(string fileName)
        {
            // Saves through the current Main.FileIO under the chosen name; a Save result of 0
            // counts as success.
            FileIO.OpenFileName = fileName;
            return FileIO.Save() == 0;
        }

        #endregion

        /// <summary>
        /// The Return key in an entry field moves on to the next field, as the Tab key does.
        /// </summary>
        public void Select_All(object sender, EventArgs e)
        {
            // SelectNextControl moves forward among tab stops, into nested containers, and wraps
            // to the first control after the last.
            Control c = sender as Control;
            if (c != null && c.FindForm() != null)
            {
                c.FindForm().SelectNextControl(c, true, true, true, true);
            }
        }

        /// <summary>
        /// The control's image as PNG bytes (the print data set's Picture column).
        /// </summary>
        public static byte[] SaveControlImage(Control control)
        {
            // Bitmap and stream are disposed on exit; ToArray copies the bytes out first, so the
            // returned array stays valid.
            using (Bitmap bmp = new Bitmap(control.Width, control.Height))
            using (MemoryStream ms = new MemoryStream())
            {
                control.DrawToBitmap(bmp, new Rectangle(0, 0, control.Width, control.Height));
                bmp.Save(ms, ImageFormat.Png);
                return ms.ToArray();
            }
        }

        /// <summary>A choice with its id (spec or profile running number).</summary>
        public class CmbItem
        {
            private readonly string text;

            /// <summary>
            /// ToString gives the text, which the ComboBox shows; the int Id is what FindItem
            /// compares.
            /// </summary>
            public CmbItem(int id, string text)
            {
                Id = id;
                this.text = text;
            }

            public int Id { get; }

            public override string ToString()
            {
                return text;
            }
        }
    }
}
