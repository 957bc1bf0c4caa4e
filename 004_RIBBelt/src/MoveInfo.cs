/*
 * Serializable description of how a belt is moved for one material and form: target lengths,
 * chosen movement methods and linear, rotational or spring parameters, matching the same-named
 * fields of Adjustments.
 */
using System;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct MoveInfo
    {
        public int SpecID; // 材質ID

        public int FormID; // 形式ID

        public double TargetLength; // 修正前ベルト長

        public double FTargetLength; // シフトフリー時プーリ中心間距離指定時のベルト長

        public int MoveType; // 移動アダプタの調整方法

        public int FMoveType; // 移動方法（1:移動アダプタ調整 2:プーリ中心間距離指定移動）

        public GarneLor.LinearMove LinearMove; // ベルト長さ指定移動(直動)

        public GarneLor.RotationalMove RotationalMove; // ベルト長さ指定移動(回転)

        public GarneLor.SpringMove SpringMove; // バネ固定
    }
}
