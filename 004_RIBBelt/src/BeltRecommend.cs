using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    /// <summary>
    /// One candidate belt for the recommendation list. Copying the struct shares LayoutList and
    /// CondList with the copy.
    /// </summary>
    [System.Serializable()]
    public struct BeltRecommend
    {
        public int SpecID; // 材質ID

        public string SpecName; // 材質名

        public int FormID; // 形式ID

        public string FormName; // 形式名

        public double BeltLength; // ベルト長さ

        public double CalcLength; // 理論ベルト長

        /// <summary>
        /// Calculated count is fractional, while SelMaxNum is the whole count actually chosen.
        /// </summary>
        public double CalcNum; // 計算本数

        public int SelMaxNum; //選択本数

        public double CalcMinNum; // 最小本数

        public double DrivePully; // 駆動プーリ径

        public double MaxVelocity; // 最大ベルト速度

        public double MaxInitTension; // 最大初期張力（最大動力時）

        // レイアウト
        public List<Layout> LayoutList;

        // Layout構造体固定部分
        public double SumSpanLength; // スパンの合計

        // 計算結果
        public List<Conds> CondList;

        // 計算選択用
        public bool ReCalc;
    }
}
