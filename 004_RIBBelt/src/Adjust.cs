/*
 * Holds the layout tab's adjustment state and checks it after a design file is read. Nearly every
 * property reads or writes a field of one Adjustments value, so the overrides of GarneLor.Adjust
 * and the hidden members share one store. crtStdBeltList fills StdBeltList from the belt master
 * for a recommendation. MatchStdBeltLength then picks the standard belt that a calculated length
 * lands on. FromXML runs after FileIO.ReadXML has put raw file values into the D fields: it
 * converts them into the current units, checks their ranges and copies them into the F fields.
 */
using System;
using System.Collections.Generic;
using ClassLibrary;

namespace RIB_Belt
{
    /// <summary>
    /// State of the layout tab: the adjusted layouts, the move settings and the standard belt
    /// lengths of the chosen recommendation, in the ribbed belt's own types.
    /// </summary>
    [Serializable()]
    public class Adjust : GarneLor.Adjust
    {
        /// <summary>
        /// Backing store for almost every property below, so FLinearMove and LinearMove.FNo, for
        /// example, are the same value.
        /// </summary>
        private Adjustments _Adjustments;
        private List<StdBeltNames> _StdBeltList = new List<StdBeltNames>();

        public Adjust()
        {
            // Both layout lists are created here, so a fresh object never returns null from
            // LayoutList or LayoutListW.
            _Adjustments.LayoutList = new List<Layout>();
            _Adjustments.LayoutListW = new List<Layout>();
            // -1 means no recommendation is chosen yet; FileIO.Save tests for it and makes a
            // selection before writing.
            RecommendID = -1;
            Renew = false;
        }

        public override int FLinearMove
        {
            get { return _Adjustments.LinearMove.FNo; }
            set { _Adjustments.LinearMove.FNo = value; }
        }

        public override int FRotationalMove
        {
            get { return _Adjustments.RotationalMove.FNo; }
            set { _Adjustments.RotationalMove.FNo = value; }
        }

        /// <summary>修正前ベルト長</summary>
        public double TargetLength
        {
            get { return _Adjustments.TargetLength; }
            set { _Adjustments.TargetLength = value; }
        }

        /// <summary>目標ベルト長 (the length the moves aim at)</summary>
        public double FTargetLength
        {
            get { return _Adjustments.FTargetLength; }
            set { _Adjustments.FTargetLength = value; }
        }

        public override double CalcLength
        {
            get { return _Adjustments.CalcLength; }
            set { _Adjustments.CalcLength = value; }
        }

        /// <summary>レイアウト計算結果</summary>
        public new List<Layout> LayoutList
        {
            // This and the other members declared new only hide the base members, so code holding
            // this object as GarneLor.Adjust reaches the base versions, not this storage.
            get { return _Adjustments.LayoutList; }
            set { _Adjustments.LayoutList = value; }
        }

        /// <summary>レイアウト計算結果(ベルトの長さ入力モード)</summary>
        public new List<Layout> LayoutListW
        {
            get { return _Adjustments.LayoutListW; }
            set { _Adjustments.LayoutListW = value; }
        }

        /// <summary>標準ベルト長さ一覧 of the chosen recommendation (crtStdBeltList)</summary>
        public new List<StdBeltNames> StdBeltList
        {
            get { return _StdBeltList; }
            set { _StdBeltList = value; }
        }

        /// <summary>
        /// Hands out the whole Adjustments value that the other properties read and write field by
        /// field.
        /// </summary>
        public new Adjustments Adjustments
        {
            get { return _Adjustments; }
            set { _Adjustments = value; }
        }

        public override GarneLor.LinearMove LinearMove
        {
            get { return _Adjustments.LinearMove; }
            set { _Adjustments.LinearMove = value; }
        }

        public override GarneLor.RotationalMove RotationalMove
        {
            get { return _Adjustments.RotationalMove; }
            set { _Adjustments.RotationalMove = value; }
        }

        public override int ArmView
        {
            // ArmView and SpringChk reach into the nested move settings and keep no copy of their
            // own.
            get { return _Adjustments.RotationalMove.ArmView; }
            set { _Adjustments.RotationalMove.ArmView = value; }
        }

        public override GarneLor.SpringMove SpringMove
        {
            get { return _Adjustments.SpringMove; }
            set { _Adjustments.SpringMove = value; }
        }

        public override int MoveType
        {
            get { return _Adjustments.MoveType; }
            set { _Adjustments.MoveType = value; }
        }

        public override int FMoveType
        {
            get { return _Adjustments.FMoveType; }
            set { _Adjustments.FMoveType = value; }
        }

        public override int SpringChk
        {
            get { return _Adjustments.SpringMove.SpringChk; }
            set { _Adjustments.SpringMove.SpringChk = value; }
        }

        /// <summary>
        /// Builds the standard belt lengths of the recommendation's spec and form from the master.
        /// </summary>
        public void crtStdBeltList(BeltRecommend BeltRecommend)
        {
            // The spec ID is passed as a number but the form ID as text, because GetStdBeltNames
            // takes the form that way.
            StdBeltList = Main.RibBelt.GetStdBeltNames(BeltRecommend.SpecID, BeltRecommend.FormID.ToString());
        }

        /// <summary>
        /// The standard belt whose length lies within the convergence limit of wCalcLength, or one
        /// with StdBeltLength 0 when none does.
        /// </summary>
        public StdBeltNames MatchStdBeltLength(double wCalcLength, List<StdBeltNames> wStdBeltList)
        {
            // The match tolerance comes from config and applies to both directions of the
            // difference.
            double Converge = config.GetConverge_RIB();
            // Scans from the end, so when two standard lengths lie within the limit, the one later
            // in the list wins. The test is strict: with a limit of 1, a length of 999.4 matches
            // 1000 (difference 0.6) but not 998 (1.4).
            for (int i = wStdBeltList.Count - 1; i >= 0; i--)
            {
                if (Math.Abs(wCalcLength - wStdBeltList[i].StdBeltLength) < Converge)
                    return wStdBeltList[i];
            }
            // A list with no match, including an empty one, gives a new belt with length 0 that
            // callers can test for.
            StdBeltNames wStdBelt = new StdBeltNames();
            wStdBelt.StdBeltLength = 0;
            return wStdBelt;
        }

        /// <summary>
        /// After reading a design file: converts the move settings from the file's units into the
        /// current ones and checks them. -1 (message shown) when a value is out of range.
        /// </summary>
        public new int FromXML(string UILength, string UIForce)
        {
            // First pass: with config switched to the file's units, ToLength turns the raw D
            // values into X, Y and Length. The current units are restored afterwards, so the
            // checks below convert back into today's units.
            string wOldUILength = config.UILength;
            string wOldUIForce = config.UIForce;
            config.UILength = UILength;
            config.UIForce = UIForce;
            _Adjustments.RotationalMove.X = config.ToLength(_Adjustments.RotationalMove.DX);
            _Adjustments.RotationalMove.Y = config.ToLength(_Adjustments.RotationalMove.DY);
            _Adjustments.RotationalMove.Length = config.ToLength(_Adjustments.RotationalMove.DLength);
            _Adjustments.SpringMove.Length = config.ToLength(_Adjustments.SpringMove.DLength);
            _Adjustments.SpringMove.Tension = config.ToTension(_Adjustments.SpringMove.DTension);
            // TargetLength is converted only this one way and stays in ToLength's units;
            // FileIO.Save turns it back with FromLength.
            _Adjustments.TargetLength = config.ToLength(_Adjustments.TargetLength);
            config.UILength = wOldUILength;
            config.UIForce = wOldUIForce;

            string _Message = "";
            try
            {
                _Adjustments.RotationalMove.DX = config.FromLength(_Adjustments.RotationalMove.X);
                // Each key is set after the conversion and before its check, so the message names
                // the item that failed.
                _Message = "Adjustments/RotationalMove/X";
                // Values are cut to two decimals before checking, so 12.349 is judged as 12.34.
                if (!Check.chkCoordinates(Convert.ToDouble(Utils.Truncate(new decimal(_Adjustments.RotationalMove.DX), 2))))
                    throw new InvaildDataException();
                // The F copies are set only after their value has passed its check.
                _Adjustments.RotationalMove.FDX = _Adjustments.RotationalMove.DX;
                _Adjustments.RotationalMove.DY = config.FromLength(_Adjustments.RotationalMove.Y);
                _Message = "Adjustments/RotationalMove/Y";
                if (!Check.chkCoordinates(Convert.ToDouble(Utils.Truncate(new decimal(_Adjustments.RotationalMove.DY), 2))))
                    throw new InvaildDataException();
                _Adjustments.RotationalMove.FDY = _Adjustments.RotationalMove.DY;
                _Adjustments.RotationalMove.DLength = config.FromLength(_Adjustments.RotationalMove.Length);
                _Message = "Adjustments/RotationalMove/Length";
                // The arm length must be positive only when a rotating pulley is set (No not 0).
                if (_Adjustments.RotationalMove.No != 0 && Utils.Truncate(new decimal(_Adjustments.RotationalMove.DLength), 2) <= decimal.Zero)
                    throw new InvaildDataException();
                _Adjustments.RotationalMove.FDLength = _Adjustments.RotationalMove.DLength;
                _Adjustments.SpringMove.DLength = config.FromLength(_Adjustments.SpringMove.Length);
                _Message = "Adjustments/SpringMove/Pivot";
                decimal pivot = Utils.Truncate(new decimal(_Adjustments.SpringMove.DLength), 2);
                // The spring pivot must lie between 0 and the arm length, both cut to two
                // decimals: with an arm of 100, a pivot of 100 passes and 100.01 fails.
                if (pivot < decimal.Zero || Utils.Truncate(new decimal(_Adjustments.RotationalMove.DLength), 2) < pivot)
                    throw new InvaildDataException();
                _Adjustments.SpringMove.FDLength = _Adjustments.SpringMove.DLength;
                // The spring tension is converted and copied without a range check.
                _Adjustments.SpringMove.DTension = config.FromTension(_Adjustments.SpringMove.Tension);
                _Adjustments.SpringMove.FDTension = _Adjustments.SpringMove.DTension;
            }
            catch (InvaildDataException)
            {
                // Fields converted before the failing check keep their new values; the caller
                // receives -1 after the message names the key.
                string Msg = My.Resources.ResourceMessage.MSG_009;
                Message.MeaageShow(ref Msg, ref _Message);
                return -1;
            }
            return 0;
        }
    }
}
