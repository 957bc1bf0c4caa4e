/*
 * Holds one belt-drive problem's input: scalar settings in _InputData, up to 20 pulley layouts, up
 * to 10 drive conditions each with up to 20 transmitted powers, and up to 20 per-shaft load flags.
 * AddLayout uses the belt list given to the constructor to fill in a pulley's pitch diameter and
 * the calculation pitches PitchP and PitchB, so TypeID, SpecID and ProfileID must be set before
 * layouts are added. CalcData turns one instance's values into another through config unit
 * conversions and derives per-shaft powers, while FromXML converts and range-checks the stored
 * layouts. The FlashLog methods write every list into one text dump.
 */
using System;
using System.Collections.Generic;
using System.Text;
using ClassLibrary;

namespace GarneLor
{
    [Serializable]
    public class Input
    {
        /// <summary>
        /// Backing store for the scalar properties below; each of their getters and setters reads
        /// or writes it directly.
        /// </summary>
        private InputData _InputData;
        private List<Layout> _LayoutList;
        private List<Drive> _DriveList;
        private List<Load> _LoadList;
        /// <summary>
        /// Set only by the constructor that takes a belt list; AddLayout looks belts up in it, so
        /// layouts should be added only on instances built that way.
        /// </summary>
        private BeltClassList _BeltClassList;
        public enum DriveTypeUnit { TYPE_SINGLE = 0 }

        #region "生成／破棄"
        public Input()
        {
            _LayoutList = new List<Layout>();
            _DriveList = new List<Drive>();
            _LoadList = new List<Load>();
        }

        /// <summary>
        /// Same empty lists as the parameterless constructor, plus the belt catalogue that
        /// AddLayout searches.
        /// </summary>
        public Input(ref BeltClassList BletList)
        {
            _LayoutList = new List<Layout>();
            _DriveList = new List<Drive>();
            _LoadList = new List<Load>();
            _BeltClassList = BletList;
        }
        #endregion

        #region "プロパティ"
        public InputData InputData
        {
            get
            {
                return _InputData;
            }
        }

        public int TypeID
        {
            get
            {
                return _InputData.TypeID;
            }
            set
            {
                _InputData.TypeID = value;
            }
        }

        public virtual int SpecID
        {
            get
            {
                return _InputData.SpecID;
            }
            set
            {
                _InputData.SpecID = value;
            }
        }

        public int ProfileID
        {
            get
            {
                return _InputData.ProfileID;
            }
            set
            {
                _InputData.ProfileID = value;
            }
        }
        public virtual int Rotation
        {
            get
            {
                return _InputData.Rotation;
            }
            set
            {
                _InputData.Rotation = value;
            }
        }

        public double ExceptSF
        {
            get
            {
                return _InputData.ExceptSF;
            }
            set
            {
                _InputData.ExceptSF = value;
            }
        }

        public double GxSF
        {
            get
            {
                return _InputData.GxSF;
            }
            set
            {
                _InputData.GxSF = value;
            }
        }

        public virtual int PowerUnit
        {
            get
            {
                return _InputData.PowerUnit;
            }
            set
            {
                _InputData.PowerUnit = value;
                // Also writes the unit code to config.Power as a string, so this setter has an
                // effect beyond _InputData.
                config.Power = value.ToString();
            }
        }

        public virtual double InputMode
        {
            get
            {
                return _InputData.InputMode;
            }
            set
            {
                // Math.Round uses its default round-half-to-even rule before narrowing, so 1.5 and
                // 2.5 both store 2; checked makes a value outside the int range throw
                // OverflowException instead of wrapping.
                _InputData.InputMode = checked((int)Math.Round(value));
            }
        }

        /// <summary>
        /// Within this class PitchP and PitchB are written only by AddLayout, from the chosen
        /// profile or the smallest belt pitch.
        /// </summary>
        public double PitchP
        {
            get
            {
                return _InputData.PitchP;
            }
        }

        public double PitchB
        {
            get
            {
                return _InputData.PitchB;
            }
        }

        public BeltClassList BeltClassList
        {
            get
            {
                return _BeltClassList;
            }
        }
        #endregion

        #region "レイアウト条件"
        /// <summary>
        /// Appends a layout unless 20 are already stored, in which case the call is ignored without
        /// notice. With readFlg true the pitch diameter is recomputed whenever an outside diameter
        /// is present; with it false it is computed only when Pitch is still 0, so a value already
        /// entered is kept. Each call also overwrites PitchP and PitchB, so the last layout added
        /// decides them.
        /// </summary>
        public void AddLayout(Layout Layout,  bool readFlg = false)
        {
            if (_LayoutList.Count < 20)
            {
                Layout _Lay = new Layout();
                TimingBelt m_Belt = null;
                _Lay = Layout;

                // A nonzero ProfileID fixes the tooth profile: the belt is looked up by SpecID,
                // and that profile supplies PitchP, PitchB, Td and Pld.
                if (ProfileID != 0)
                {
                    m_Belt = (TimingBelt)_BeltClassList.GetBelt(SpecID);
                    // The non-short-circuit & and | give: readFlg set and OutSide nonzero, or
                    // readFlg clear and Pitch still 0.
                    if (((readFlg & Layout.OutSide != 0d) | (readFlg == false & _Lay.Pitch == 0d)))
                    {
                        _Lay.Pitch = m_Belt.dblPitch(_InputData.TypeID, m_Belt.GetProfile(ProfileID).PitchP, _Lay.InOut, _Lay.Teeth, _Lay.OutSide, m_Belt.GetProfile(ProfileID).Td, m_Belt.GetProfile(ProfileID).Pld);
                    }
                    _InputData.PitchP = m_Belt.GetProfile(ProfileID).PitchP;
                    _InputData.PitchB = m_Belt.GetProfile(ProfileID).PitchB;
                }
                else
                {
                    double dblPitch = 0d;
                    double Td = 0d;
                    double Pld = 0d;
                    // SpecID 0 means automatic: every belt is scanned and the smallest positive
                    // minimum pitch for this TypeID is kept, together with that belt's TD and PLD;
                    // for minimum pitches 5, 3 and 8 the result is 3.
                    if (_InputData.SpecID == 0)
                    {
                        // Null entries are skipped. After the loop m_Belt refers to the last belt
                        // enumerated, and that object's dblPitch is the one called below.
                        foreach (object objwork in _BeltClassList.GetBelt())
                        {
                            m_Belt = (TimingBelt)objwork;
                            if (m_Belt == null) { }
                            else if (m_Belt.GetMinPitch(_InputData.TypeID) > 0d)
                            {
                                // A dblPitch of 0 doubles as "nothing found yet", which is why
                                // only positive minimum pitches are taken.
                                if (dblPitch == 0d)
                                {
                                    dblPitch = m_Belt.GetMinPitch(_InputData.TypeID);
                                    Td = m_Belt.GetMinTD();
                                    Pld = m_Belt.GetMinPLD();
                                }
                                else if (dblPitch > m_Belt.GetMinPitch(_InputData.TypeID))
                                {
                                    dblPitch = m_Belt.GetMinPitch(_InputData.TypeID);
                                    Td = m_Belt.GetMinTD();
                                    Pld = m_Belt.GetMinPLD();
                                }
                            }
                        }
                    }
                    else
                    {
                        // With a fixed SpecID only that belt's minimum pitch is used, and Td and
                        // Pld stay 0.
                        m_Belt = (TimingBelt)_BeltClassList.GetBelt(_InputData.SpecID);
                        dblPitch = m_Belt.GetMinPitch(_InputData.TypeID);
                    }
                    if ((readFlg & Layout.OutSide != 0d) | (readFlg == false & _Lay.Pitch == 0d))
                    {
                        _Lay.Pitch = m_Belt.dblPitch(_InputData.TypeID, dblPitch, _Lay.InOut, _Lay.Teeth, _Lay.OutSide, Td, Pld);
                    }
                    // Without a profile, pulley and belt pitch take the same value; if no belt had
                    // a positive minimum pitch, both become 0.
                    _InputData.PitchP = dblPitch;
                    _InputData.PitchB = dblPitch;
                }
                _LayoutList.Add(_Lay);
            }
        }

        public virtual void ClearLayout()
        {
            _LayoutList.Clear();
        }

        public virtual int GetLayoutCount()
        {
            return _LayoutList.Count;
        }

        /// <summary>
        /// No is 1-based; a No past the end returns a freshly constructed Layout rather than
        /// throwing.
        /// </summary>
        public Layout GetLayout(int No)
        {
            if ((No - 1) < _LayoutList.Count)
            {
                return _LayoutList[No - 1];
            }
            else
            {
                Layout NoneLayout = new Layout();
                return NoneLayout;
            }
        }

        /// <summary>
        /// Returns the live list, so changes made through it alter this instance's layouts directly
        /// and bypass the 20-entry limit of AddLayout.
        /// </summary>
        public List<Layout> GetLayoutList()
        {
            return _LayoutList;
        }

        /// <summary>
        /// No is 1-based and must name an existing entry, or the List indexer throws
        /// ArgumentOutOfRangeException.
        /// </summary>
        public void UpdateLayoutList(int No, Layout Layout)
        {
            _LayoutList[No - 1] = Layout;
        }
        #endregion

        #region "駆動条件"
        /// <summary>
        /// Stores the drive unless 10 already exist, and first gives it a new empty TransPowerList,
        /// so its powers are added afterwards through AddTransPower.
        /// </summary>
        public void AddDrive(Drive Drive)
        {
            if ((_DriveList.Count < 10))
            {
                Drive objwork = new Drive();
                objwork = Drive;
                objwork.TransPowerList = new List<double>();
                _DriveList.Add(objwork);
            }
        }

        public void ClearDrive()
        {
            _DriveList.Clear();
        }

        public int GetDriveCount()
        {
            return _DriveList.Count;
        }

        public Drive GetDrive(int Cond)
        {
            if ((Cond - 1) < _DriveList.Count)
            {
                return _DriveList[Cond - 1];
            }
            else
            {
                Drive NoneDrive = new Drive();
                return NoneDrive;
            }
        }

        public List<Drive> GetDriveList()
        {
            return _DriveList;
        }

        /// <summary>
        /// Cond is 1-based; each drive keeps at most 20 powers, and further ones are dropped
        /// without notice.
        /// </summary>
        public void AddTransPower(double TransPower, int Cond)
        {
            if ((_DriveList[Cond - 1].TransPowerList.Count < 20))
            {
                _DriveList[Cond - 1].TransPowerList.Add(TransPower);
            }
        }

        public void ClearTransPowerList(int Cond)
        {
            _DriveList[Cond].TransPowerList.Clear();
        }

        public int GetTransPowerListCount(int Cond)
        {
            return _DriveList[Cond - 1].TransPowerList.Count;
        }

        /// <summary>
        /// Cond is 1-based like the other drive accessors; a condition outside the list or a
        /// missing entry returns 0.
        /// </summary>
        public virtual double GetTransPower(int Cond, int No)
        {
            if (Cond >= 1 && Cond <= _DriveList.Count)
            {
                if ((No - 1) < _DriveList[Cond - 1].TransPowerList.Count)
                {
                    return _DriveList[Cond - 1].TransPowerList[No - 1];
                }
            }
            return 0.0d;
        }

        public List<Load> GetLoadList()
        {
            return _LoadList;
        }
        #endregion

        #region "負荷有無条件"
        /// <summary>
        /// Returns the count after adding, or -1 without adding when 20 entries already exist.
        /// </summary>
        public int AddLoadList(Load Load)
        {
            if (_LoadList.Count < 20)
            {
                _LoadList.Add(Load);
            }
            else
            {
                return -1;
            }
            return _LoadList.Count;
        }

        /// <summary>
        /// Always returns 0, the count after clearing.
        /// </summary>
        public int ClearLoadList()
        {
            _LoadList.Clear();
            return _LoadList.Count;
        }

        /// <summary>
        /// No is 1-based; -1 marks a position with no entry, distinct from the 0 and 1 that LoadChk
        /// holds.
        /// </summary>
        public virtual int GetLoadChk(int No)
        {
            if ((_LoadList.Count > (No - 1)))
            {
                return _LoadList[No - 1].LoadChk;
            }
            else
            {
                return -1;
            }
        }

        public int SetLoadChk(int No, int LoadChk)
        {
            if (_LoadList.Count > (No - 1))
            {
                // Reads the entry, sets LoadChk, stores the entry back at the same index and
                // returns the stored value.
                Load wkLoad = _LoadList[No - 1];
                wkLoad.LoadChk = LoadChk;
                _LoadList[No - 1] = wkLoad;
                return _LoadList[No - 1].LoadChk;
            }
            else
            {
                return -1;
            }
        }
        #endregion

        #region "データ変換"
        /// <summary>
        /// Fills Inputc from Input. Layouts are converted with config.ToLength and re-added through
        /// Inputc.AddLayout, so Inputc's PitchP, PitchB and any zero pitch diameters are derived
        /// again from Inputc's own settings. Drives are written into Inputc's existing drive list
        /// by position, so Inputc must already hold at least as many drives as Input, each with a
        /// TransPowerList at least as long as the source's.
        /// </summary>
        public void CalcData(Input Input, ref Input Inputc)
        {
            int i;
            int j;
            double tp;
            double lt;
            double ts = 0;

            // Inputc's layouts are rebuilt from scratch, while its drives are updated in place
            // below.
            Inputc.ClearLayout();
            for (i = 1; i <= Input.GetLayoutCount(); i++)
            {
                Layout Layout = Input.GetLayout(i);
                Layout.Xcoord = config.ToLength(Input.GetLayout(i).Xcoord);
                Layout.Ycoord = config.ToLength(Input.GetLayout(i).Ycoord);
                Layout.SpanLen = config.ToLength(Input.GetLayout(i).SpanLen);
                Layout.CenterDistance = (float)config.ToLength(Input.GetLayout(i).CenterDistance);
                Layout.OutSide = config.ToLength(Input.GetLayout(i).OutSide);
                Layout.Pitch = config.ToLength(Input.GetLayout(i).Pitch);
                Inputc.AddLayout(Layout);
            }

            List<Drive> Drivel = Inputc.GetDriveList();

            for (int t = 1; t <= Input.GetDriveCount(); t++)
            {
                Drive Drive = Input.GetDrive(t);
                Drive Drivec = Drivel[t - 1];
                Drivec.Cond = Drive.Cond;
                Drivec.Rpm = Drive.Rpm;
                Drivec.Rate = Drive.Rate;
                Drivec.Velocity = Drive.Velocity;

                for (j = 0; j <= (Drive.TransPowerList.Count - 1); j++)
                {
                    tp = Drive.TransPowerList[j];
                    // In mode 0 entry j is shaft j+1's power, converted at that shaft's speed:
                    // drive rpm times the teeth of shaft 1 over the teeth of shaft j+1. With Rpm
                    // 1000, 20 teeth on shaft 1 and 40 on shaft 3, entry 2 is converted at 500
                    // rpm.
                    if (Input.InputMode == 0d)
                    {
                        ts = GetLayoutTeeth(ref Input, 1);
                        lt = GetLayoutTeeth(ref Input, j + 1);
                        // A shaft whose tooth count comes back as 0 gets power 0 instead of a
                        // division by zero.
                        if (lt != 0d)
                        {
                            Drivec.TransPowerList[j] = config.ToPower(tp, Drive.Rpm * (ts / lt));
                        }
                        else
                        {
                            Drivec.TransPowerList[j] = 0d;
                        }
                    }
                    else
                    {
                        // Other modes take the single power in entry 0 and apply it, at drive rpm,
                        // to every shaft whose load flag is 1; all other shafts get 0.
                        if (Input.GetLoadChk(j + 1) == 1)
                        {
                            Drivec.TransPowerList[j] = config.ToPower(Drive.TransPowerList[0], Drive.Rpm);
                        }
                        else
                        {
                            Drivec.TransPowerList[j] = 0d;
                        }
                    }
                }

                // In mode 0 entry 0 is then replaced by the sum of all other converted entries,
                // walking from the end: converted powers [x, 2, 3, 5] become [10, 2, 3, 5].
                if (Input.InputMode == 0d)
                {
                    double TransPower = 0;
                    for (int k = (Drivec.TransPowerList.Count - 1); k >= 0; k--)
                    {
                        if (k == 0)
                        {
                            Drivec.TransPowerList[k] = TransPower;
                        }
                        else
                        {
                            TransPower += Drivec.TransPowerList[k];
                        }
                    }
                }
                Drivel[t - 1] = Drivec;
            }
        }

        /// <summary>
        /// Returns a layout's tooth count: its Teeth if nonzero, otherwise its pitch diameter
        /// divided by this instance's PitchP and multiplied by config.pai, rounded half away from
        /// zero; 0 when both are 0. idx is 1-based, and an index past the end yields a default
        /// Layout through GetLayout.
        /// </summary>
        private double GetLayoutTeeth(ref Input Input, int idx)
        {
            double lt;
            double pd;
            double ts = 0;
            {
                var withBlock = Input.GetLayout(idx);
                lt = withBlock.Teeth;
                pd = withBlock.Pitch;

                if (lt != 0d)
                {
                    ts = lt;
                }
                else if (pd != 0d)
                {
                    ts = (pd / PitchP) * config.pai;
                    ts = Math.Round(ts, MidpointRounding.AwayFromZero);
                }

                return ts;
            }
        }

        /// <summary>
        /// Returns 0 when every layout passes, or -1 after showing MSG_009 with the label of the
        /// failing field. Each length is first converted with config.ToLength while config.UILength
        /// and UIForce are set to the units passed in; the previous units are then restored, and
        /// each value is converted back with config.FromLength, truncated to two decimals and
        /// checked.
        /// </summary>
        public virtual int FromXML(string UILength, string UIForce)
        {
            string wkDisp="";
            int rtn = 0;
            decimal wkDec;
            string _length;
            string _Force;

            _length = config.UILength;
            _Force = config.UIForce;
            config.UILength = UILength;
            config.UIForce = UIForce;

            for (int i = 0; i <= _LayoutList.Count - 1; i++)
            {
                Layout L = _LayoutList[i];
                L.Xcoord = config.ToLength(L.Xcoord);
                L.Ycoord = config.ToLength(L.Ycoord);
                L.OutSide = config.ToLength(L.OutSide);
                L.Pitch = config.ToLength(L.Pitch);
                _LayoutList[i] = L;
            }

            // Restoring has to happen here, because the second loop converts under the restored
            // units.
            config.UILength = _length;
            config.UIForce = _Force;


            wkDec = new decimal();
            wkDisp = "";

            // X and Y are checked by Check.chkCoordinates, OutSide must lie in 0 to 3000 and the
            // pitch diameter in 0 to 99999.99, each tested on the truncated value. The first
            // failure ends the loop, and layouts before the failing one keep their converted
            // values.
            try
            {
                for (int i = 0; i <= _LayoutList.Count - 1; i++)
                {
                    Layout L = _LayoutList[i];
                    L.Xcoord = config.FromLength(L.Xcoord);
                    wkDec = Utils.Truncate(new decimal(L.Xcoord), 2);
                    // wkDisp is set before each check so the catch block can name the field that
                    // failed.
                    wkDisp = "Layout/Pully/X";
                    if (Check.chkCoordinates(Convert.ToDouble(wkDec)) == false)
                        throw new InvaildDataException();

                    L.Ycoord = config.FromLength(L.Ycoord);
                    wkDec = Utils.Truncate(new decimal(L.Ycoord), 2);
                    wkDisp = "Layout/Pully/Y";
                    if (Check.chkCoordinates(Convert.ToDouble(wkDec)) == false)
                        throw new InvaildDataException();

                    L.OutSide = config.FromLength(L.OutSide);
                    wkDec = Utils.Truncate(new decimal(L.OutSide), 2);
                    wkDisp = "Layout/Pully/OutSide";
                    if (Decimal.Compare(wkDec, new decimal(0)) < 0 | Decimal.Compare(new decimal(3000), wkDec) < 0)
                        throw new InvaildDataException();
                    
                    L.Pitch = config.FromLength(L.Pitch);
                    wkDec = Utils.Truncate(new decimal(L.Pitch), 2);
                    wkDisp = "Layout/Pully/PitchDia";
                    if (Convert.ToDouble(wkDec) < 0 | 99999.99 < Convert.ToDouble(wkDec))
                        throw new InvaildDataException();

                    _LayoutList[i] = L;
                }
            }
            catch (InvaildDataException)
            {
                string Msg = My.Resources.ResourceMessage.MSG_009;
                Message.MeaageShow(ref Msg, ref wkDisp);
                rtn = -1;
            }

            return rtn;
        }
        #endregion

        #region "ログ"
        /// <summary>
        /// Joins the four section dumps in a fixed order between start and end markers, each line
        /// ending in CRLF.
        /// </summary>
        public string FlashLog()
        {
            string space = "     ";
            StringBuilder sb = new StringBuilder();
            sb.Append("Class Input >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append(FlashLog_InputData());
            sb.Append(FlashLog_LayoutList());
            sb.Append(FlashLog_DriveList());
            sb.Append(FlashLog_LoadList());
            sb.Append("Class Input <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");

            return sb.ToString();

        }


        /// <summary>
        /// Each line holds a Japanese label with the meanings of the value's codes, then the
        /// property name and its value.
        /// </summary>
        public string FlashLog_InputData()
        {
            string space = "     ";
            StringBuilder sb = new StringBuilder();
            sb.Append("InputData >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            InputData InputData = this.InputData;
            sb.Append("タイプID(0:シングル 1:ダブル) TypeID:").Append(InputData.TypeID.ToString()).Append("\r\n");
            sb.Append("仕様ID(0:自動) SpecID:").Append(InputData.SpecID.ToString()).Append("\r\n");
            sb.Append("歯形ID(0:自動) ProfileID:").Append(InputData.ProfileID.ToString()).Append("\r\n");
            sb.Append("回転方向(0:右 1:左) Rotation:").Append(InputData.Rotation.ToString()).Append("\r\n");
            sb.Append("過負荷係数(ギガトルク以外) ExceptSF:").Append(InputData.ExceptSF.ToString()).Append("\r\n");
            sb.Append("過負荷係数(ギガトルク) GxSF:").Append(InputData.GxSF.ToString()).Append("\r\n");
            sb.Append("動力単位(1:kW 2:W 3:HP 4:PS 5:Nm 6:Ncm 7:lbin 8:lbft) PowerUnit:").Append(InputData.PowerUnit.ToString()).Append("\r\n");
            sb.Append("負荷入力種別(0:実負荷入力 1:モータ負荷入力) InputMode:").Append(InputData.InputMode.ToString()).Append("\r\n");
            sb.Append("プーリ歯ピッチ(計算用) PitchP:").Append(InputData.PitchP.ToString()).Append("\r\n");
            sb.Append("ベルト歯ピッチ(計算用) PitchB:").Append(InputData.PitchB.ToString()).Append("\r\n");
            sb.Append("InputData <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            return sb.ToString();

        }


        public string FlashLog_LayoutList()
        {
            string space = "     ";
            StringBuilder sb = new StringBuilder();
            sb.Append("LayoutList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("レイアウト条件リスト:LayoutList").Append("\r\n");
            foreach (Layout Layout in _LayoutList)
            {
                sb.Append(space).Append("----->>").Append("\r\n");
                sb.Append(space).Append("軸番号 No:").Append(Layout.No.ToString()).Append("\r\n");
                sb.Append(space).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString()).Append("\r\n");
                sb.Append(space).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString()).Append("\r\n");
                sb.Append(space).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString()).Append("\r\n");
                sb.Append(space).Append("歯数 Teeth:").Append(Layout.Teeth.ToString()).Append("\r\n");
                sb.Append(space).Append("外径 OutSide:").Append(Layout.OutSide.ToString()).Append("\r\n");
                sb.Append(space).Append("ピッチ径 Pitch:").Append(Layout.Pitch.ToString()).Append("\r\n");
                sb.Append(space).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString()).Append("\r\n");
                sb.Append(space).Append("噛合歯数 Meshing:").Append(Layout.Meshing.ToString()).Append("\r\n");
                sb.Append(space).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString()).Append("\r\n");
                sb.Append(space).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString()).Append("\r\n");
                sb.Append(space).Append("<<-----").Append("\r\n");
            }
            sb.Append("LayoutList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            return sb.ToString();

        }


        public string FlashLog_DriveList()
        {
            string space = "     ";
            StringBuilder sb = new StringBuilder();
            sb.Append("DriveList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("負荷条件リスト:DriveList").Append("\r\n");

            foreach (Drive Drive in _DriveList)
            {
                sb.Append(space).Append("----->>").Append("\r\n");
                sb.Append(space).Append("条件番号 Cond:").Append(Drive.Cond.ToString()).Append("\r\n");
                sb.Append(space).Append("駆動軸回転数 Rpm:").Append(Drive.Rpm.ToString()).Append("\r\n");
                sb.Append(space).Append("使用頻度 Rate:").Append(Drive.Rate.ToString()).Append("\r\n");
                sb.Append(space).Append("ベルト速度 Velocity:").Append(Drive.Velocity.ToString()).Append("\r\n");
                // idx numbers the powers from 1, matching the 1-based No used by GetTransPower.
                int idx = 1;
                foreach (double TransPower in Drive.TransPowerList)
                {
                    sb.Append(space).Append(space).Append("伝動動力 " + idx.ToString() + ":").Append(TransPower.ToString()).Append("\r\n");
                    idx += 1;
                }
                sb.Append(space).Append("<<-----").Append("\r\n");
            }
            sb.Append("DriveList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");
            return sb.ToString();
        }


        public string FlashLog_LoadList()
        {
            string space = "     ";
            StringBuilder sb = new StringBuilder();
            sb.Append("LoadList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");
            sb.Append("負荷条件_負荷有無リスト:LoadList").Append("\r\n");
            foreach (Load Load in _LoadList)
            {
                sb.Append(space).Append("----->>").Append("\r\n");
                sb.Append(space).Append("軸番号 No:").Append(Load.No.ToString()).Append("\r\n");
                sb.Append(space).Append("負荷有無(0:なし 1:あり) LoadChk:").Append(Load.LoadChk.ToString()).Append("\r\n");
                sb.Append(space).Append("<<-----").Append("\r\n");
            }
            sb.Append("LoadList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");

            return sb.ToString();
        }
        #endregion

    }

}
