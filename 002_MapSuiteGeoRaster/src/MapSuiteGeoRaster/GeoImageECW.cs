/*
 * Adapts an ECWImage to the _GeoImage contract so that GeoImage can serve .ecw files;
 * Module.CreateGeoImageFile creates it when GetFileType returns 2. Each instance owns one
 * ECWImage, built in its constructor, and LoadFile on that object comes before the bitmap, size
 * and georeferencing calls that are forwarded to it. Most members pass their arguments and results
 * through unchanged. The password, lock and level members answer with constants instead.
 */
using System.Drawing;
using MapSuiteECW;

namespace MapSuiteGeoRaster
{
    internal class GeoImageECW : _GeoImage
    {
        #region Members

        /// <summary>
        /// Created once per adapter and never replaced, so every call on this instance works with
        /// the same ECWImage and whatever file it loaded.
        /// </summary>
        private ECWImage m_ECW;

        #endregion Members

        #region Constructor & Destructor

        public GeoImageECW()
        {
            // Built eagerly, so m_ECW is never null and no member needs a null check.
            m_ECW = new ECWImage();
        }

        #endregion Constructor & Destructor 

        #region Public functions

        public override Bitmap GetBitmap(int cx, int cy, int width, int height)
        {
            Bitmap bitmap;
            bitmap = m_ECW.GetBitmap( cx, cy, width, height);
            return bitmap;
        }

        public override Bitmap SaveBitmap(string filename, int cx, int cy, int width, int height)
        {
            Bitmap bitmap;
            bitmap =  m_ECW.SaveBitmap(filename, cx, cy, width, height);
            return bitmap;
        }

        public override Bitmap GetScaledBitmap(int cx, int cy, int width, int height, int destWidth, int destHeight)
        {
            Bitmap bitmap;
            bitmap = m_ECW.GetScaledBitmap(cx, cy, width, height, destWidth, destHeight);
            return bitmap;
        }

        public override Bitmap SaveScaledBitmap(string filename, int cx, int cy, int width, int height, int destWidth, int destHeight)
        {
            Bitmap bitmap;
            bitmap = m_ECW.SaveScaledBitmap(filename, cx, cy, width, height, destWidth, destHeight);
            return bitmap;
        }

        public override bool LoadFile(string filename)
        {
            bool bolValue;
            bolValue = m_ECW.LoadFile(filename);
            return bolValue;
        }

        /// <summary>
        /// Returns false without passing the password to m_ECW, so GeoImage.SetPassword reports
        /// false for any ECW file.
        /// </summary>
        public override bool SetPassword(string pwd)
        { 
            bool bolValue = false;

            return bolValue;
        } 

        /// <summary>
        /// Always false: an ECW file is never reported as locked, whatever has been loaded.
        /// </summary>
        public override bool IsLocked()
        {
            bool result = false;
            return result;
        }

        public override int GetWidth()
        {
            int intValue;
            intValue = m_ECW.GetWidth();
            return intValue;
        }

        public override int GetHeight()
        {
            int intValue;
            intValue = m_ECW.GetHeight();
            return intValue;
        }

        /// <summary>
        /// Unlike the MrSid adapter, this returns the world-file array from m_ECW as it is.
        /// </summary>
        public override float[] GetWorldFile()
        {
            return m_ECW.GetWorldFile();
        }

        /// <summary>
        /// Fixed at 1 whatever the loaded file; m_ECW is not asked.
        /// </summary>
        public override int GetMaxLevel()
        {
            int intValue = 1;
            return intValue;
        }

        public override bool IsFileLoaded()
        {
            bool bolValue;
            bolValue = m_ECW.IsFileLoaded();
            return bolValue;
        }

        public override bool HasWorldInfo()
        {
            bool bolValue;
            bolValue = m_ECW.HasWorldInfo();
            return bolValue;
        }

        /// <summary>
        /// The georeferencing getters write into the caller's ref variable through m_ECW and return
        /// its bool unchanged.
        /// </summary>
        public override bool GetXResolution(ref double XResolution)
        {
            bool bolValue;

            bolValue = m_ECW.GetXResolution(ref XResolution);
            return bolValue;
        }

        public override bool GetYResolution(ref double YResolution)
        {
            bool bolValue;

            bolValue = m_ECW.GetYResolution(ref YResolution);
            return bolValue;
        }

        public override bool GetXU(ref double XU)
        {
            bool bolValue;

            bolValue = m_ECW.GetXU(ref XU);
            return bolValue;
        }

        public override bool GetYU(ref double YU)
        {
            bool bolValue;

            bolValue = m_ECW.GetYU(ref YU);
            return bolValue;
        }

        public override bool GetXRotate(ref double xRotation)
        {
            bool bolValue;

            bolValue = m_ECW.GetXRotate(ref xRotation);
            return bolValue;
        }

        public override bool GetYRotate(ref double yRotation)
        {
            bool bolValue;
            bolValue = m_ECW.GetYRotate(ref yRotation);
            return bolValue;
        }

        #endregion Public functions
    }
}
