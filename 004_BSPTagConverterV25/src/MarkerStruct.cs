/*
 * Holds one named marker as a position (Px, Py, Pz) and four rotation values (Rx, Ry, Rz, Rw);
 * Initialise sets all seven numbers but not Name, so callers set Name separately.
 */
using System;

namespace BSP_Tag_Converter_V2_5
{
    public struct MarkerStruct
    {
        public String Name;
        public float Px;
        public float Py;
        public float Pz;
        public float Rx;
        public float Ry;
        public float Rz;
        public float Rw;

        public void Initialise(float X, float Y, float Z, float RX, float RY, float RZ, float RW)
        {
            Px = X;
            Py = Y;
            Pz = Z;
            Rx = RX;
            Ry = RY;
            Rz = RZ;
            Rw = RW;
        }
    }
}
