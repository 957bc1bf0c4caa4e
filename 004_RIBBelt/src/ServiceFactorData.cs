using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    /// <summary>
    /// Service factor inputs and their total. UseEnvironments may hold several conditions.
    /// </summary>
    [System.Serializable()]
    public struct ServiceFactorData
    {
        /// <summary>
        /// 総合ＳＦ
        /// </summary>
        public double TotalSF;

        /// <summary>
        /// 物件用途
        /// </summary>
        public int Application;

        /// <summary>
        /// 原動機種類
        /// </summary>
        public int DrivingUnit;

        /// <summary>
        /// 運転時間
        /// </summary>
        public int RunningTime;

        /// <summary>
        /// 環境条件
        /// </summary>
        public List<int> UseEnvironments;

        /// <summary>
        /// アイドラー数
        /// </summary>
        public List<GarneLor.NumberOfIdlers> NumberOfIdlers;
    }
}
