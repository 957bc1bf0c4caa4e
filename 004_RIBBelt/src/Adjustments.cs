/*
 * Serializable bundle of belt-length adjustment data: the length before and after correction, four
 * layout lists for different input modes, the chosen movement methods, and the linear, rotational
 * and spring movement parameters.
 */
using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    /// <summary>
    /// As a struct it is copied on assignment, but the copy shares the same List instances, so
    /// editing a layout list through one copy changes it for both.
    /// </summary>
    [System.Serializable()]
    public struct Adjustments
    {
        public double TargetLength; //修正前ベルト長

        public double CalcLength; //修正後ベルト長

        public List<Layout> LayoutList; // レイアウト計算結果(ベルトの長さに影響しない)

        public List<Layout> LayoutListW; // レイアウト計算結果(ベルトの長さ入力モード)

        public List<Layout> LayoutListB; // レイアウト計算結果(ベルトの長さ入力モード)

        public List<Layout> LayoutListF; // レイアウト計算結果(プーリ中心間距離指定モード)

        public int MoveType; // 移動アダプタの調整方法

        public int FMoveType; // 移動方法（1:移動アダプタ調整 2:プーリ中心間距離指定移動）

        public GarneLor.LinearMove LinearMove; // ベルト長さ指定移動(直動)

        public GarneLor.RotationalMove RotationalMove; // ベルト長さ指定移動(回転)

        public GarneLor.SpringMove SpringMove; // バネ固定

        public double FTargetLength; //シフトフリー時プーリ中心間距離指定時のベルト長
    }
}
