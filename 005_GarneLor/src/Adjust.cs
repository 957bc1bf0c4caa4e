/*
 * Holds the layout-adjustment state of a timing-belt design: the chosen belt candidate, the
 * standard-belt list, target and calculated tooth counts, several layout snapshot lists, and the
 * linear, rotational and spring move settings. Many properties forward straight to the shared
 * Adjustments object, so replacing that object through its setter swaps what all of them read and
 * write. FromXML runs the stored arm and spring values through config's unit conversions,
 * validates them, and copies accepted values into the F-prefixed fields. TargetTeeth_StdBelt maps
 * the candidate's belt length onto the standard-belt list. FlashLog dumps the whole state as
 * indented text.
 */
using System;
using System.Collections.Generic;
using System.Text;
using ClassLibrary;

namespace GarneLor
{
    /// <summary>
    /// レイアウト調整部　クラス
    /// </summary>
    /// <remarks></remarks>
    [Serializable()]
    public class Adjust
    {

        /// <summary>
        /// Backing object for most of the state; the forwarding properties below all reach through
        /// it, so swapping it via the Adjustments setter changes what every one of them reads.
        /// </summary>
        private Adjustments _Adjustments;

        /// <summary>
        /// 標準ベルト情報リスト
        /// </summary>
        /// <remarks></remarks>
        private List<TimingBelt.StdBeltNames> _StdBeltList;


        /// <summary>
        /// ベルト候補選択番号
        /// </summary>
        /// <remarks></remarks>
        private int _RecommendID;

        /// <summary>
        /// レイアウト調整を操作したかを表すフラグ
        /// </summary>
        /// <remarks></remarks>
        private bool _Renew;

        /// <summary>
        /// バネ計算時データ 
        /// </summary>
        /// <remarks></remarks>
        private MovedSpring _MovedSpring;

        /// <summary>
        /// 目標歯数(ワーク)
        /// </summary>
        /// <remarks></remarks>
        private string _WTargetTeeth;

        /// <summary>
        /// 目標歯数(最初)
        /// </summary>
        /// <remarks></remarks>
        private string _FTargetTeeth;

        /// <summary>
        /// 歯数調整フラグ (TRUE：無し FALSE：あり)
        /// </summary>
        /// <remarks></remarks>
        private bool _Flg;

        /// <summary>
        /// 入力データを保持しておく
        /// </summary>
        /// <remarks></remarks>
        private InputData _InputData;

        /// <summary>
        /// コンストラクタ　
        /// </summary>
        public Adjust()
        {
            // The four layout lists start empty rather than null, so FlashLog's loops over them
            // work on a new instance; the move objects reached by FLinearMove, ArmView and similar
            // properties are not created here.
            _Adjustments = new Adjustments();
            this._StdBeltList = new List<TimingBelt.StdBeltNames>();
            _Adjustments.LayoutList = new List<Layout>();
            _Adjustments.LayoutListW = new List<Layout>();
            _Adjustments.LayoutListB = new List<Layout>();
            _Adjustments.LayoutListF = new List<Layout>();
            // -1 is below any zero-based row index, so it marks that no belt candidate row is
            // chosen yet.
            _RecommendID = -1;
            // Stays false until a caller sets Renew; nothing in this class sets it to true.
            _Renew = false;
        }

        /// <summary>
        /// レイアウト調整を操作したか
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public bool Renew
        {
            get { return _Renew; }
            set { _Renew = value; }
        }

        /// <summary>
        /// 歯数調整フラグ (TRUE：無し FALSE：あり)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public bool Flg
        {
            get { return _Flg; }
            set { _Flg = value; }
        }

        /// <summary>
        /// 入力データ
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public InputData InputData
        {
            // Kept for callers only; neither FromXML nor FlashLog reads it.
            get { return _InputData; }
            set { _InputData = value; }
        }

        /// <summary>
        /// 直線移動軸番号(最初)
        /// </summary>
        public virtual int FLinearMove
        {
            // Reads and writes FNo on the LinearMove object inside Adjustments, so that object
            // must exist first; LinearMove.No is a separate value.
            get { return _Adjustments.LinearMove.FNo; }
            set { _Adjustments.LinearMove.FNo = value; }
        }

        /// <summary>
        /// 回転移動軸番号(最初)
        /// </summary>
        public virtual int FRotationalMove
        {
            // Same pattern as FLinearMove, applied to the RotationalMove object.
            get { return _Adjustments.RotationalMove.FNo; }
            set { _Adjustments.RotationalMove.FNo = value; }
        }

        /// <summary>
        /// 目標歯数
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public int TargetTeeth
        {
            // Kept as an int inside Adjustments, while the working and first target counts below
            // are kept in this class as strings.
            get { return _Adjustments.TargetTeeth; }
            set { _Adjustments.TargetTeeth = value; }
        }

        /// <summary>
        /// 目標歯数(ワーク)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public int WTargetTeeth
        {
            // Stored as a string and converted through the Visual Basic runtime on each access;
            // the setter writes the decimal form of the int, so any value set here reads back
            // unchanged.
            get { return Microsoft.VisualBasic.CompilerServices.Conversions.ToInteger(_WTargetTeeth); }
            set { _WTargetTeeth = Microsoft.VisualBasic.CompilerServices.Conversions.ToString(value); }
        }

        /// <summary>
        /// 目標歯数(最初)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public string FTargetTeeth
        {
            // Exposed as the raw string with no conversion, unlike WTargetTeeth.
            get { return _FTargetTeeth; }
            set { _FTargetTeeth = value; }
        }

        /// <summary>
        /// 計算ベルト歯数
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public double CalcTeeth
        {
            get { return _Adjustments.CalcTeeth; }
            set { _Adjustments.CalcTeeth = value; }
        }

        /// <summary>
        /// 計算ベルト長さ
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual double CalcLength
        {
            get { return _Adjustments.CalcLength; }
            set { _Adjustments.CalcLength = value; }
        }

        /// <summary>
        /// ベルト候補
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public BeltRecommend BeltRecommend
        {
            // TargetTeeth_StdBelt reads BeltLength from this object, and FlashLog prints all of
            // its fields and both of its lists.
            get { return _Adjustments.BeltRecommend; }
            set { _Adjustments.BeltRecommend = value; }
        }

        /// <summary>
        /// レイアウト計算経過リスト
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public List<Layout> LayoutList
        {
            // The getter returns the list held in Adjustments itself, so adding to or clearing it
            // changes the stored state directly; the setter replaces the list object. The W, B and
            // F lists below behave the same way.
            get { return _Adjustments.LayoutList; }
            set { _Adjustments.LayoutList = value; }
        }

        /// <summary>
        /// レイアウト計算経過リスト(ワーク)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public List<Layout> LayoutListW
        {
            get { return _Adjustments.LayoutListW; }
            set { _Adjustments.LayoutListW = value; }
        }

        /// <summary>
        /// レイアウト計算経過リスト(一つ前)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public List<Layout> LayoutListB
        {
            get { return _Adjustments.LayoutListB; }
            set { _Adjustments.LayoutListB = value; }
        }

        /// <summary>
        /// レイアウト計算経過リスト(最初)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public List<Layout> LayoutListF
        {
            get { return _Adjustments.LayoutListF; }
            set { _Adjustments.LayoutListF = value; }
        }

        /// <summary>
        /// 標準ベルト情報リスト
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public List<TimingBelt.StdBeltNames> StdBeltList
        {
            // TargetTeeth_StdBelt searches this list by StdBeltLength and needs at least one
            // entry.
            get { return _StdBeltList; }
            set { _StdBeltList = value; }
        }

        /// <summary>
        ///  ベルト候補選択番号
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public int RecommendID
        {
            // Stored as given; nothing in this class checks it against the range of any list.
            get { return _RecommendID; }
            set { _RecommendID = value; }
        }


        /// <summary>
        /// レイアウト調整
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public Adjustments Adjustments
        {
            // Replacing this object also replaces the lists created in the constructor, since the
            // forwarding properties all go through it.
            get { return _Adjustments; }
            set { _Adjustments = value; }
        }

        /// <summary>
        /// 直線移動
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual LinearMove LinearMove
        {
            get { return _Adjustments.LinearMove; }
            set { _Adjustments.LinearMove = value; }
        }

        /// <summary>
        /// 回転移動
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual RotationalMove RotationalMove
        {
            get { return _Adjustments.RotationalMove; }
            set { _Adjustments.RotationalMove = value; }
        }

        /// <summary>
        /// アーム表示
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual int ArmView
        {
            // Forwards two levels down, so the RotationalMove object inside Adjustments must be
            // set before this is used.
            get { return _Adjustments.RotationalMove.ArmView; }
            set { _Adjustments.RotationalMove.ArmView = value; }
        }

        /// <summary>
        /// アーム表示
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual int ArmViewB
        {
            // A separate ArmViewB field on the same RotationalMove object, read and written
            // independently of ArmView.
            get { return _Adjustments.RotationalMove.ArmViewB; }
            set { _Adjustments.RotationalMove.ArmViewB = value; }
        }

        /// <summary>
        /// 回転移動(バネ計算)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual SpringMove SpringMove
        {
            // SpringChk further down reaches into this same object.
            get { return _Adjustments.SpringMove; }
            set { _Adjustments.SpringMove = value; }
        }

        /// <summary>
        /// 移動方法(0：直線移動 1:回転移動)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual int MoveType
        {
            get { return _Adjustments.MoveType; }
            set { _Adjustments.MoveType = value; }
        }

        /// <summary>
        /// 移動方法(0：直線移動 1:回転移動)(最初)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual int FMoveType
        {
            // Kept next to MoveType so that the first setting stays available after MoveType
            // changes; this class never copies one into the other.
            get { return _Adjustments.FMoveType; }
            set { _Adjustments.FMoveType = value; }
        }

        /// <summary>
        /// バネ計算(0:なし、1:あり)
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public virtual int SpringChk
        {
            // Forwards into SpringMove, the same object the SpringMove property exposes.
            get { return _Adjustments.SpringMove.SpringChk; }
            set { _Adjustments.SpringMove.SpringChk = value; }
        }

        /// <summary>
        /// 張力との角度
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public double AngleTension
        {
            // _MovedSpring itself is never assigned in this class; this and the next three
            // properties only read and write its members, and the constructor leaves the field at
            // its default.
            get { return _MovedSpring.AngleTension; }
            set { _MovedSpring.AngleTension = value; }
        }

        /// <summary>
        /// バネとの角度
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public double AngleSpring
        {
            get { return _MovedSpring.AngleSpring; }
            set { _MovedSpring.AngleSpring = value; }
        }

        /// <summary>
        /// 張力荷重
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public double BeltForce
        {
            get { return _MovedSpring.BeltForce; }
            set { _MovedSpring.BeltForce = value; }
        }

        /// <summary>
        /// バネ荷重
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public double SpringForce
        {
            get { return _MovedSpring.SpringForce; }
            set { _MovedSpring.SpringForce = value; }
        }

        /// <summary>
        /// 目標歯数
        /// </summary>
        /// <value></value>
        /// <returns></returns>
        /// <remarks></remarks>
        public int TargetTeeth_StdBelt
        {
            // Read-only and recomputed on every read from StdBeltList and BeltRecommend, which
            // both have to be set beforehand.
            get
            {
                int i;

                // Walks the list from its last entry down and stops at the first entry whose
                // StdBeltLength does not exceed BeltRecommend.BeltLength; when the list is ordered
                // by ascending length, that is the longest standard belt not longer than the
                // candidate. Example with lengths 100, 200, 300 and BeltLength 250: index 2 fails
                // (250 < 300), index 1 passes, so entry 1's teeth are returned.
                for (i = this.StdBeltList.Count - 1; i >= 0; i--)
                {
                    if (this.BeltRecommend.BeltLength >= this.StdBeltList[i].StdBeltLength)
                    {
                        break;
                    }
                }

                // i ends at -1 only when every entry is longer than the candidate belt (BeltLength
                // 50 in the example above), and the first entry's teeth are returned instead. Both
                // branches index the list, so it must hold at least one entry.
                if (i < 0)
                {
                    return this.StdBeltList[0].StdBeltTeeth;
                }
                else
                {
                    return this.StdBeltList[i].StdBeltTeeth;
                }
            }
        }

        /// <summary>
        /// XML -> クラス
        /// </summary>
        /// <param name="UILength"></param>
        /// <param name="UIForce"></param>
        /// <returns>0：OK/-1：NG</returns>
        /// <remarks></remarks>
        public int FromXML(string UILength, string UIForce)
        {
            // Works in two phases over the RotationalMove and SpringMove values. First the
            // D-prefixed values go through config.ToLength and ToTension under the units passed
            // in, filling X, Y, Length and Tension. Then, under config's own units again, those
            // fields go back through FromLength and FromTension into the D-prefixed fields and are
            // checked. Returns 0 when every check passes; otherwise it shows MSG_009 naming the
            // failing field and returns -1.
            string bkUILength;
            string bkUIForce;
            string sErrFld;
            int ret;
            decimal wrk;

            //保存
            bkUILength = config.UILength;
            // config's unit settings are shared with the rest of the program, so both are saved
            // here and put back once the first phase is done.
            bkUIForce = config.UIForce;

            //単位変更
            config.UILength = UILength;
            // While these are set, the ToLength and ToTension calls below read the D-prefixed
            // values under the caller's units rather than the configured ones.
            config.UIForce = UIForce;

            //逐次変換
            _Adjustments.RotationalMove.X = config.ToLength(_Adjustments.RotationalMove.DX);
            _Adjustments.RotationalMove.Y = config.ToLength(_Adjustments.RotationalMove.DY);
            _Adjustments.RotationalMove.Length = config.ToLength(_Adjustments.RotationalMove.DLength);
            _Adjustments.SpringMove.Length = config.ToLength(_Adjustments.SpringMove.DLength);
            _Adjustments.SpringMove.Tension = config.ToTension(_Adjustments.SpringMove.DTension);

            //復元
            config.UILength = bkUILength;
            // The order matters: the restore sits between the two phases, so the FromLength and
            // FromTension calls in the try block use config's original units. Moving it after the
            // try block would run both phases under the caller's units.
            config.UIForce = bkUIForce;

            //変換/チェック
            wrk = 0;
            // sErrFld is set to the path of the field about to be checked, so the catch block can
            // report which field failed; wrk holds the two-place value each check looks at.
            sErrFld = "";
            try
            {
                // DX keeps the full converted value; only the two-place value from Utils.Truncate
                // goes to Check.chkCoordinates, so the check sees just the first two decimals.
                _Adjustments.RotationalMove.DX =  config.FromLength(_Adjustments.RotationalMove.X);//mm
                wrk = Utils.Truncate(new decimal(_Adjustments.RotationalMove.DX),2);//小数点2桁
                sErrFld = "Adjustments/RotationalMove/X";
                if (Check.chkCoordinates(Convert.ToDouble(wrk)) == false)
                {
                    throw new InvaildDataException();
                }
                // The F-prefixed copy is written only after its check passes, so a rejected X
                // leaves FDX at its earlier value.
                _Adjustments.RotationalMove.FDX = _Adjustments.RotationalMove.DX;

                _Adjustments.RotationalMove.DY = config.FromLength(_Adjustments.RotationalMove.Y);//mm
                wrk = Utils.Truncate(new decimal(_Adjustments.RotationalMove.DY), 2);
                sErrFld = "Adjustments/RotationalMove/Y";
                if (Check.chkCoordinates(Convert.ToDouble(wrk)) == false)
                {
                    throw new InvaildDataException();
                }
                _Adjustments.RotationalMove.FDY = _Adjustments.RotationalMove.DY;
                
                _Adjustments.RotationalMove.DLength = config.FromLength(_Adjustments.RotationalMove.Length);//mm
                wrk = Utils.Truncate(new decimal(_Adjustments.RotationalMove.DLength), 2);
                sErrFld = "Adjustments/RotationalMove/Length";
                // A length of zero or less is rejected only while RotationalMove.No is not 0; with
                // No equal to 0, any length passes. The & operator evaluates both sides, which has
                // no side effects here.
                if ((_Adjustments.RotationalMove.No != 0) & (wrk <= 0))
                {
                    throw new InvaildDataException();
                }
                _Adjustments.RotationalMove.FDLength = _Adjustments.RotationalMove.DLength;

                _Adjustments.SpringMove.DLength = config.FromLength(_Adjustments.SpringMove.Length);//mm
                wrk = Utils.Truncate(new decimal(_Adjustments.SpringMove.DLength), 2);
                sErrFld = "Adjustments/SpringMove/Pivot";
                // The spring attachment point must lie between 0 and the arm length inclusive,
                // with both compared at two decimals. Example: with arm length 50.00, a spring
                // length of 50.004 truncates to 50.00 and passes, while 50.01 or -0.5 is rejected.
                if ((wrk < 0) || (Utils.Truncate(new decimal(_Adjustments.RotationalMove.DLength), 2) < wrk)) //バネ掛所
                {
                    throw new InvaildDataException();
                }
                // FDLength comes from a second FromLength call on SpringMove.Length instead of
                // being copied from DLength, as the arm fields are.
                _Adjustments.SpringMove.FDLength = config.FromLength(_Adjustments.SpringMove.Length);

                // The tension goes into both DTension and FDTension with no range check, so any
                // value that reaches this point is accepted.
                _Adjustments.SpringMove.DTension = config.FromTension(_Adjustments.SpringMove.Tension);//バネ定数  N/mm
                _Adjustments.SpringMove.FDTension = config.FromTension(_Adjustments.SpringMove.Tension);//バネ定数  N/mm
                
            }
            catch(InvaildDataException)
            {
                // Fields converted before the failing check keep their new D and F values, because
                // nothing set earlier in the try block is rolled back. config's units were already
                // restored before the checks began.
                string sMseage;
                sMseage = GarneLor.My.Resources.ResourceMessage.MSG_009;
                Message.MeaageShow(ref sMseage, ref sErrFld);
                ret = -1;
                return ret;
            }
            // Reached only when all of the checks pass.
            return 0;
        }

        /// <summary>
        /// デバッグ出力
        /// </summary>
        /// <returns></returns>
        /// <remarks></remarks>
        public string FlashLog()
        {
            // Builds a human-readable dump of the whole object with CRLF line ends, reading state
            // without changing it. Nested items are framed by '----->>' and '<<-----' lines and
            // indented by one testStr per level.
            string testStr;
            var sb = new StringBuilder();
            // Five spaces make one indent level; nested lists repeat it two or three times.
            testStr = "     ";
            sb.Append("Class Adjust >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append("\r\n");


            sb.Append("ベルト候補一覧選択行").Append("\r\n");
            sb.Append("RecommendID:").Append(_RecommendID.ToString()).Append("\r\n");

            sb.Append("レイアウト調整を操作したか").Append("\r\n");
            sb.Append("Renew:").Append(_Renew.ToString()).Append("\r\n");

            sb.Append("レイアウト調整データ:Adjustments").Append("\r\n");
            // Local alias for _Adjustments that shadows the Adjustments property inside this
            // method, so every 'Adjustments.' below reads the field's object directly.
            var Adjustments = _Adjustments;
            sb.Append("目標ベルト歯数 TargetTeethz:").Append(Adjustments.TargetTeeth.ToString()).Append("\r\n");
            sb.Append("計算ベルト歯数 CalcTeeth:").Append(Adjustments.CalcTeeth.ToString()).Append("\r\n");
            sb.Append("計算ベルト長さ CalcLength:").Append(Adjustments.CalcLength.ToString()).Append("\r\n");
            sb.Append("選択ベルト候補 BeltRecommend:").Append("\r\n");
            sb.Append(testStr).Append("ベルト種別ID SpecId:").Append(Adjustments.BeltRecommend.SpecId.ToString()).Append("\r\n");
            sb.Append(testStr).Append("ベルト種別名 SpecName:").Append(Adjustments.BeltRecommend.SpecName).Append("\r\n");
            sb.Append(testStr).Append("歯形ID ProfileID:").Append(Adjustments.BeltRecommend.ProfileID.ToString()).Append("\r\n");
            sb.Append(testStr).Append("歯形名 ProfileName:").Append(Adjustments.BeltRecommend.ProfileName).Append("\r\n");
            sb.Append(testStr).Append("歯ピッチ Pitch:").Append(Adjustments.BeltRecommend.Pitch.ToString()).Append("\r\n");
            sb.Append(testStr).Append("計算ベルト歯数 CalcTeeth:").Append(Adjustments.BeltRecommend.CalcTeeth.ToString()).Append("\r\n");
            sb.Append(testStr).Append("ベルト長さ BeltLength:").Append(Adjustments.BeltRecommend.BeltLength.ToString()).Append("\r\n");
            sb.Append(testStr).Append("計算ベルト幅 CalcWidth:").Append(Adjustments.BeltRecommend.CalcWidth.ToString()).Append("\r\n");
            sb.Append(testStr).Append("選定ベルト幅 RecommendWidth:").Append(Adjustments.BeltRecommend.RecommendWidth.ToString()).Append("\r\n");
            sb.Append(testStr).Append("駆動プーリ径 DrivePully:").Append(Adjustments.BeltRecommend.DrivePully.ToString()).Append("\r\n");
            sb.Append(testStr).Append("最大ベルト速度 MaxVelocity:").Append(Adjustments.BeltRecommend.MaxVelocity.ToString()).Append("\r\n");
            sb.Append(testStr).Append("最大初張力 MaxPower:").Append(Adjustments.BeltRecommend.MaxPower.ToString()).Append("\r\n");
            sb.Append(testStr).Append("過負荷係数 ServiceFactor:").Append(Adjustments.BeltRecommend.ServiceFactor.ToString()).Append("\r\n");
            sb.Append(testStr).Append("標準幅フラグ 0:標準 1:標準外 StdFlag:").Append(Adjustments.BeltRecommend.StdFlag.ToString()).Append("\r\n");
            sb.Append(testStr).Append("レイアウトリスト LayoutList:").Append("\r\n");
            // Only the two lists inside BeltRecommend are checked for null; an unset list just
            // leaves its heading with no entries under it.
            if (Adjustments.BeltRecommend.LayoutList != null)
            {
                foreach(Layout Layout in Adjustments.BeltRecommend.LayoutList)
                {
                    sb.Append(testStr).Append(testStr).Append("----->>").Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("軸番号 No:").Append(Layout.No.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("歯数 Teeth:").Append(Layout.Teeth.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("外径 OutSide:").Append(Layout.OutSide.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("ピッチ径 Pitch:").Append(Layout.Pitch.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("噛合歯数 Meshing:").Append(Layout.Meshing.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("<<-----").Append("\r\n");
                }
            }
            sb.Append(testStr).Append("伝動動力リスト CondInfoList:").Append("\r\n");
            if (Adjustments.BeltRecommend.CondInfoList != null)
            {
                foreach(CondInfo condInfo in Adjustments.BeltRecommend.CondInfoList)
                {
                    sb.Append(testStr).Append(testStr).Append("----->>").Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("条件No Cond:").Append(condInfo.Cond.ToString()).Append("\r\n");
                    sb.Append(testStr).Append(testStr).Append("伝動動力情報リスト DriveInfoList:").Append("\r\n");
                    // DriveInfoList is iterated without its own null check, so each CondInfo that
                    // reaches here has to carry a list.
                    foreach(DriveInfo driveInfo in condInfo.DriveInfoList)
                    {
                        sb.Append(testStr).Append(testStr).Append(testStr).Append("----->>").Append("\r\n");
                        // These values go to StringBuilder.Append without ToString, so the Append
                        // overload chosen by each field's type does the formatting.
                        sb.Append(testStr).Append(testStr).Append(testStr).Append("軸No No:").Append(driveInfo.No).Append("\r\n");
                        sb.Append(testStr).Append(testStr).Append(testStr).Append("必要幅 NeedWidth:").Append(driveInfo.NeedWidth).Append("\r\n");
                        sb.Append(testStr).Append(testStr).Append(testStr).Append("基準伝動容量 AKW:").Append(driveInfo.AKW).Append("\r\n");
                        sb.Append(testStr).Append(testStr).Append(testStr).Append("幅係数定数 Widfk:").Append(driveInfo.Widfk).Append("\r\n");
                        sb.Append(testStr).Append(testStr).Append(testStr).Append("<<-----").Append("\r\n");
                    }
                    sb.Append(testStr).Append(testStr).Append("<<-----").Append("\r\n");
                }
            }
            sb.Append("レイアウトリスト(決定) LayoutList:").Append("\r\n");
            // The four layout lists are created by the constructor, so on a fresh object these
            // sections print a heading with no entries. Each entry prints the same eleven fields
            // as the candidate's layouts, one indent level shallower.
            foreach(Layout Layout in Adjustments.LayoutList)
            {
                sb.Append(testStr).Append("----->>").Append("\r\n");
                sb.Append(testStr).Append("軸番号 No:").Append(Layout.No.ToString()).Append("\r\n");
                sb.Append(testStr).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString()).Append("\r\n");
                sb.Append(testStr).Append("歯数 Teeth:").Append(Layout.Teeth.ToString()).Append("\r\n");
                sb.Append(testStr).Append("外径 OutSide:").Append(Layout.OutSide.ToString()).Append("\r\n");
                sb.Append(testStr).Append("ピッチ径 Pitch:").Append(Layout.Pitch.ToString()).Append("\r\n");
                sb.Append(testStr).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString()).Append("\r\n");
                sb.Append(testStr).Append("噛合歯数 Meshing:").Append(Layout.Meshing.ToString()).Append("\r\n");
                sb.Append(testStr).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString()).Append("\r\n");
                sb.Append(testStr).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString()).Append("\r\n");
                sb.Append(testStr).Append("<<-----").Append("\r\n");
            }
            // Working-copy layouts, printed entry by entry in the same format as the section
            // above.
            sb.Append("レイアウトリスト(ワーク) LayoutListW:").Append("\r\n");
            foreach(Layout Layout in Adjustments.LayoutListW)
            {
                sb.Append(testStr).Append("----->>").Append("\r\n");
                sb.Append(testStr).Append("軸番号 No:").Append(Layout.No.ToString()).Append("\r\n");
                sb.Append(testStr).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString()).Append("\r\n");
                sb.Append(testStr).Append("歯数 Teeth:").Append(Layout.Teeth.ToString()).Append("\r\n");
                sb.Append(testStr).Append("外径 OutSide:").Append(Layout.OutSide.ToString()).Append("\r\n");
                sb.Append(testStr).Append("ピッチ径 Pitch:").Append(Layout.Pitch.ToString()).Append("\r\n");
                sb.Append(testStr).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString()).Append("\r\n");
                sb.Append(testStr).Append("噛合歯数 Meshing:").Append(Layout.Meshing.ToString()).Append("\r\n");
                sb.Append(testStr).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString()).Append("\r\n");
                sb.Append(testStr).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString()).Append("\r\n");
                sb.Append(testStr).Append("<<-----").Append("\r\n");
            }
            // The previous-step layouts, again with the same per-entry fields.
            sb.Append("レイアウトリスト(一つ前) LayoutListB:").Append("\r\n");
            foreach(Layout Layout in Adjustments.LayoutListB)
            {
                sb.Append(testStr).Append("----->>").Append("\r\n");
                sb.Append(testStr).Append("軸番号 No:").Append(Layout.No.ToString()).Append("\r\n");
                sb.Append(testStr).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString()).Append("\r\n");
                sb.Append(testStr).Append("歯数 Teeth:").Append(Layout.Teeth.ToString()).Append("\r\n");
                sb.Append(testStr).Append("外径 OutSide:").Append(Layout.OutSide.ToString()).Append("\r\n");
                sb.Append(testStr).Append("ピッチ径 Pitch:").Append(Layout.Pitch.ToString()).Append("\r\n");
                sb.Append(testStr).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString()).Append("\r\n");
                sb.Append(testStr).Append("噛合歯数 Meshing:").Append(Layout.Meshing.ToString()).Append("\r\n");
                sb.Append(testStr).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString()).Append("\r\n");
                sb.Append(testStr).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString()).Append("\r\n");
                sb.Append(testStr).Append("<<-----").Append("\r\n");
            }

            // The first layouts, which close the run of four layout sections.
            sb.Append("レイアウトリスト(最初) LayoutListF:").Append("\r\n");
            foreach(Layout Layout in Adjustments.LayoutListF)
            {
                sb.Append(testStr).Append("----->>").Append("\r\n");
                sb.Append(testStr).Append("軸番号 No:").Append(Layout.No.ToString()).Append("\r\n");
                sb.Append(testStr).Append("X座標 Xcoord:").Append(Layout.Xcoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("Y座標 Ycoord:").Append(Layout.Ycoord.ToString()).Append("\r\n");
                sb.Append(testStr).Append("プーリ位置(0:内 1:外) InOut:").Append(Layout.InOut.ToString()).Append("\r\n");
                sb.Append(testStr).Append("歯数 Teeth:").Append(Layout.Teeth.ToString()).Append("\r\n");
                sb.Append(testStr).Append("外径 OutSide:").Append(Layout.OutSide.ToString()).Append("\r\n");
                sb.Append(testStr).Append("ピッチ径 Pitch:").Append(Layout.Pitch.ToString()).Append("\r\n");
                sb.Append(testStr).Append("接触角度 ArcContact:").Append(Layout.ArcContact.ToString()).Append("\r\n");
                sb.Append(testStr).Append("噛合歯数 Meshing:").Append(Layout.Meshing.ToString()).Append("\r\n");
                sb.Append(testStr).Append("スパン長 SpanLen:").Append(Layout.SpanLen.ToString()).Append("\r\n");
                sb.Append(testStr).Append("軸間距離 CenterDistance:").Append(Layout.CenterDistance.ToString()).Append("\r\n");
                sb.Append(testStr).Append("<<-----").Append("\r\n");
            }

            // For the linear move, only its number and direction are printed.
            sb.Append("移動方法(0：直線移動 1:回転移動) MoveType:").Append(Adjustments.MoveType.ToString()).Append("\r\n");
            sb.Append("直線移動 LinearMove:").Append("\r\n");
            sb.Append(testStr).Append("軸No No:").Append(Adjustments.LinearMove.No.ToString()).Append("\r\n");
            sb.Append(testStr).Append("移動角度 Direction:").Append(Adjustments.LinearMove.Direction.ToString()).Append("\r\n");

            // The rotational and spring sections print the display-unit fields (X, Y, Length,
            // Tension) that FromXML fills, not the D-prefixed values it validates.
            sb.Append("回転移動 RotationalMove:").Append("\r\n");
            sb.Append(testStr).Append("軸No No:").Append(Adjustments.RotationalMove.No).Append("\r\n");
            sb.Append(testStr).Append("アーム支点X座標 X:").Append(Adjustments.RotationalMove.X).Append("\r\n");
            sb.Append(testStr).Append("アーム支点Y座標 Y:").Append(Adjustments.RotationalMove.Y).Append("\r\n");
            sb.Append(testStr).Append("アーム長さ Length:").Append(Adjustments.RotationalMove.Length).Append("\r\n");
            sb.Append(testStr).Append("アーム表示(0:非表示 1:表示) ArmView:").Append(Adjustments.RotationalMove.ArmView).Append("\r\n");

            // SpringView and the load-line end points are not exposed by any property of this
            // class, so this dump is the only place here where they appear.
            sb.Append("回転移動 SpringMove:").Append("\r\n");
            sb.Append(testStr).Append("バネ計算(0:なし　1:あり) SpringChk:").Append(Adjustments.SpringMove.SpringChk).Append("\r\n");
            sb.Append(testStr).Append("アーム支点から作用点までの長さ Length:").Append(Adjustments.SpringMove.Length).Append("\r\n");
            sb.Append(testStr).Append("ベルト張力 Tension:").Append(Adjustments.SpringMove.Tension).Append("\r\n");
            sb.Append(testStr).Append("張力荷重線終点X座標 Tensionx:").Append(Adjustments.SpringMove.Tensionx).Append("\r\n");
            sb.Append(testStr).Append("張力荷重線終点Y座標 Tensiony:").Append(Adjustments.SpringMove.Tensiony).Append("\r\n");
            sb.Append(testStr).Append("バネ荷重線開始点X座標 Springx:").Append(Adjustments.SpringMove.Springx).Append("\r\n");
            sb.Append(testStr).Append("バネ荷重線開始点Y座標 Springy:").Append(Adjustments.SpringMove.Springy).Append("\r\n");
            sb.Append(testStr).Append("荷重線表示(0:非表示 1:表示) SpringView:").Append(Adjustments.SpringMove.SpringView).Append("\r\n");

            sb.Append("標準ベルトリスト:StdBeltList").Append("\r\n");
            // Each standard belt is printed with its teeth, length and name, in list order;
            // TargetTeeth_StdBelt scans this same list.
            foreach(var StdBeltInfo in _StdBeltList)
            {
                sb.Append(testStr).Append("----->>").Append("\r\n");
                sb.Append(testStr).Append("ベルト歯数 StdBeltTeeth:").Append(StdBeltInfo.StdBeltTeeth.ToString()).Append("\r\n");
                sb.Append(testStr).Append("ベルト長 StdBeltLength:").Append(StdBeltInfo.StdBeltLength.ToString()).Append("\r\n");
                sb.Append(testStr).Append("標準ベルト名 StdBeltName:").Append(StdBeltInfo.StdBeltName).Append("\r\n");
                sb.Append(testStr).Append("<<-----").Append("\r\n");
            }


            // The last section prints the spring-calculation values held in _MovedSpring.
            sb.Append("バネ計算時データ:MovedSpring").Append("\r\n");
            sb.Append(testStr).Append("張力との角度 AngleTension:").Append(_MovedSpring.AngleTension.ToString()).Append("\r\n");
            sb.Append(testStr).Append("バネとの角度 AngleSpring:").Append(_MovedSpring.AngleSpring.ToString()).Append("\r\n");
            sb.Append(testStr).Append("張力荷重 BeltForce:").Append(_MovedSpring.BeltForce.ToString()).Append("\r\n");
            sb.Append(testStr).Append("バネ荷重 SpringForce:").Append(_MovedSpring.SpringForce.ToString()).Append("\r\n");

            sb.Append("Class Adjust <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append("\r\n");


            // Returns the whole dump as a single string; the caller decides where it is written.
            return sb.ToString();

        }
    }
}
