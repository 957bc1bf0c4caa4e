using System;

namespace RIB_Belt
{
    /// <summary>
    /// User input choices for one calculation.
    /// </summary>
    [System.Serializable()]
    public struct InputData
    {
        /// <summary>
        /// 領域番号(RealにおいてLangと同値)
        /// </summary>
        public int AreaID;

        /// <summary>
        /// 材質名番号
        /// </summary>
        public int SpecID;

        /// <summary>
        /// 型名番号
        /// </summary>
        public int FormID;

        /// <summary>
        /// プーリ回転
        /// </summary>
        public int Rotation;

        /// <summary>
        /// SF値
        /// </summary>
        public double SF;

        /// <summary>
        /// 単位
        /// </summary>
        public int PowerUnit;

        /// <summary>
        /// 入力モード
        /// </summary>
        public int InputMode;
    }
}
