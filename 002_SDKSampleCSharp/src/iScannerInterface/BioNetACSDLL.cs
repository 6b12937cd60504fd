using System.Runtime.InteropServices;

namespace BioNetACSLib
{
    /// <summary>
    /// The scanner's native library: image and feature sizes, the matching algorithm, and the
    /// device (image capture, LEDs and touch sensor).
    /// </summary>
    public class BioNetACSDLL
    {
        private const string DllName = "BioNetACS";

        [DllImport(DllName)] public static extern int _GetImgSize();
        [DllImport(DllName)] public static extern int _GetImgWidth();
        [DllImport(DllName)] public static extern int _GetImgHeight();
        [DllImport(DllName)] public static extern int _GetFeatSize();
        [DllImport(DllName)] public static extern int _AlgoInit();
        [DllImport(DllName)] public static extern int _PutSecurityLevel(int level);
        [DllImport(DllName)] public static extern int _ExtractFt(byte[] image, byte[] feature);
        [DllImport(DllName)] public static extern int _CompareFt9052vs9052(byte[] one, byte[] two);
        [DllImport(DllName)] public static extern int _Enroll_SingleTemplate(byte[] image0, byte[] image1, byte[] image2, byte[] feat0, byte[] feat1, byte[] feat2, byte[] featOut);
        [DllImport(DllName)] public static extern int _Enroll_MultiTemplate(byte[] feat0, byte[] feat1, byte[] feat2, byte[] image3, byte[] image4, byte[] image5, byte[] featOut0, byte[] featOut1);
        [DllImport(DllName)] public static extern int _GetDeviceStatus();
        [DllImport(DllName)] public static extern int _OpenNetAccessDevice();
        [DllImport(DllName)] public static extern int _CloseNetAccessDevice();
        [DllImport(DllName)] public static extern int _GetNetAccessImage(byte[] image);
        [DllImport(DllName)] public static extern int _ControlLED(bool red, bool green, bool blue);
        [DllImport(DllName)] public static extern int _ControlTOUCH(bool isOn);

        /// <summary>
        /// With upright set, returns the 288 x 352 raw image (352 samples a column, both axes
        /// mirrored, inverted) row by row as a person sees it; otherwise a copy of raw.
        /// </summary>
        public static byte[] _RotateImage(byte[] raw, bool upright)
        {
            byte[] image = (byte[])raw.Clone();
            if (upright)
            {
                for (int r = 0; r < 352; r++)
                {
                    for (int c = 0; c < 288; c++)
                    {
                        image[288 * r + c] = (byte)(255 - raw[352 * (287 - c) + (351 - r)]);
                    }
                }
            }
            return image;
        }
    }
}
