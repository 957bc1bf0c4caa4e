using System;

namespace RIB_Belt
{
    /// <summary>
    /// Results for one pulley speed.
    /// </summary>
    [System.Serializable()]
    public struct Results
    {
        /// <summary>
        /// プーリ回転数
        /// </summary>
        public double Rpm;

        /// <summary>
        /// 伝達能力
        /// </summary>
        public double TransPower;

        /// <summary>
        /// 設計動力
        /// </summary>
        public double DesignPower;

        /// <summary>
        /// スパン張力
        /// </summary>
        public double SpanTension;

        /// <summary>
        /// 必要本数
        /// </summary>
        public double NeedNumber;

        /// <summary>
        /// 選択本数
        /// </summary>
        public double SelectNumber;

        /// <summary>
        /// 撓み
        /// </summary>
        public double Deflection;

        /// <summary>
        /// プーリー中心間距離に対する撓み量（指定新規ベルト）
        /// </summary>
        public double DeflectionLoadNew;

        /// <summary>
        /// プーリー中心間距離に対する撓み量（指定再使用ベルト）
        /// </summary>
        public double DeflectionLoadRe;

        /// <summary>
        /// プーリー中心間距離に対する撓み量（最小許容値）
        /// </summary>
        public double DeflectionLoadMin;

        /// <summary>
        /// 固有振動数（指定新規ベルト）
        /// </summary>
        public double FrequencyNew;

        /// <summary>
        /// 固有振動数（指定再使用ベルト）
        /// </summary>
        public double FrequencyRe;

        /// <summary>
        /// 固有振動数（最小許容値）
        /// </summary>
        public double FrequencyMin;

        /// <summary>
        /// プーリー軸受負荷（静荷重）
        /// </summary>
        public double PullyLoadStatic;

        /// <summary>
        /// プーリー軸受負荷（動荷重）
        /// </summary>
        public double PullyLoadDynamic;

        /// <summary>
        /// AK/W限界値
        /// </summary>
        public AKWBean AKWBean;

        /// <summary>
        /// 有効張力
        /// </summary>
        public double ValidTension;

        /// <summary>
        /// ベルト張力
        /// </summary>
        public double Tension;

        /// <summary>
        /// ベルト張力
        /// </summary>
        public double CorrectionTension;

        /// <summary>
        /// 張力比
        /// </summary>
        public double TensionRate;

        /// <summary>
        /// ベルト伸び率
        /// </summary>
        public double PermitRate;

        /// <summary>
        /// 初期張力
        /// </summary>
        public double InitTension;
    }
}
