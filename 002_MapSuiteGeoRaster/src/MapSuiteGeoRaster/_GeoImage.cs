/*
 * Declares every operation GeoImage forwards, each as one abstract method, so a reader for another
 * format needs a subclass here and matching cases in Module.CreateGeoImageFile and GetFileType.
 */
using System.Drawing;

namespace MapSuiteGeoRaster
{
    /// <summary>
    /// Internal, so code outside this assembly reaches the readers only through GeoImage;
    /// GeoImageMrSids and GeoImageECW are the subclasses that Module creates.
    /// </summary>
    internal abstract class _GeoImage
    {
        #region Public functions

        public abstract Bitmap GetBitmap(int cx, int cy, int width, int height);
        public abstract Bitmap SaveBitmap(string filename, int cx, int cy, int width, int height);
        public abstract Bitmap GetScaledBitmap(int cx, int cy, int width, int height, int destWidth, int destHeight);
        public abstract Bitmap SaveScaledBitmap(string filename, int cx, int cy, int width, int height, int destWidth, int destHeight);
        public abstract bool LoadFile(string filename);
        public abstract bool SetPassword(string pwd);
        public abstract bool IsLocked();
        public abstract int GetWidth();
        public abstract int GetHeight();
        public abstract float[] GetWorldFile();
        public abstract int GetMaxLevel();
        public abstract bool IsFileLoaded();
        public abstract bool HasWorldInfo();
        public abstract bool GetXResolution(ref double XResolution);
        public abstract bool GetYResolution(ref double YResolution);
        public abstract bool GetXU(ref double XU);
        public abstract bool GetYU(ref double YU);
        public abstract bool GetXRotate(ref double xRotation);
        public abstract bool GetYRotate(ref double yRotation);

        #endregion Public functions
    }
}
