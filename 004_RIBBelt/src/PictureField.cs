/*
 * Groups float scale and offset values, the float arrays gx, gy and wd, and two ints; arrays stay
 * null until assigned, and it lacks Serializable.
 */
namespace RIB_Belt
{
    public struct PictureField
    {
        public float www;

        public float xmin;

        public float ymax;

        public int max;

        public float[] gx;

        public float[] gy;

        public float[] wd;

        public float xdif;

        public float ydif;

        public float ax;

        public float ay;

        public float al;

        public int az;

        public int Pnum;
    }
}
