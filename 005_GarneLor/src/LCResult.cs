/*
 * Checks a belt layout against a minimum tooth count and returns the first warning message, or an
 * empty string when no layout falls short. The minimum is fixed for the MegaTorqueEP spec and
 * otherwise comes from the profile's master data.
 */
#pragma warning disable SA1300
namespace GarneLor
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Linq;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using MyProject = Microsoft.VisualBasic.Devices.ServerComputer;
#pragma warning restore SA1300

    [Serializable]
    public class LCResult : Result
    {
        public LCResult()
            : base()
        {
        }

        /// <summary>
        /// 歯数チェック
        /// </summary>
        /// <param name="layoutList">レイアウト</param>
        public string CheckTeeth(List<Layout> layoutList)
        {
            // エラー作成
            // エラーチェック作成
            int MinTeeth;
            string RetMsg = string.Empty;
            // For the MegaTorqueEP spec the minimum is fixed: 22 teeth when ProfileID is 1 and 28
            // for any other profile.
            if (this.SpecID == Main.MegaTorqueEP.SpecID)
            {
                if (this.ProfileID == 1)
                {
                    MinTeeth = 22;
                }
                else
                {
                    MinTeeth = 28;
                }
            }
            else
            {
                Profile prof = Main.LCTimingBelt.GetProfile(this.ProfileID);
                List<Minteeth> minTeeth = prof.Minteeth;
                // A null Minteeth list skips the check and returns the empty string. A non-null
                // but empty list makes the LINQ Min call below throw InvalidOperationException.
                if (Information.IsNothing(minTeeth))
                {
                    return RetMsg;
                }

                // 最小歯はマスターから探す
                MinTeeth = minTeeth.AsEnumerable<Minteeth>().Min(m => m.Teeth);
            }

            // Only layouts with InOut 0 or a positive tooth count are checked. The scan stops at
            // the first one below the minimum. For example, with master minima 20 and 24 the
            // minimum is 20, so a layout with 18 teeth returns MSG_035.
            foreach (Layout I in layoutList)
            {
                // LAYOUT出力
                if (I.InOut == 0 || I.Teeth > 0)
                {
                    if (MinTeeth > I.Teeth)
                    {
                        // メッセージ変更 2005/03/07
                        if (this.SpecID == Main.MegaTorqueEP.SpecID)
                        {
                            RetMsg = GarneLor.My.Resources.ResourceMessage.MSG_090;
                            // The "$1" placeholder in the message is replaced with the minimum,
                            // such as "22".
                            RetMsg = RetMsg.Replace("$1", Conversions.ToString(MinTeeth));
                            break;
                        }
                        else
                        {
                            RetMsg = GarneLor.My.Resources.ResourceMessage.MSG_035;
                            break;
                        }
                    }
                }
            }

            return RetMsg;
        }
    }
}
