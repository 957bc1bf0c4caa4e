/*
 * Serializable material entry with Japanese and English names and its forms keyed by integer ID.
 */
using System;
using System.Collections.Generic;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct Spec
    {
        /// <summary>
        /// アプリケーション構造体サポートファイル（日本語）
        /// </summary>
        public string NameJp;

        /// <summary>
        /// アプリケーション構造体サポートファイル（英語）
        /// </summary>
        public string NameEn;

        /// <summary>
        /// Null in a default Spec until a dictionary is assigned.
        /// </summary>
        public Dictionary<int, Form> Forms; // 型フォーム構造体
    }
}
