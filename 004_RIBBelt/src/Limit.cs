/*
 * Pair of limit values, used as Form's MinLimit and MaxLimit.
 */
using System;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct Limit
    {
        public double Limit1;

        public double Limit2;
    }
}
