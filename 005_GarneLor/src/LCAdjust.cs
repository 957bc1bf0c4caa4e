/*
 * Adjust whose Flg is set true on construction.
 */
using System;

namespace GarneLor
{
    [Serializable]
    public class LCAdjust : Adjust
    {
        public LCAdjust()
        {
            this.Flg = true;
        }
    }
}
