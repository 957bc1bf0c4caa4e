using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    /// <summary>
    /// Results for one operating condition, keyed by rotational speed.
    /// </summary>
    [System.Serializable()]
    public struct Conds
    {
        /// <summary>
        /// 不定2,3
        /// </summary>
        public int Cond;

        /// <summary>
        /// ベルト速度 m/s
        /// </summary>
        public double Velocity;

        /// <summary>
        /// 回転速度毎の計算結果
        /// </summary>
        public Dictionary<int, Results> ResultList;

        /// <summary>
        /// 必要張力
        /// </summary>
        public double CentTension;

        // 計算結果
        public double MaxInitTension;

        /// <summary>
        /// Fractional count from the calculation; SelectNumber holds the chosen count.
        /// </summary>
        public double CalcNumber;

        public double SelectNumber;
    }
}
