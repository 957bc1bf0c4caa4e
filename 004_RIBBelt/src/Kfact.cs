/*
 * Five serializable coefficients, K1 to K5, stored as Form's Kfact field.
 */
using System;

namespace RIB_Belt
{
    [System.Serializable()]
    public struct Kfact
    {
        public double K1;

        public double K2;

        public double K3;

        public double K4;

        public double K5;
    }
}
