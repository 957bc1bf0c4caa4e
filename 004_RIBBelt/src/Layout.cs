/*
 * Serializable record for one pulley in a layout: its identifier, coordinates, inside/outside
 * flag, diameter, and contact length, angle and span values.
 */
using System;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct Layout
    {
        /// <summary>
        /// InOut is kept as a plain int; Inside, 0, is the only named value.
        /// </summary>
        public enum InOutEnum { Inside = 0 }

        public int No; // 識別Ｎｏ

        public double Xcoord; // Ｘ座標

        public double Ycoord; // Ｙ座標

        public int InOut; // In-out識別

        public double PulleyDia; // プーリー径

        public double Pitch; // ベルト長さ

        public double ArcContact; // プーリー外周接触ベルト長さ

        public double ContactAngle; // プーリー接触角度

        public double SpanLen; // スパン長さ

        public float CenterDistance; // 中心間距離
    }
}
