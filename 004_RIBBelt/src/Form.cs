using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    /// <summary>
    /// Belt form data: length tolerances, limits and correction factors.
    /// </summary>
    [System.Serializable()]
    public struct Form
    {
        /// <summary>
        /// 型名
        /// </summary>
        public string Name;

        /// <summary>
        ///  Ｌd修正時  負側
        /// </summary>
        public double Diff1;

        /// <summary>
        /// 　 　正側
        /// </summary>
        public double Diff2;

        /// <summary>
        /// 　 　伸代
        /// </summary>
        public double Diff3;

        /// <summary>
        /// スタンダード長さ
        /// </summary>
        public double StdLength;

        /// <summary>
        /// 重さ
        /// </summary>
        public double BeltWeight;

        /// <summary>
        /// 最小プーリ
        /// </summary>
        public double MinPulley;

        /// <summary>
        /// 最小プーリ（アイドラー）
        /// </summary>
        public double MinIdlerPulley;

        /// <summary>
        /// 最大回転速度
        /// </summary>
        public double MaxRpm;

        /// <summary>
        /// 張力限界値
        /// </summary>
        public Limit MinLimit;

        /// <summary>
        /// 展開張力限界値
        /// </summary>
        public Limit MaxLimit;

        /// <summary>
        /// 補正係数値
        /// </summary>
        public Kfact Kfact;

        /// <summary>
        /// ベルト長さリスト(S_BeltList)だが、モジュール固定変数は要素が無い、また、単位の変換ルーチンは１個しか無いのでファイル化する。
        /// </summary>
        public List<BeltList> BeltList;

        /// <summary>
        /// ベルト速度限界値
        /// </summary>
        public double ValueY;

        /// <summary>
        /// Another speed limit field, next to ValueY.
        /// </summary>
        public double BeltSpeedLimit;

        /// <summary>
        /// Rows give diameter ranges with rpm limits.
        /// </summary>
        public List<BasicPowerTable> BasicPowerTable;
    }
}
