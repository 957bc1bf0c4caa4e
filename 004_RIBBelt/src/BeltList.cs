/*
 * Holds one Form.BeltList entry as paired inch and mm length values.
 */
using System;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct BeltList
    {
        public double inch;
        public double mm;
    }
}
