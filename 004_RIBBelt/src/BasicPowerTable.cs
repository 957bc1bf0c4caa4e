using System;

namespace RIB_Belt
{
    /// <summary>
    /// One row of the basic power table: the pulley diameter range and its speed limit.
    /// </summary>
    [System.Serializable()]
    public struct BasicPowerTable
    {
        /// <summary>
        /// 最小径プーリー直径
        /// </summary>
        public double MinPulley;

        /// <summary>
        /// 最大径プーリー直径
        /// </summary>
        public double MaxPulley;

        /// <summary>
        /// 回転速度
        /// </summary>
        public int RpmLimit;
    }
}
