/*
 * Holds the result of a belt width calculation and derives loads for each drive and each pulley
 * from it. AddCond walks the recommended pulley layout once per drive condition to get belt speed,
 * effective tension, pulley speeds, load ratios and a running span tension. It then uses the
 * selected tension mode to set a base tension, and from that fills span tension, deflection load,
 * shaft load and natural frequency for each pulley. The Check methods, apart from the MegaTorque
 * EP tooth branch, read pulley speeds from the filled CondList, so AddCond must run first.
 * FromXML, ResetAll and FlashLog convert, clear and dump the same fields.
 */
namespace GarneLor;

using ClassLibrary;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using GarneLor.My.Resources;

/// <summary>
/// Marked serializable so an instance can be written by a serializer together with its condition
/// list and message lists. Every field has a plain get/set property except SafeFact, whose setter
/// filters the value it is given.
/// </summary>
[Serializable()]
public class Result
{
    // 幅計算結果情報
    /// <summary>
    /// 条件データ
    /// </summary>
    private List<Conds> _CondList;
    /// <summary>
    /// おすすめ一覧のID
    /// </summary>
    private int _RecommendID;
    /// <summary>
    /// ベルトID
    /// </summary>
    private int _SpecID;
    /// <summary>
    /// 歯形ID
    /// </summary>
    private int _ProfileID;
    /// <summary>
    /// 指定幅[SI]
    /// </summary>
    private double _Width;
    /// <summary>
    /// 指定幅[单位系]
    /// </summary>
    private double _FWidth;
    /// <summary>
    /// 張力項目切替
    /// 0:張力項目指定してください
    /// 1:初張力を指定する
    /// 2:バネ定数を指定する
    /// 3:ブーリ軸の変動荷重を指定する
    /// </summary>
    private int _SelectTension;
    /// <summary>
    /// 張力項目切替(退避用)
    /// </summary>
    private int _FSelectTension;
    /// <summary>
    /// 初張力[]
    /// </summary>
    private double _InitialTension;
    /// <summary>
    /// 初張力[作成した任意の単位系]
    /// </summary>
    private double _DInitialTension;
    /// <summary>
    /// 初張力[作成した任意の単位系](退避用)
    /// </summary>
    private double _FDInitialTension;
    /// <summary>
    /// バネNo
    /// </summary>
    private int _SpringNo;
    /// <summary>
    /// バネNo(退避用)
    /// </summary>
    private int _FSpringNo;
    /// <summary>
    /// 最初張力上限(取りすぎた時の警告のため)
    /// </summary>
    private double _InitMaxTension;
    /// <summary>
    /// 最初張力下限(取りすぎた時の警告のため)
    /// </summary>
    private double _InitMinTension;
    /// <summary>
    /// 安全率(最大有効張力に対しての注意用)
    /// 分母が0になったら無限になるのでInfinityのときは
    /// 0にして警告を出し、再計算を促す
    /// </summary>
    private double _SafeFact;
    /// <summary>
    /// 条件選択
    /// </summary>
    private int _SelectCon;
    /// <summary>
    /// 必要幅[mm 使わない]
    /// </summary>
    private double _NeedWidth;
    /// <summary>
    /// ベルト幅表示
    /// </summary>
    private string _BeltSize;
    /// <summary>
    /// 標準ベルト幅
    /// </summary>
    private string _StdBeltWidths;
    /// <summary>
    /// ベルト図面ファイル名 増えるから汎用的にしておく
    /// </summary>
    private ArrayList _BeltFileName;
    /// <summary>
    /// 警告メッセージ、ここに溜まったのを表示する
    /// </summary>
    private List<string> _WarningMessage;
    /// <summary>
    /// 詳細印刷画面フラグ
    /// </summary>
    private bool _PrintFlg;

    /// <summary>
    /// Creates empty lists so AddCond, the Check methods and FlashLog can enumerate them without
    /// null checks. The numeric fields start at 0, so the tension mode starts as 0 and SpringNo
    /// stays 0 until it is set.
    /// </summary>
    public Result()
    {
        _PrintFlg = false;
        _CondList = new List<Conds>();
        _BeltFileName = new ArrayList();
        _WarningMessage = new List<string>();
        // 初期化
        _BeltSize = "";
    }
    /// <summary>
    /// 幅計算結果一覧のクラスに結果をAdd で追加する
    /// </summary>
    /// <param name="InputData">入力条件のクラス</param>
    /// <param name="BeltRecommend">おススメクラス</param>
    /// <param name="DriveList">駆動系のリスト</param>
    /// <remarks>計算すべての根幹</remarks>
    /// <returns></returns>
    public List<Conds> AddCond(InputData InputData, BeltRecommend BeltRecommend, List<Drive> DriveList)
    {
        // ベルトの重量
        double WeightBelt;
        // Resultクラス一時待避場所
        var WkCond = new Conds();
        // 歯形情報呼出
        var WkProfile = (Profile)NewLateBinding.LateGet(Main.BeltList.GetBelt(BeltRecommend.SpecId), null, "GetProfile", new object[] { BeltRecommend.ProfileID }, null, null, null);
        // ベルト重量設定
        if (InputData.TypeID == 0) {
            // A TypeID of 0 takes the WeightS belt weight and any other value takes WeightD; this
            // weight per unit width later feeds centrifugal tension and natural frequency. AddCond
            // appends one entry per drive to CondList without clearing it, and its final pass
            // reads CondList by index from 0. The list therefore has to be empty on entry, or the
            // final pass updates the older entries instead of the new ones.
            WeightBelt = WkProfile.BeltWeight.WeightS;
        }
        else {
            WeightBelt = WkProfile.BeltWeight.WeightD;
        }
        // 最大幅格納用
        double MaxNeedWidth = 0;
        // 最大伝動容量[kW]格納用
        double MaxPr = -1;
        // 検索対象の最大回転数の回転数
        double FindMaxRpm = DriveList[0].Rpm;
        // 1軸目のピッチ
        double Pitch = BeltRecommend.LayoutList[0].Pitch;
        // 最大回転数となるプーリの軸番号
        int MaxRpmNo = 1;
        // Math.Round結果
        int maxRpmRound = (int)Math.Round(FindMaxRpm);
        // 背面プーリを除いて最大回転数となるプーリを探す
        for (int n = 1; n <= BeltRecommend.LayoutList.Count - 1; n++)
        {
            // Searches pulleys 2 onward for the highest speed reached under the first drive,
            // scaling by the ratio of pitch diameters to pulley 1. Example: drive 1 at 1000 rpm,
            // pulley 1 at 100 and a pulley at 50 give 2000 rpm. That beats the starting 1000, so
            // that pulley's No becomes MaxRpmNo.
            var layout = BeltRecommend.LayoutList[n];
            // Pulleys with OutSide above 0 are skipped, so such a pulley never becomes MaxRpmNo.
            // If every candidate is skipped or slower, pulley 1 stays the fastest.
            if (layout.OutSide > 0)
            {
                continue;
            }
            var maxRpm = FindMaxRpm * (Pitch / layout.Pitch);
            // The best so far is held as a rounded int while the candidate stays a double, so a
            // candidate that beats it by a fraction still wins. For example, 1000.3 against 1000
            // replaces it and then rounds back to 1000; an exact tie keeps the earlier pulley.
            if (maxRpmRound < maxRpm)
            {
                maxRpmRound = (int)Math.Round(maxRpm);
                MaxRpmNo = layout.No;
            }
        }
        // 他の駆動系での同じプーリの回転数
        double TargetRpm = maxRpmRound;
        // Converts every other drive's input speed to the same fastest pulley and keeps the
        // lowest, so the speed factor is taken at the slowest drive. Example: with a 100 to 50
        // ratio, a second drive at 600 rpm gives 1200, which is below 2000, so TargetRpm becomes
        // 1200. Indexing LayoutList with MaxRpmNo - 1 relies on each layout's No matching its
        // 1-based position.
        for (int n = 1; n <= DriveList.Count - 1; n++)
        {
            double otherRpm = DriveList[n].Rpm * (Pitch / BeltRecommend.LayoutList[MaxRpmNo - 1].Pitch);
            if (otherRpm < TargetRpm)
            {
                TargetRpm = otherRpm;
            }
        }
        // 回転数係数
        var KrpmFact = Main.TGFact.GetKrpmFact(TargetRpm);
        // 初張力上限格納用
        double InitMaxTension = 0;
        // 初張力下限格納用
        double InitMinTension = 0;
        // スパン長の合計
        var SpanLens = 0.0;
        // Total of all span lengths, used below to divide the weighted span tension sums; a total
        // of 0 would make those averages non-finite.
        for (int n = 0; n <= BeltRecommend.LayoutList.Count - 1; n++)
        {
            SpanLens += BeltRecommend.LayoutList[n].SpanLen;
        }
        // スパン張力計算の基準となる初張力
        var BaseTension = 0.0;
        // ラップ係数
        var KlapFact = 0;
        // Holds, per pulley, the largest first-pass span tension reached over all drives. It
        // starts at 0, so negative values never replace it. The size caps the layout at 21
        // pulleys; a larger layout raises an index error.
        var tmpSpanLens = new double[21];
        // Keeps every first-pass span tension as [drive, pulley] for the spring-based shift in the
        // final pass, which caps the input at 11 drive conditions. KlapFact, set just after, is 0
        // when rotation 0 meets InOut 0 on pulley 1 or a non-zero rotation meets a non-zero InOut,
        // and 1 otherwise. With 0 the span tension rises along the pulleys; with 1 it falls.
        var tmpSpanTensions = new double[11, 21];
        // 張りか緩みか判定
        if (InputData.Rotation == 0) {
            // 左回り
            if (BeltRecommend.LayoutList[0].InOut == 0) {
                // 最初は張側
                KlapFact = 0;
            }
            else {
                // 最初は緩み側
                KlapFact = 1;
            }
        }
        else if (BeltRecommend.LayoutList[0].InOut == 0) {
            // 最初は緩み側
            KlapFact = 1;
        }
        else {
            // 最初は張側
            KlapFact = 0;
        }

        // 条件ごとの処理
        for (int Cond = 0; Cond <= DriveList.Count - 1; Cond++)
        {
            var Drive = DriveList[Cond];
            // The belt speed set next uses pulley 1's pitch diameter and this drive's input speed:
            // 100 mm at 1800 rpm gives 100 × 1800 × π / 60000 ≈ 9.42 m/s. It is the divisor for
            // every effective tension of this condition.
            WkCond.Cond = Drive.Cond;
            // ベルト速度[m/s] m=mm*2*π*回転数/60000
            WkCond.Velocity = BeltRecommend.LayoutList[0].Pitch * Drive.Rpm * ClassLibrary.config.pai / 60000;
            // 伝動結果一覧のクラスの新規作成
            WkCond.ResultList = new List<Results>();
            // 最大有効張力
            var MaxValidTension = 0.0;
            // 軸数分繰り返す
            var No = 0;
            var Count = BeltRecommend.LayoutList.Count - 1;
            // First pass: each pulley's TransPowerList entry is multiplied by the service factor
            // to give design power and divided by speed to give effective tension in N. For
            // example, 3 kW at 9.42 m/s gives about 318 N. TransPowerList needs at least as many
            // entries as the layout, and a belt speed of 0 makes these tensions non-finite.
            for (int n = No; n <= Count; n++)
            {
                // 伝動結果一覧のクラスを準備
                Results WkResult = new Results();
                // 伝動動力[kW]をセット
                WkResult.TransPower = Drive.TransPowerList[n];
                // 設計動力[kW]
                WkResult.DesignPower = WkResult.TransPower * BeltRecommend.ServiceFactor;
                // 有効張力[N]
                WkResult.ValidTension = WkResult.TransPower / WkCond.Velocity * 1000;
                // 最大有効張力格納
                if (MaxValidTension < WkResult.ValidTension) {
                    // MaxValidTension is this drive's largest effective tension; only the
                    // MegaTorque EP branch below reads it, to size its tension range.
                    MaxValidTension = WkResult.ValidTension;
                }
                // 当該軸を格納
                WkCond.ResultList.Add(WkResult);
            }
            // スパン張力の最大値(平均)
            var SpanLenMax = 0.0;
            // 計算済み行の張力
            var PrevSpanTension = 0.0;
            // スパン張力×スパン長の合計
            var SumSpanTension = 0.0;
            // 荷重比
            var DriveLoadFact = 0.0;
            // 初期化
            var HensoKLFact = 0.0;
            // 初張力上限・下限[N]
            var MaxTension = 0.0;
            var MinTension = 0.0;
            // 幅計算時のベルト幅情報
            var tmpCondInfo = BeltRecommend.CondInfoList[Cond];
            var HensoFact = 0.0;
            // Each branch first takes a width factor, HensoFact, from the FWidth of the shared
            // Main.Result. It then sets this condition's upper and lower initial tension, plus a
            // KL factor that is 1 except for GigaTorque GX and MegaTorque EP. Most branches pass
            // the speed factor from the slowest-drive search; MegaTorque U sizes its tension from
            // power and speed instead, and EP from effective tension. Any spec that matches no
            // case falls through to the generic timing belt calls.
            switch (BeltRecommend.SpecId)
            {
                case int @case when @case == Main.SuperTrque.SpecID:
                    // スーパートルク
                    HensoFact = Main.SuperTrque.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.SuperTrque.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.SuperTrque.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                // Classical derives its width index from FWidth through dblGetWidf, where the
                // other branches take Widfk from the first DriveInfo entry.
                case int case1 when case1 == Main.Classical.SpecID:
                    // クラシカル
                    HensoFact = Main.Classical.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, Main.Classical.dblGetWidf(Main.Result.FWidth, BeltRecommend.ProfileID));
                    MaxTension = Main.Classical.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.Classical.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                case int case2 when case2 == Main.MegaTorqueU.SpecID:
                    // メガトルクU
                    HensoFact = Main.MegaTorqueU.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.MegaTorqueU.GetInitMaxTesntion(tmpCondInfo.DriveInfoList[0].AKW, WkCond.Velocity, HensoFact);
                    // MegaTorque U has no lower-limit routine here; the lower limit is three
                    // quarters of the upper, so 400 N gives 300 N.
                    MinTension = MaxTension * 0.75;
                    HensoKLFact = 1;
                    break;
                case int case3 when case3 == Main.MegaTorqueG.SpecID:
                    // メガトルクG
                    HensoFact = Main.MegaTorqueG.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.MegaTorqueG.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.MegaTorqueG.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                case int case4 when case4 == Main.MegaTorqueG2.SpecID:
                    // メガトルクG2
                    HensoFact = Main.MegaTorqueG2.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.MegaTorqueG2.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.MegaTorqueG2.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                case int case5 when case5 == Main.GigaTorqueGX.SpecID:
                    // ギガトルク
                    HensoFact = Main.GigaTorqueGX.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.GigaTorqueGX.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.GigaTorqueGX.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    // GigaTorque GX loads the profile again by late binding to get its KL factor
                    // from the calculated tooth count.
                    HensoKLFact = Main.GigaTorqueGX.dblGetKLFact(BeltRecommend.CalcTeeth, (Profile)NewLateBinding.LateGet(Main.BeltList.GetBelt(BeltRecommend.SpecId), null, "GetProfile", new object[] { BeltRecommend.ProfileID }, null, null, null));
                    break;
                case int case6 when case6 == Main.MegaTorqueG2P.SpecID:
                    // メガトルクG2φ
                    HensoFact = Main.MegaTorqueG2P.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.MegaTorqueG2P.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.MegaTorqueG2P.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                case int case7 when case7 == Main.MegaTorqueG3.SpecID:
                    // メガトルクG3
                    HensoFact = Main.MegaTorqueG3.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.MegaTorqueG3.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.MegaTorqueG3.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                case int case8 when case8 == Main.MegaTorqueEX.SpecID:
                    // メガトルクEX
                    HensoFact = Main.MegaTorqueEX.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.MegaTorqueEX.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.MegaTorqueEX.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                case int case9 when case9 == Main.MegaTorqueEP.SpecID:
                    // メガトルクEP
                    HensoFact = Main.MegaTorqueEP.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    // 初最高・初最低張力[N]
                    MinTension = Main.MegaTorqueEP.GetInitMinTesntion(MaxValidTension);
                    // 最低初長力容量
                    var NeedMinTension = Main.MegaTorqueEP.NeedMinTention(BeltRecommend.ProfileID, Main.Result.FWidth);
                    // If the lower limit derived from effective tension is below the minimum that
                    // the belt width needs, that minimum becomes the lower limit and the upper
                    // limit is set 10 % above it. For example, a required 500 N gives a range of
                    // 500 N to 550 N. Otherwise both limits come from effective tension.
                    if (MinTension < NeedMinTension)
                    {
                        // 容量オーバーの場合は，1.1倍で補正する
                        MinTension = NeedMinTension;
                        MaxTension = NeedMinTension * 1.1;
                    }
                    else
                    {
                        MaxTension = Main.MegaTorqueEP.GetInitMaxTesntion(MaxValidTension);
                    }
                    HensoKLFact = Main.MegaTorqueEP.dblGetKLFact(BeltRecommend.CalcTeeth, (Profile)NewLateBinding.LateGet(Main.BeltList.GetBelt(BeltRecommend.SpecId), null, "GetProfile", new object[] { BeltRecommend.ProfileID }, null, null, null));
                    break;
                case int case10 when case10 == Main.SuperTorqueGPlus.SpecID:
                    // スーパートルクG+
                    HensoFact = Main.SuperTorqueGPlus.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.SuperTorqueGPlus.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.SuperTorqueGPlus.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
                default:
                    // タイミングベルト
                    HensoFact = Main.TimingBelt.GetWidthF(Main.Result.FWidth, BeltRecommend.ProfileID, tmpCondInfo.DriveInfoList[0].Widfk);
                    MaxTension = Main.TimingBelt.GetInitMaxTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    MinTension = Main.TimingBelt.GetInitMinTesntion(BeltRecommend.ProfileID, Main.Result.FWidth, HensoFact, KrpmFact);
                    HensoKLFact = 1;
                    break;
            }

            // 初張力上限格納
            if (InitMaxTension < MaxTension)
            {
                // The overall initial tension range follows the drive with the highest upper
                // limit. Its lower limit is taken from that same drive, not the lowest lower limit
                // across drives, and a tie keeps the earlier drive.
                InitMaxTension = MaxTension;
                InitMinTension = MinTension;
            }
            // 荷重比、伝動影響度、スパン張力などの算出
            var No1 = 0;
            var Count1 = BeltRecommend.LayoutList.Count - 1;
            // Second pass over this drive's pulleys: fills speed, running span tension, average
            // tooth load, deflection, meshing factor and capacity on the entries made in the first
            // pass.
            for (int n = No1; n <= Count1; n++)
            {
                // The new Results is replaced at once by the stored entry, and the entry is
                // written back into ResultList at the end of the loop body, so the changes persist
                // in the list.
                var WkRst = new Results();
                // ********** 状態に合わせて値を読み替える ***********
                WkRst = WkCond.ResultList[n];
                // それぞれのプーリ回転数[rpm]
                WkRst.No = BeltRecommend.LayoutList[n].No;
                // Pulley speed scales with the ratio of pitch diameters to pulley 1: 1800 rpm with
                // 100 over 50 gives 3600 rpm.
                WkRst.Rpm = Drive.Rpm * (BeltRecommend.LayoutList[0].Pitch / BeltRecommend.LayoutList[n].Pitch);
                // スパン張力
                if (KlapFact == 0)
                {
                    // The running span tension is keyed on the pulley's No, not its index. With
                    // KlapFact 0 it starts at 0 on pulley 1 and adds each later pulley's effective
                    // tension; with KlapFact 1 it starts at pulley 1's effective tension and
                    // subtracts. Effective tensions of 300, 100 and 200 give 0, 100, 300 in the
                    // first case and 300, 200, 0 in the second.
                    if (WkRst.No == 1)
                    {
                        // 1軸目は0から始める
                        PrevSpanTension = 0;
                    }
                    else
                    {
                        // 次のスパン張力 = 計算済み行の張力 + 今回の有効張力差
                        PrevSpanTension += WkRst.ValidTension;
                    }
                }
                else if (WkRst.No == 1)
                {
                    // 1軸目は有効張力から始める
                    PrevSpanTension = WkRst.ValidTension;
                }
                else
                {
                    // 次のスパン張力 = 計算済み行の張力 - 今回の有効張力差
                    PrevSpanTension -= WkRst.ValidTension;
                }
                // 計算済み行の張力*スパン長を合計する
                SumSpanTension += PrevSpanTension * BeltRecommend.LayoutList[n].SpanLen;
                // 軸ごとに最大を保持する
                if (tmpSpanLens[n] < PrevSpanTension)
                {
                    // SumSpanTension above collects the running value weighted by span length.
                    // Here the maximum per pulley across drives is kept for the spring mode, and
                    // the raw value is stored per drive for the shift in the final pass.
                    tmpSpanLens[n] = PrevSpanTension;
                }
                // ベルトスパン張力を格納する。
                tmpSpanTensions[Cond, n] = PrevSpanTension;
                // 平均歯荷重
                WkRst.AveTeethLoad = WkRst.ValidTension / BeltRecommend.LayoutList[n].Meshing;
                // 必要幅
                WkRst.NeedWidth = tmpCondInfo.DriveInfoList[n].NeedWidth;
                // たわみ
                WkRst.Deflection = 1.6 * BeltRecommend.LayoutList[n].SpanLen / 100;
                // 荷重比=動力/歯幅係数/面積荷重/幅補正係数(AKW * Mething * KLFact * HensoFact
                // かみ合い補正係数
                if (Main.Input.TypeID == 0 & BeltRecommend.LayoutList[n].InOut == 1)
                {
                    // When TypeID, read from Main.Input rather than the InputData argument, is 0,
                    // a pulley with InOut 1 gets a meshing factor of 0. This zeroes its capacity
                    // and load ratio. Other pulleys take the factor for their meshing tooth count.
                    WkRst.Mething = 0;
                }
                else
                {
                    WkRst.Mething = (float)Main.TGFact.GetKmi(BeltRecommend.LayoutList[n].Meshing);
                }
                // Capacity is the pulley's AKW from the width calculation multiplied by the
                // meshing, KL and width factors. The load ratio is capacity over transmitted
                // power, and it stays 0 for a pulley that transmits no power.
                WkRst.Pr = tmpCondInfo.DriveInfoList[n].AKW * WkRst.Mething * HensoKLFact * HensoFact;
                // 負担率[]
                DriveLoadFact = 0;
                if (WkRst.TransPower != 0)
                {
                    DriveLoadFact = WkRst.Pr / WkRst.TransPower;
                }
                // 幅の算出のために必要な条件
                if (MaxNeedWidth == 0)
                {
                    // Tracks, over all drives and pulleys, the load ratio of the pulley with the
                    // largest required width; a tie keeps the earlier pulley. While the running
                    // maximum is still 0, each pulley replaces it. MaxPr starts at -1, changes
                    // only here, and ends up as the safety factor.
                    MaxNeedWidth = tmpCondInfo.DriveInfoList[n].NeedWidth;
                    MaxPr = DriveLoadFact;
                }
                else if (MaxNeedWidth < tmpCondInfo.DriveInfoList[n].NeedWidth)
                {
                    MaxNeedWidth = tmpCondInfo.DriveInfoList[n].NeedWidth;
                    MaxPr = DriveLoadFact;
                }

                WkCond.ResultList[n] = WkRst;
            }

            // 遠心張力
            WkCond.CentTension = WeightBelt * _FWidth / 10 * Math.Pow(WkCond.Velocity, 2);
            // スパン張力最大値
            SpanLenMax = SumSpanTension / SpanLens + WkCond.CentTension;
            // Centrifugal tension is belt weight × width / 10 × speed², using this instance's
            // _FWidth; weight 0.005, width 20 and 9.42 m/s give about 0.89. The condition's
            // maximum span tension is the mean of the running tensions weighted by span length,
            // plus that term. Example: a weighted sum of 120000 over 600 of total span gives 200,
            // plus 0.89. BaseTension keeps the largest of these across drives.
            if (BaseTension == 0)
            {
                BaseTension = SpanLenMax;
            }
            else if (BaseTension < SpanLenMax)
            {
                BaseTension = SpanLenMax;
            }
            // 条件ごとの結果を格納
            CondList.Add(WkCond);
        }
        // 初張力指定・変動荷重指定の場合は指定値を使う
        if (_SelectTension == 1 | _SelectTension == 3)
        {
            // Modes 1 and 3 replace the computed base with the stored SI initial tension.
            BaseTension = _InitialTension;
        }

        // バネ定数指定の場合
        if (_SelectTension == 2)
        {
            // Mode 2 needs a spring pulley number. With none set, AddCond returns here: CondList
            // keeps speed and power results but has no span tension, loads or frequencies, and
            // InitMaxTension, InitMinTension and SafeFact are left unchanged. Otherwise the base
            // is the highest first-pass span tension that any drive reached at that pulley.
            if (_SpringNo < 1)
            {
                // スプリング番号までの条件が足りないので処理終了
                return _CondList;
            }

            BaseTension = tmpSpanLens[_SpringNo - 1];
        }
        // 軸ごとのスパン張力、たわみ荷重、軸荷重、固有振動数を求める
        int Cn = 0;
        var DriveN = DriveList.Count - 1;
        // Final pass over every drive and pulley: span tension from the base according to the
        // mode, then deflection loads, shaft loads and natural frequencies. Entries are read from
        // CondList by index, in the order they were appended above.
        for (int i = Cn; i <= DriveN; i++)
        {
            var drivePullys = BeltRecommend.CondInfoList[i];
            var Conds = this.CondList[i];
            // 計算済み行のスパン張力
            double NextSpanTension = 0;
            int Dnum = 0;
            var PullyDNum = BeltRecommend.LayoutList.Count - 1;
            for (int j = Dnum; j <= PullyDNum; j++)
            {
                var Results = Conds.ResultList[j];
                // Modes 0 and 1 rebuild span tensions from the base. AddOrMins is -1 for KlapFact
                // 0 and 1 for KlapFact 1, so the direction of change along the pulleys matches the
                // first pass.
                if (_SelectTension == 0 | _SelectTension == 1)
                {
                    int AddOrMins;
                    if (KlapFact == 0)
                    {
                        AddOrMins = -1;
                    }
                    else
                    {
                        AddOrMins = 1;
                    }

                    // 1軸目は初張力と平均からの偏差で求める
                    if (Results.No == 1)
                    {
                        // For pulley 1, the offset from the base is a sum over pulleys 2 onward of
                        // effective tension × the span length from that pulley to the end, divided
                        // by the total span; centrifugal tension is then taken off. Spans of 200,
                        // 200, 200 and effective tensions of 300, 100, 200 give (100 × 400 + 200 ×
                        // 200) / 600 ≈ 133.3. With base 300, KlapFact 0 and centrifugal 1, pulley
                        // 1 gets 165.7.
                        var NextSpanTens = 0.0;
                        for (int k = 1; k <= BeltRecommend.LayoutList.Count - 1; k++)
                        {
                            var TensLen = 0.0;
                            var WkResult = Conds.ResultList[k];
                            for (int n = k; n <= BeltRecommend.LayoutList.Count - 1; n++)
                            {
                                TensLen += BeltRecommend.LayoutList[n].SpanLen;
                            }

                            NextSpanTens += TensLen * WkResult.ValidTension;
                        }
                        var TensHensa = NextSpanTens / SpanLens;
                        Results.SpanTension = BaseTension + AddOrMins * TensHensa - Conds.CentTension;
                    }
                    else
                    {
                        // 2軸目以降は前のスパン張力から求める
                        Results.SpanTension = NextSpanTension + (-1 * AddOrMins) * Results.ValidTension;
                    }

                    // NextSpanTension carries the value on to the next pulley, and each later
                    // pulley steps by its own effective tension. The example above continues with
                    // 165.7 + 100 = 265.7 and 265.7 + 200 = 465.7.
                    NextSpanTension = Results.SpanTension;
                }
                else
                {
                    // Any mode other than 0 and 1 shifts this drive's first-pass profile so that
                    // its value at the spring pulley equals the base. For example, a first-pass
                    // value of 100 there and a base of 250 add 150 to every pulley. Mode 3 also
                    // needs SpringNo, and without it returns on the first pulley.
                    if (_SpringNo < 1)
                    {
                        // スプリング番号までの条件が足りないので処理終了
                        return _CondList;
                    }

                    // スパン張力 = スパン張力(計算済み分) + 初張力との差
                    Results.SpanTension = tmpSpanTensions[i, j] + (BaseTension - tmpSpanTensions[i, _SpringNo - 1]);
                }

                // バネ定数指定・変動荷重指定以外はたわみ荷重を求める
                if (_SelectTension != 2 & _SelectTension != 3)
                {
                // Deflection load limits are computed only in modes 0 and 1, from the overall
                // initial tension range, the span length and the belt length. Specs without a case
                // here, including MegaTorque G2φ, G3 and the generic timing belt, get no
                // deflection load from this method.
                switch (BeltRecommend.SpecId)
                {
                    case int case1 when case1 == Main.SuperTrque.SpecID:
                        Results.DeflectionLoadMax = Main.SuperTrque.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.SuperTrque.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case2 when case2 == Main.Classical.SpecID:
                        Results.DeflectionLoadMax = Main.Classical.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.Classical.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case3 when case3 == Main.MegaTorqueU.SpecID:
                        Results.DeflectionLoadMax = Main.MegaTorqueU.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.MegaTorqueU.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case4 when case4 == Main.MegaTorqueG.SpecID:
                        Results.DeflectionLoadMax = Main.MegaTorqueG.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.MegaTorqueG.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case5 when case5 == Main.MegaTorqueG2.SpecID:
                        Results.DeflectionLoadMax = Main.MegaTorqueG2.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.MegaTorqueG2.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case6 when case6 == Main.GigaTorqueGX.SpecID:
                        Results.DeflectionLoadMax = Main.GigaTorqueGX.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.GigaTorqueGX.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case7 when case7 == Main.MegaTorqueEX.SpecID:
                        Results.DeflectionLoadMax = Main.MegaTorqueEX.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.MegaTorqueEX.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case8 when case8 == Main.MegaTorqueEP.SpecID:
                        Results.DeflectionLoadMax = Main.MegaTorqueEP.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.MegaTorqueEP.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                    case int case9 when case9 == Main.SuperTorqueGPlus.SpecID:
                        Results.DeflectionLoadMax = Main.SuperTorqueGPlus.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMaxTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        Results.DeflectionLoadMin = Main.SuperTorqueGPlus.GetDeflectionLoad(BeltRecommend.ProfileID, Main.Result.FWidth, InitMinTension, BeltRecommend.LayoutList[j].SpanLen, BeltRecommend.BeltLength);
                        break;
                }
                }

                // 軸荷重 格納
                Results.PullyLoadMin = 2.0 * InitMinTension * Math.Sin(BeltRecommend.LayoutList[j].ArcContact * ClassLibrary.config.pai / 180.0 / 2.0);
                // Shaft load limits use the overall initial tension range and the wrap angle in
                // degrees: 2 × T × sin(angle / 2). So 180° gives 2T and 120° gives about 1.73T;
                // the lower limit is set on the line before.
                Results.PullyLoadMax = 2.0 * InitMaxTension * Math.Sin(BeltRecommend.LayoutList[j].ArcContact * ClassLibrary.config.pai / 180.0 / 2.0);
                // 固有振動数格納
                Results.FrequencyMin = 1.0 / (2.0 * BeltRecommend.LayoutList[j].SpanLen / 1000.0) * Math.Sqrt(InitMinTension / (WeightBelt * Main.Result.FWidth / 10.0));
                // A span's natural frequency is 1 / (2 × span in m) × √(T / mass term), where the
                // mass term is belt weight × width / 10. A 500 mm span, T = 200 and a mass term of
                // 0.01 give 1 × √20000 ≈ 141 Hz; the lower limit is computed the same way on the
                // line before.
                Results.FrequencyMax = 1.0 / (2.0 * BeltRecommend.LayoutList[j].SpanLen / 1000.0) * Math.Sqrt(InitMaxTension / (WeightBelt * Main.Result.FWidth / 10.0));
                Conds.ResultList[j] = Results;
            }

            CondList[i] = Conds;
        }
        // 初張力の結果の格納
        _InitMaxTension = InitMaxTension;
        // The safety factor stored next is MaxPr, the load ratio of the pulley with the largest
        // required width, filtered through IsInfinity.
        _InitMinTension = InitMinTension;

        // 安全率
        _SafeFact = ClassLibrary.Utils.IsInfinity(MaxPr);

        return _CondList;
    }
    /// <summary>
    /// おすすめ一覧のID
    /// </summary>
    public int RecommendID
    {
        get { return _RecommendID; }
        set { _RecommendID = value; }
    }
    /// <summary>
    /// ベルトID
    /// </summary>
    public int SpecID
    {
        get { return _SpecID; }
        set { _SpecID = value; }
    }
    /// <summary>
    /// 歯形ID
    /// </summary>
    public int ProfileID
    {
        get { return _ProfileID; }
        set { _ProfileID = value; }
    }
    /// <summary>
    /// 指定幅[SI]
    /// </summary>
    public double Width
    {
        get { return _Width; }
        set { _Width = value; }
    }
    /// <summary>
    /// 指定幅[单位系]
    /// </summary>
    public double FWidth
    {
        get { return _FWidth; }
        set { _FWidth = value; }
    }
    /// <summary>
    /// 張力項目切替
    /// 0 : 指定無し
    /// 1 : 初張力指定
    /// 2 : バネ定数指定
    /// 3 : 変動荷重指等
    /// </summary>
    public int SelectTension
    {
        // AddCond reads this to choose how base and span tensions are found. Modes 0 and 1 rebuild
        // from the base, 2 and 3 shift the first-pass profile to the spring pulley, and only 0 and
        // 1 get deflection loads.
        get { return _SelectTension; }
        set { _SelectTension = value; }
    }
    /// <summary>
    /// 張力項目切替 (退避用)
    /// </summary>
    public int FSelectTension
    {
        get { return _FSelectTension; }
        set { _FSelectTension = value; }
    }
    /// <summary>
    /// 初張力[]
    /// </summary>
    public double InitialTension
    {
        get { return _InitialTension; }
        set { _InitialTension = value; }
    }
    /// <summary>
    /// 初張力[作成した任意の単位系]
    /// </summary>
    public double DInitialTension
    {
        get { return _DInitialTension; }
        set { _DInitialTension = value; }
    }
    /// <summary>
    /// 初張力[作成した任意の単位系](退避用)
    /// </summary>
    public double FDInitialTension
    {
        get { return _FDInitialTension; }
        set { _FDInitialTension = value; }
    }
    /// <summary>
    /// バネNo
    /// </summary>
    public int SpringNo
    {
        // A 1-based pulley number, used by modes 2 and 3. AddCond returns early when it is below 1
        // and indexes its scratch arrays with SpringNo - 1. Values past the layout read zeros, and
        // values above 21 go outside the arrays.
        get { return _SpringNo; }
        set { _SpringNo = value; }
    }
    /// <summary>
    /// バネNo(退避用)
    /// </summary>
    public int FSpringNo
    {
        get { return _FSpringNo; }
        set { _FSpringNo = value; }
    }
    /// <summary>
    /// 条件データ
    /// </summary>
    public List<Conds> CondList
    {
        // Filled by AddCond with one Conds per drive, in drive order. The Check methods map drive
        // number n to entry n - 1.
        get { return _CondList; }
        set { _CondList = value; }
    }
    /// <summary>
    /// 最初張力上限 (取りすぎたときの警告のため)
    /// </summary>
    public double InitMaxTension
    {
        // AddCond sets this to the upper limit of the drive with the highest upper limit, and
        // InitMinTension to that same drive's lower limit.
        get { return _InitMaxTension; }
        set { _InitMaxTension = value; }
    }
    /// <summary>
    /// 最小初張力 (取りすぎた時警告するため)
    /// </summary>
    public double InitMinTension
    {
        get { return _InitMinTension; }
        set { _InitMinTension = value; }
    }
    /// <summary>
    /// 安全率 (最大有効張力に対しての注意用)
    /// 分母が0になったら無限になるのでInfinityの場合は0にして警告を出して再計算を促す。
    /// </summary>
    public double SafeFact
    {
        // The setter filters through IsInfinity on assignment, so the getter returns a value that
        // is already filtered, just as AddCond stores it.
        get { return _SafeFact; }
        set { _SafeFact = ClassLibrary.Utils.IsInfinity(value); }
    }
    /// <summary>
    /// 条件選択
    /// </summary>
    public int SelectCon
    {
        get { return _SelectCon; }
        set { _SelectCon = value; }
    }
    /// <summary>
    /// 必要幅[mm 使わない]
    /// </summary>
    public double NeedWidth
    {
        get { return _NeedWidth; }
        set { _NeedWidth = value; }
    }
    /// <summary>
    /// ベルト幅表示
    /// </summary>
    public string BeltSize
    {
        get { return _BeltSize; }
        set { _BeltSize = value; }
    }
    /// <summary>
    /// 標準ベルト幅
    /// </summary>
    public string StdBeltWidths
    {
        get { return _StdBeltWidths; }
        set { _StdBeltWidths = value; }
    }
    /// <summary>
    /// ベルト図面ファイル名 増えるから汎用的にしておく
    /// </summary>
    public ArrayList BeltFileName
    {
        get { return _BeltFileName; }
        set { _BeltFileName = value; }
    }
    /// <summary>
    /// 警告メッセージ、ここに溜まったのを表示する
    /// </summary>
    public List<string> WarningMessage
    {
        get { return _WarningMessage; }
        set { _WarningMessage = value; }
    }
    /// <summary>
    /// 詳細印刷画面フラグ
    /// </summary>
    public bool PrintFlg
    {
        get { return _PrintFlg; }
        set { _PrintFlg = value; }
    }

    /// <summary>
    /// 単位系切替
    /// </summary>
    /// <param name="UILength">切替先の長さ単位系</param>
    /// <param name="UIForce">切替先の力単位系</param>
    public void FromXML(string UILength, string UIForce)
    {
        // 切替前の記憶
        string Belongs, BelForce;
        // Remembers the display units held in the shared config so they can be put back. The
        // switch below makes ToTension read DInitialTension in the units passed in, turning it
        // into the SI value kept in _InitialTension.
        Belongs = ClassLibrary.config.UILength;
        BelForce = ClassLibrary.config.UIForce;

        // 一時的な切り替え
        ClassLibrary.config.UILength = UILength;
        ClassLibrary.config.UIForce = UIForce;

        // 張力はSI単位系で保存する
        _InitialTension = ClassLibrary.config.ToTension(_DInitialTension);

        // 元に戻す
        ClassLibrary.config.UILength = Belongs;
        ClassLibrary.config.UIForce = BelForce;

        // Once the original units are back, the SI value is converted out again, so
        // DInitialTension and its backup copy are in the current display units. Converting before
        // the restore would only reproduce the input.
        _DInitialTension = ClassLibrary.config.FromTension(_InitialTension);

        _FDInitialTension = _DInitialTension;
    }
    /// <summary>
    /// 歯数チェック (プーリ歯数がベルトの歯数より多いかどうかのチェック)
    /// </summary>
    /// <param name="LayoutList">おススメクラスのレイアウト情報</param>
    /// <returns>エラーメッセージ無し時は""</returns>
    public string CheckTeeth(List<Layout> LayoutList)
    {
        // Checks pulley tooth counts against a minimum, counting only pulleys with InOut 0 or a
        // positive tooth count. MegaTorque EP takes the minimum from the width tables below. Other
        // specs take it from the profile's speed table for each drive and pulley, so that branch
        // needs CondList filled by AddCond, with LayoutList in the same pulley order.
        string Msg = "";
        var WkBelt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
        // メガトルクEPの場合は歯数が設定されているからその設定を確認しに行く。
        if (SpecID == Main.MegaTorqueEP.SpecID)
        {
            double MaxMinteeth = 0;
            // Profile 1 sets the minimum by width band: a width of 45 falls in the band up to 50
            // and needs 28 teeth, and widths above 120 leave it at 0. The other profile does the
            // same up to 170.
            if (ProfileID == 1) {
                if (FWidth <= 40)
                {
                    MaxMinteeth = 22;
                }
                else if (FWidth <= 50)
                {
                    MaxMinteeth = 28;
                }
                else if (FWidth <= 70)
                {
                    MaxMinteeth = 29;
                }
                else if (FWidth <= 85)
                {
                    MaxMinteeth = 34;
                }
                else if (FWidth <= 100)
                {
                    MaxMinteeth = 40;
                }
                else if (FWidth <= 120)
                {
                    MaxMinteeth = 48;
                }
            }
            else {
                // Lタイプ
                if (FWidth <= 115)
                {
                    MaxMinteeth = 28;
                }
                else if (FWidth <= 125)
                {
                    MaxMinteeth = 29;
                }
                else if (FWidth <= 130)
                {
                    MaxMinteeth = 30;
                }
                else if (FWidth <= 150)
                {
                    MaxMinteeth = 35;
                }
                else if (FWidth <= 170)
                {
                    MaxMinteeth = 39;
                }
            }

            if (MaxMinteeth <= 0)
            {
                // When no band matched, the minimum is (width + 2 × Pld) divided by pitch / π,
                // rounded up. Width 130, Pld 0.5 and pitch 8 give 131 / 2.546 ≈ 51.4, so 52.
                var Ld = WkBelt.GetProfile(ProfileID).Pld;
                var Pitch = WkBelt.GetProfile(ProfileID).PitchP;
                MaxMinteeth = Math.Ceiling((FWidth + 2 * Ld) / (Pitch / ClassLibrary.config.pai));
            }
            // 計算に使ったプーリについて歯数チェックを行う
            var No = 0;
            var Count = LayoutList.Count - 1;
            for (int n = No; n <= Count; n++)
            {
                // Returns MSG_090, with $1 replaced by the minimum, at the first counted pulley
                // that has fewer teeth than that minimum.
                if (LayoutList[n].InOut == 0 | LayoutList[n].Teeth > 0)
                {
                    // 対象プーリの歯数がメガトルクEPの最小歯数より少なかったらNG
                    if (MaxMinteeth > LayoutList[n].Teeth)
                    {
                        Msg = ResourceMessage.MSG_090;
                        Msg = Msg.Replace("$1", Conversions.ToString(MaxMinteeth));
                        return Msg;
                    }
                }
            }
        }
        else
        {
            // Non-EP branch: each condition's pulley speeds from AddCond are looked up in the
            // profile's Minteeth table.
            var MinteethCList = CondList;
            // 使用歯数を取得
            var inteethCNo = WkBelt.GetProfile(ProfileID).Minteeth;
            var resTeeth = 0.0;
            // まず各条件について
            var ConNo = 0;
            var ConCount = MinteethCList.Count - 1;
            for (int ConNum = ConNo; ConNum <= ConCount; ConNum++)
            {
                // 1条件の結果一覧
                var ConnContents = MinteethCList[ConNum];
                var ResultList = ConnContents.ResultList;
                var ResultListNo = 0;
                var ResultListCount = ResultList.Count - 1;
                for (int ResultListNum = ResultListNo; ResultListNum <= ResultListCount; ResultListNum++)
                {
                    // ここから軸ごとの結果になる
                    // プーリの判定
                    if (LayoutList[ResultListNum].InOut == 0 | LayoutList[ResultListNum].Teeth > 0)
                    {
                        // 対象プーリの回転数以上で最も近い回転数の使用歯数を取得する
                        var No = inteethCNo.Count - 1;
                        // Walks the table from its last entry back to the first and stops at the
                        // first entry whose Rpm is below the pulley speed, taking that entry's
                        // teeth. If none is below, it ends on entry 0's teeth. For example,
                        // entries at 500, 1000 and 2000 rpm with 14, 16 and 18 teeth, and a pulley
                        // at 1500 rpm, give 16. With an empty table resTeeth keeps its previous
                        // value.
                        for (int inNo = No; inNo >= 0; inNo--)
                        {
                            if (inteethCNo[inNo].Rpm < ResultList[ResultListNum].Rpm)
                            {
                                resTeeth = inteethCNo[inNo].Teeth;
                                break;
                            }
                            else
                            {
                                resTeeth = inteethCNo[inNo].Teeth;
                            }
                        }

                        // The first counted pulley with fewer teeth than the looked-up value
                        // returns MSG_035 at once, and later conditions are not checked.
                        if (resTeeth > LayoutList[ResultListNum].Teeth)
                        {
                            Msg = ResourceMessage.MSG_035;
                            return Msg;
                        }
                    }
                }
            }
        }

        return Msg;
    }
    /// <summary>
    /// 駆動系毎最高使用回転数と計算上の回転数の比較
    /// 40~54(Z)  : 2000rpm
    /// 55~84(P)  : 1750rpm
    /// 85～114(T): 1600rpm
    /// 115～169(S)：1400rpm
    /// 170～(HTD)：1200rpm
    /// を超えてたらNG
    /// </summary>
    /// <returns>NGの場合はメッセージを、OKの場合は""を返す</returns>
    public string CheckRpm()
    {
        var WkCond = CondList;
        string Msg = "";

        // Widths under 40 are not checked. Otherwise the limit comes from the width band: 45 gives
        // 2000 rpm, 60 gives 1750, 100 gives 1600, 150 gives 1400, and 170 or more gives 1200.
        if (FWidth < 40)
        {
            return Msg;
        }

        // 対象駆動系の最大回転数を超えた場合のNGチェック
        double MaxRpmUse;
        if (FWidth < 55)
        {
            MaxRpmUse = 2000;
        }
        else if (FWidth < 85)
        {
            MaxRpmUse = 1750;
        }
        else if (FWidth < 115)
        {
            MaxRpmUse = 1600;
        }
        else if (FWidth < 170)
        {
            MaxRpmUse = 1400;
        }
        else
        {
            MaxRpmUse = 1200;
        }

        var i = 0;
        var Count = WkCond.Count - 1;
        // Any pulley of any condition above the limit returns MSG_091; a speed exactly at the
        // limit passes.
        for (int Cn = i; Cn <= Count; Cn++)
        {
            Conds Conds = WkCond[Cn];
            List<Results> ResultList = Conds.ResultList;
            var j = 0;
            var ListCount = ResultList.Count - 1;
            for (int Rn = j; Rn <= ListCount; Rn++)
            {
                if (MaxRpmUse < ResultList[Rn].Rpm)
                {
                    Msg = ResourceMessage.MSG_091;
                    return Msg;
                }
            }
        }

        return Msg;
    }

    /// <summary>単品販売であることをメッセージとして作成する</summary>
    /// <returns>メッセージ</returns>
    public string SingleMsg(int SpecID, int ProfileID)
    {
        // For MegaTorque EP the threshold is 85 for profile 1 and 190 otherwise. It is passed
        // through FromLength and rounded up to two decimals, so 3.3465 becomes 3.35, and then
        // fills $1, with the unit label in $2. Other specs get MSG_110 unchanged. The parameters
        // decide the result, not the SpecID and ProfileID properties.
        var Msg = "";
        if (SpecID == Main.MegaTorqueEP.SpecID)
        {
            double SrcCutMin;
            if (ProfileID == Conversions.ToDouble("1"))
            {
                SrcCutMin = 85;
            }
            else
            {
                // Lタイプは190mmまで
                SrcCutMin = 190;
            }

            Msg = ResourceMessage.MSG_111;
            Msg = Msg.Replace("$1", (Math.Ceiling(ClassLibrary.config.FromLength(SrcCutMin) * 100) / 100).ToString("0.00"));
            Msg = Msg.Replace("$2", ClassLibrary.config.Unit1);
        }
        else
        {
            Msg = ResourceMessage.MSG_110;
        }

        return Msg;
    }
    /// <summary>回転数影響チェック</summary>
    /// <param name="SpecID">ベルトID</param>
    /// <param name="ProfileID">歯形ID</param>
    /// <returns>問題あると判定ならメッセージを戻す</returns>
    public string CheckTime(int SpecID, int ProfileID)
    {
        // チェックポイント作成
        var recommend = Main.Recommend.GetRecommend(RecommendID);
        // The recommendation is looked up from RecommendID and the belt and profile from the given
        // IDs. The profile's CheckList links tooth counts to a Time value, which is compared
        // against pulley speed.
        var LayoutList = recommend.LayoutList;
        // 選択したベルトの情報を取得する
        var WkBelt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
        var WkProfile = WkBelt.GetProfile(ProfileID);
        // 歯形の寿命情報を取得
        var Checkpoint = WkProfile.CheckList;
        // 駆動系の数を取得
        var Drives = Main.Input.GetDriveCount();
        // レイアウト情報の数を取得
        var Layout = Main.Input.GetLayoutCount();
        // プーリ情報を組み直す
        var tmpLayout = new Layout[LayoutList.Count + 1];
        // Copies the layout into 1-based slots with slot 0 left empty, the form GetPulleyNo takes.
        // The pulley number it returns indexes tmpLayout directly and ResultList after subtracting
        // 1.
        for (int i = 1, loopTo = LayoutList.Count; i <= loopTo; i++)
            tmpLayout[i] = LayoutList[i - 1];
        // 駆動系を取得して歯数を判定する。
        for (int DriveCnt = 1, loopTo1 = Drives; DriveCnt <= loopTo1; DriveCnt++)
        {
            // Drive numbers from Main.Input are 1-based, and drive n reads CondList entry n - 1,
            // so CondList must hold at least as many entries as the input has drives.
            var WkCond = Main.Input.GetDrive(DriveCnt);
            var layOutNum = Main.TimingBelt.GetPulleyNo(tmpLayout, WkCond, Layout);
            double PulleyTeeth = tmpLayout[layOutNum].Teeth;
            // The first CheckList entry with the same tooth count as this drive's pulley gives
            // Time. A value of 0 means no check; otherwise a pulley speed at or above it returns
            // MSG_113. When no entry matches, wkcheck is empty and indexing it raises
            // ArgumentOutOfRangeException.
            var wkcheck = Checkpoint.Where(item => item.Teeth == PulleyTeeth).ToList();
            // チェックポイントの回転数を取得
            var MinLife = wkcheck[0].Time;
            // チェック不要判定
            if (MinLife != 0)
            {
                // 対象のプーリの現在の回転数
                var NowRpm = CondList[DriveCnt - 1].ResultList[layOutNum - 1].Rpm;
                // リミット回転数を超えているかをチェック
                if (MinLife <= NowRpm)
                {
                    string Msg;
                    Msg = ResourceMessage.MSG_113;
                    return Msg;
                }
            }
        }

        return "";
    }

    /// <summary>駆動系ごとにチェック数を判定する</summary>
    /// <param name="SpecID">ベルトID</param>
    /// <param name="ProfileID">歯形ID</param>
    /// <returns>問題あると判定ならメッセージを戻す</returns>
    public string CheckTeeth(int SpecID, int ProfileID)
    {
        // チェックポイント作成
        var recommend = Main.Recommend.GetRecommend(RecommendID);
        // In this method, CheckTime and CheckR, the SpecID and ProfileID parameters hide the
        // properties of the same name.
        var LayoutList = recommend.LayoutList;
        // 選択したベルトの情報を取得する
        var WkBelt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
        // 歯形の寿命情報を取得
        var Checkpoint = WkBelt.GetProfile(ProfileID).CheckList;
        // The limit is the Teeth of the last CheckList entry, and any drive whose pulley has more
        // teeth returns MSG_117. An empty CheckList gives index -1.
        var TeethCount = WkBelt.GetProfile(ProfileID).CheckList.Count;
        // 駆動系の数を取得
        var Drives = Main.Input.GetDriveCount();
        // レイアウト情報の数を取得
        var Layout = Main.Input.GetLayoutCount();
        // プーリ情報を組み直す
        var tmpLayout = new Layout[LayoutList.Count + 1];
        for (int i = 1, loopTo = LayoutList.Count; i <= loopTo; i++)
            tmpLayout[i] = LayoutList[i - 1];
        // 駆動系を取得して歯数を判定する。
        for (int DriveCnt = 1, loopTo1 = Drives; DriveCnt <= loopTo1; DriveCnt++)
        {
            var WkCond = Main.Input.GetDrive(DriveCnt);
            // GetPulleyNo picks the pulley this drive acts on, as a 1-based slot in tmpLayout.
            var layOutNum = Main.TimingBelt.GetPulleyNo(tmpLayout, WkCond, Layout);
            // 最高で存在する歯数を取得
            var MaxLife = Checkpoint[TeethCount - 1].Teeth;
            // 歯数を判定する
            if (MaxLife < tmpLayout[layOutNum].Teeth)
            {
                string Msg;
                Msg = ResourceMessage.MSG_117;
                return Msg;
            }
        }

        return "";
    }

    /// <summary>駆動系ごとにたわみ計算上限回転数を判定する</summary>
    /// <param name="SpecID">ベルトID</param>
    /// <param name="ProfileID">歯形ID</param>
    /// <returns>問題あると判定ならメッセージを戻す</returns>
    public string CheckR(int SpecID, int ProfileID)
    {
        // チェックポイント作成
        var recommend = Main.Recommend.GetRecommend(RecommendID);
        var LayoutList = recommend.LayoutList;
        // 選択したベルトの情報を取得する
        var WkBelt = (TimingBelt)Main.BeltList.GetBelt(SpecID);
        // 駆動系の数を取得
        var Drives = Main.Input.GetDriveCount();
        // レイアウト情報の数を取得
        var Layout = Main.Input.GetLayoutCount();
        // プーリ情報を組み直す
        var tmpLayout = new Layout[LayoutList.Count + 1];
        for (int i = 1, loopTo = LayoutList.Count; i <= loopTo; i++)
            tmpLayout[i] = LayoutList[i - 1];
        // 駆動系を取得して回転数を判定する。
        for (int DriveCnt = 1, loopTo1 = Drives; DriveCnt <= loopTo1; DriveCnt++)
        {
            var WkCond = Main.Input.GetDrive(DriveCnt);
            // The limit is the profile's CheckRpm, the same for every drive. A pulley speed
            // strictly above it returns MSG_118; a speed equal to it passes.
            var layOutNum = Main.TimingBelt.GetPulleyNo(tmpLayout, WkCond, Layout);
            // 上限回転を取得
            var MaxRpmUse = WkBelt.GetProfile(ProfileID).CheckRpm;
            // 回転数を判定する
            var NowRpm = CondList[DriveCnt - 1].ResultList[layOutNum - 1].Rpm;
            if (NowRpm > MaxRpmUse)
            {
                string Msg;
                Msg = ResourceMessage.MSG_118;
                return Msg;
            }
        }

        return "";
    }
    /// <summary>
    /// 全項目をクリアする
    /// </summary>
    public virtual void ResetAll()
    {
        // Returns to the state of a new instance, and also blanks StdBeltWidths and zeroes the
        // other numbers; PrintFlg keeps its value. New list objects are created, so references
        // handed out earlier keep their old contents.
        _CondList = new List<Conds>();
        _RecommendID = 0;
        _SpecID = 0;
        _ProfileID = 0;
        _Width = 0;
        _FWidth = 0;
        _SelectTension = 0;
        _FSelectTension = 0;
        _InitialTension = 0;
        _DInitialTension = 0;
        _FDInitialTension = 0;
        _SpringNo = 0;
        _FSpringNo = 0;
        _InitMaxTension = 0;
        _InitMinTension = 0;
        _SafeFact = 0;
        _SelectCon = 0;
        _NeedWidth = 0;
        _BeltSize = "";
        _StdBeltWidths = "";
        _BeltFileName = new ArrayList();
        _WarningMessage = new List<string>();
    }
    /// <summary>
    /// デバッグアウトにクラス構成を出力する
    /// </summary>
    /// <returns>DebugOut 用のテキスト</returns>
    public string FlashLog()
    {
        // Builds a multi-line dump with CRLF line ends: the scalar fields, each belt file name
        // between arrow markers, then the condition list from FlashLog_CondList. sw is just
        // another name for str, so setting sw to null at the end does not touch the returned text.
        var str = new StringBuilder();
        // インデント
        var s = "     ";
        var sw = str;
        // 全体表示
        sw.Append("Class Result >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(Microsoft.VisualBasic.Constants.vbCrLf);

        sw.Append("仕様ID SpecID:" + _SpecID).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("歯形ID ProfileID:" + _ProfileID).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("幅指定 Width:" + _Width).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("張力条件 SelectTension:" + _SelectTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("初張力 InitialTension:" + _InitialTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("バネNo SpringNo:" + _SpringNo).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("最大初張力 InitMaxTension:" + _InitMaxTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("最小初張力 InitMinTension:" + _InitMinTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("安全率 SafeFact:" + _SafeFact).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("選択条件 SelectCon:" + _SelectCon).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("必要幅 NeedWidth:" + _NeedWidth).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("ベルト幅 BeltSize:" + _BeltSize.ToString()).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("標準ベルト幅 StdBeltWidths:" + _StdBeltWidths).Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("ベルトイラスト BeltFileName:").Append(Microsoft.VisualBasic.Constants.vbCrLf);
        IEnumerator sEnum = default;
        try
        {
            // Enumerates by hand and disposes the enumerator in finally only when it implements
            // IDisposable. Items go through Conversions.ToString, so any object type in the
            // ArrayList can be printed.
            sEnum = _BeltFileName.GetEnumerator();
            while (sEnum.MoveNext())
            {
                var Strs = Conversions.ToString(sEnum.Current);
                sw.Append(s + "----->>").Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + Strs).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "<<-----").Append(Microsoft.VisualBasic.Constants.vbCrLf);
            }
        }
        finally
        {
            if (sEnum is IDisposable)
            {
                (sEnum as IDisposable).Dispose();
            }
        }

        sw.Append(FlashLog_CondList());

        sw.Append("Class Result <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw = null;
        return str.ToString();
    }

    /// <summary>
    /// デバッグアウトにクラス構成を出力する
    /// </summary>
    /// <returns>DebugOut 用のテキスト</returns>
    public string FlashLog_CondList()
    {
        // Dumps each condition's number, speed and centrifugal tension, then every pulley's
        // Results fields indented by five spaces. An empty CondList prints only the header and
        // footer lines.
        var str = new StringBuilder();
        var s = "     ";
        var sw = str;
        // CondList
        sw.Append("CondList >>>>>>>>>>>>>>>>>>>>>>>>>>>>>>").Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw.Append("結果一覧データ CondList:").Append(Microsoft.VisualBasic.Constants.vbCrLf);
        foreach (var o in _CondList)
        {
            var Cond = o;
            sw.Append("----->>").Append(Microsoft.VisualBasic.Constants.vbCrLf);
            sw.Append("条件番号 Cond:" + Cond.Cond).Append(Microsoft.VisualBasic.Constants.vbCrLf);
            sw.Append("ベルト速度 Velocity:" + Cond.Velocity).Append(Microsoft.VisualBasic.Constants.vbCrLf);
            sw.Append("遠心張力 CentTension:" + Cond.CentTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
            sw.Append("軸毎の結果一覧 ResultList:").Append(Microsoft.VisualBasic.Constants.vbCrLf);
            foreach (var o1 in Cond.ResultList)
            {
                var Res = o1;
                sw.Append(s + "----->>").Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "軸番号 No:" + Res.No).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "プーリ回転数 Rpm:" + Res.Rpm).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "伝動動力 TransPower:" + Res.TransPower).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "設計動力 DesignPower:" + Res.DesignPower).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "スパン張力 SpanTension:" + Res.SpanTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "平均歯荷重 AveTeethLoad:" + Res.AveTeethLoad).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "必要幅 NeedWidth:" + Res.NeedWidth).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "たわみ Deflection:" + Res.Deflection).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "たわみ荷重(下限) DeflectionLoadMin:" + Res.DeflectionLoadMin).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "たわみ荷重(上限) DeflectionLoadMax:" + Res.DeflectionLoadMax).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "軸荷重(下限) PullyLoadMin:" + Res.PullyLoadMin).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "軸荷重(上限) PullyLoadMax:" + Res.PullyLoadMax).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "周波数(下限) FrequencyMin:" + Res.FrequencyMin).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "周波数(上限) FrequencyMax:" + Res.FrequencyMax).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "有効張力 ValidTension:" + Res.ValidTension).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "かみ合い補正係数 Mething:" + Res.Mething).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "伝動容量 Pr:" + Res.Pr).Append(Microsoft.VisualBasic.Constants.vbCrLf);
                sw.Append(s + "<<-----").Append(Microsoft.VisualBasic.Constants.vbCrLf);
            }

            sw.Append("<<-----").Append(Microsoft.VisualBasic.Constants.vbCrLf);
        }

        sw.Append("CondList <<<<<<<<<<<<<<<<<<<<<<<<<<<<<<").Append(Microsoft.VisualBasic.Constants.vbCrLf);
        sw = null;
        return str.ToString();
    }
}
