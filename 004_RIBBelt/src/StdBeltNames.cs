/*
 * Pairs a standard belt length with its name string.
 */
using System;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct StdBeltNames
    {
        public double StdBeltLength;

        public string StdBeltName;
    }
}
