using System;
using System.Collections.Generic;
using ClassLibrary;

namespace RIB_Belt
{
    /// <summary>
    /// Input data for a ribbed-belt drive: at most 20 pulley layouts, the drive conditions of
    /// GarneLor's input, and the spec and form being evaluated for a recommendation.
    /// </summary>
    [Serializable()]
    public class Input : GarneLor.Input
    {
        private InputData _InputData;
        private List<Layout> _LayoutList = new List<Layout>();
        private int _SelSpecID;
        private int _SelFormID;

        /// <summary>地域ID</summary>
        public int AreaID
        {
            get { return _InputData.AreaID; }
            set { _InputData.AreaID = value; }
        }

        /// <summary>材質ID (0 = not fixed)</summary>
        public override int SpecID
        {
            get { return _InputData.SpecID; }
            set { _InputData.SpecID = value; }
        }

        /// <summary>形ID (0 = not fixed)</summary>
        public int FormID
        {
            get { return _InputData.FormID; }
            set { _InputData.FormID = value; }
        }

        /// <summary>材質ID of the recommendation being calculated or chosen</summary>
        public int SelSpecID
        {
            get { return _SelSpecID; }
            set { _SelSpecID = value; }
        }

        /// <summary>形ID of the recommendation being calculated or chosen</summary>
        public int SelFormID
        {
            get { return _SelFormID; }
            set { _SelFormID = value; }
        }

        /// <summary>回転方向 (E_Dir)</summary>
        public override int Rotation
        {
            get { return _InputData.Rotation; }
            set { _InputData.Rotation = value; }
        }

        /// <summary>過負荷係数</summary>
        public double SF
        {
            get { return _InputData.SF; }
            set { _InputData.SF = value; }
        }

        /// <summary>動力単位; also switches config.Power, so ToPower and FromPower follow it.</summary>
        public override int PowerUnit
        {
            get { return _InputData.PowerUnit; }
            set
            {
                _InputData.PowerUnit = value;
                config.Power = value.ToString();
            }
        }

        /// <summary>負荷入力種別 (0 = actual load, 1 = motor load)</summary>
        public override double InputMode
        {
            get { return _InputData.InputMode; }
            set { _InputData.InputMode = (int)Math.Round(value); }
        }

        /// <summary>
        /// Adds a layout; layouts beyond the 20th are dropped.
        /// </summary>
        public void AddLayout(Layout Layout)
        {
            if (_LayoutList.Count < 20)
                _LayoutList.Add(Layout);
        }

        public override void ClearLayout()
        {
            _LayoutList.Clear();
        }

        public override int GetLayoutCount()
        {
            return _LayoutList.Count;
        }

        /// <summary>
        /// No is 1-based; out of range gives an empty layout.
        /// </summary>
        public new Layout GetLayout(int No)
        {
            if (No <= 0 || _LayoutList.Count < No)
                return default(Layout);
            return _LayoutList[No - 1];
        }

        public new List<Layout> GetLayoutList()
        {
            return _LayoutList;
        }

        /// <summary>
        /// The caller's list becomes the stored list itself.
        /// </summary>
        public void UpdateLayoutList(List<Layout> LayoutList)
        {
            _LayoutList = LayoutList;
        }

        /// <summary>
        /// Cond and No are 1-based; 0 when either is out of range.
        /// </summary>
        public override double GetTransPower(int Cond, int No)
        {
            if (Cond >= 1 && Cond <= GetDriveList().Count)
            {
                if (No >= 1 && No - 1 < GetDriveList()[Cond - 1].TransPowerList.Count)
                    return GetDriveList()[Cond - 1].TransPowerList[No - 1];
            }
            return 0;
        }

        /// <summary>
        /// Load of the drive pulley in condition Cond: the sum of pulleys 2..n, torques first turned
        /// into power at each pulley's speed and the sum back into torque at the drive speed.
        /// </summary>
        public double CalcDrLoad(int Cond)
        {
            GarneLor.Drive Drive = GetDriveList()[Cond - 1];
            double Rpm = Drive.Rpm;
            double DrLoad = 0;
            bool isPower = PowerUnit >= 1 && PowerUnit <= 4;
            for (int i = 1; i <= Drive.TransPowerList.Count - 1; i++)
            {
                double TransPower = Drive.TransPowerList[i];
                if (isPower)
                {
                    DrLoad += TransPower;
                }
                else
                {
                    double TransRpm = Rpm * (Main.Inputc.GetLayout(1).Pitch / Main.Inputc.GetLayout(i + 1).Pitch);
                    if (Rpm != 0 && Main.Inputc.GetLayout(i + 1).Pitch != 0)
                        DrLoad += config.ToPower(TransPower, TransRpm);
                }
            }
            if (!isPower)
                DrLoad = config.FromPower(DrLoad, Rpm);
            return DrLoad;
        }

        /// <summary>
        /// True when pulley No (1-based) transmits no power in any drive condition.
        /// </summary>
        public bool IsTransPower0(int No)
        {
            foreach (GarneLor.Drive Drive in GetDriveList())
            {
                if (Drive.TransPowerList[No - 1] != 0)
                    return false;
            }
            return true;
        }

        /// <summary>
        /// 1 when pulley No carries a load (motor load input), 0 otherwise or when not listed.
        /// </summary>
        public override int GetLoadChk(int No)
        {
            foreach (GarneLor.Load Load in GetLoadList())
            {
                if (Load.No == No)
                    return Load.LoadChk;
            }
            return 0;
        }

        /// <summary>
        /// The loaded, inside pulley with the smallest diameter (pulley 1 when none is smaller).
        /// </summary>
        public int GetMinPulleyNo()
        {
            int MinPDPulleyNo = 1;
            double MinPD = GetLayout(1).PulleyDia;
            foreach (Layout Layout in _LayoutList)
            {
                if (Layout.InOut == 1)
                    continue;
                if (InputMode == 1)
                {
                    if (GetLoadChk(Layout.No) == 0)
                        continue;
                }
                else if (IsTransPower0(Layout.No))
                {
                    continue;
                }
                if (Layout.PulleyDia < MinPD)
                {
                    MinPD = Layout.PulleyDia;
                    MinPDPulleyNo = Layout.No;
                }
            }
            return MinPDPulleyNo;
        }

        /// <summary>
        /// Builds the calculation copy Inputc from Input: layouts converted into calculation units
        /// (pitch from the selected spec and form when one is set) and each pulley's power at its
        /// own speed. Inputc must already hold as many drives as Input (a deep copy does).
        /// </summary>
        public void CalcData(Input Input, ref Input Inputc)
        {
            Inputc.ClearLayout();
            for (int i = 1; i <= Input.GetLayoutCount(); i++)
            {
                Layout Layout = Input.GetLayout(i);
                Layout.Xcoord = config.ToLength(Layout.Xcoord);
                Layout.Ycoord = config.ToLength(Layout.Ycoord);
                Layout.SpanLen = config.ToLength(Layout.SpanLen);
                Layout.CenterDistance = (float)config.ToLength(Layout.CenterDistance);
                Layout.PulleyDia = config.ToLength(Layout.PulleyDia);
                if (SelSpecID != 0 || SelFormID != 0)
                    Layout.Pitch = Main.Calc.CalcPitch(Layout.PulleyDia, Layout.InOut, SelSpecID, SelFormID);
                Inputc.AddLayout(Layout);
            }

            List<GarneLor.Drive> DriveList = Inputc.GetDriveList();
            for (int i = 1; i <= Input.GetDriveCount(); i++)
            {
                GarneLor.Drive InputDrive = Input.GetDrive(i);
                GarneLor.Drive InputcDrive = DriveList[i - 1];
                InputcDrive.Cond = InputDrive.Cond;
                InputcDrive.Rpm = InputDrive.Rpm;
                InputcDrive.Rate = InputDrive.Rate;
                InputcDrive.Velocity = InputDrive.Velocity;
                for (int j = 0; j <= InputDrive.TransPowerList.Count - 1; j++)
                {
                    double DrPower = j == 0 ? CalcDrLoad(i) : InputDrive.TransPowerList[j];
                    if (Input.InputMode == 0)
                    {
                        if (Inputc.GetLayout(j + 1).Pitch > 0)
                        {
                            double TransRpm = Main.Calc.CalcRpm(InputDrive.Rpm, Inputc.GetLayout(j + 1).Pitch, Inputc.GetLayout(1).Pitch);
                            InputcDrive.TransPowerList[j] = config.ToPower(DrPower, TransRpm);
                        }
                        else
                        {
                            InputcDrive.TransPowerList[j] = 0;
                        }
                    }
                    else if (Input.GetLoadChk(j + 1) == 1 && Inputc.GetLayout(j + 1).Pitch > 0)
                    {
                        InputcDrive.TransPowerList[j] = config.ToPower(InputDrive.TransPowerList[0], InputDrive.Rpm);
                    }
                    else
                    {
                        InputcDrive.TransPowerList[j] = 0;
                    }
                }
                DriveList[i - 1] = InputcDrive;
            }
        }

        /// <summary>
        /// After reading a design file: converts the layouts from the file's units into the
        /// current ones and checks them. -1 (message shown) when a value is out of range.
        /// </summary>
        public override int FromXML(string UILength, string UIForce)
        {
            string BackupUILength = config.UILength;
            string BackupUIForce = config.UIForce;
            config.UILength = UILength;
            config.UIForce = UIForce;
            for (int i = 0; i <= _LayoutList.Count - 1; i++)
            {
                Layout Layout = _LayoutList[i];
                Layout.Xcoord = config.ToLength(Layout.Xcoord);
                Layout.Ycoord = config.ToLength(Layout.Ycoord);
                Layout.PulleyDia = config.ToLength(Layout.PulleyDia);
                _LayoutList[i] = Layout;
            }
            config.UILength = BackupUILength;
            config.UIForce = BackupUIForce;

            string ErrKeyTxt = "";
            try
            {
                for (int i = 0; i <= _LayoutList.Count - 1; i++)
                {
                    Layout Layout = _LayoutList[i];
                    Layout.Xcoord = config.FromLength(Layout.Xcoord);
                    ErrKeyTxt = "Layout/Pully/X";
                    if (!Check.chkCoordinates(Convert.ToDouble(Utils.Truncate(new decimal(Layout.Xcoord), 2))))
                        throw new InvaildDataException();
                    Layout.Ycoord = config.FromLength(Layout.Ycoord);
                    ErrKeyTxt = "Layout/Pully/Y";
                    if (!Check.chkCoordinates(Convert.ToDouble(Utils.Truncate(new decimal(Layout.Ycoord), 2))))
                        throw new InvaildDataException();
                    Layout.PulleyDia = config.FromLength(Layout.PulleyDia);
                    ErrKeyTxt = "Layout/Pully/PulleyDia";
                    double dia = Convert.ToDouble(Utils.Truncate(new decimal(Layout.PulleyDia), 2));
                    if (dia < 0.01 || 3000 < dia)
                        throw new InvaildDataException();
                    _LayoutList[i] = Layout;
                }
            }
            catch (InvaildDataException)
            {
                string Msg = My.Resources.ResourceMessage.MSG_009;
                Message.MeaageShow(ref Msg, ref ErrKeyTxt);
                return -1;
            }
            return 0;
        }
    }
}
