using System;
using System.Security.Permissions;

namespace RIB_Belt
{
    /// <summary>
    /// Geometry for computing belt length. Arrays are indexed from 1, so each needs pulley count
    /// plus one elements.
    /// </summary>
    [System.Serializable()]
    public struct CalcLength
    {
        public int pullyNoMax; // プーリ数 ２

        /// <summary>
        /// A value of 1 is CW, 2 is CCW and 0 is unspecified; element 0 is unused.
        /// </summary>
        public double[] R; // （プーリ数＋１）指定回転プーリの回転方向R[1]=1はCW,=2はCCW, 指定なしは0

        /// <summary>
        /// Coordinates are float while lengths are double, so positions carry less precision.
        /// </summary>
        public float[] X; // プーリ位置のx座標

        public float[] Y; // プーリ位置のy座標

        public double PitchP; // プーリピッチ長さ

        public double PitchB; // ベルトピッチ長さ

        public double[] spanLength; // スパン長さ

        public double[] ContactAngle; // Vプーリー接触角 (Deg)

        public double[] cent; // プーリ中心角Ｄｅｇ

        public double[] ang3;

        public double length; // ベルトの周長長さ

        /// <summary>
        /// A warning flag, not a length.
        /// </summary>
        public int lflag; // 警告メッセージ

    }
}
