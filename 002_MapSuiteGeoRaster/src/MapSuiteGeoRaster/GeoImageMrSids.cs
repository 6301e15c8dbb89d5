/*
 * Adapts a SidImage to the _GeoImage contract so that GeoImage can serve .sid files;
 * Module.CreateGeoImageFile creates it when GetFileType returns 0. One SidImage is built per
 * adapter and every call goes to it, so the file and password state set by LoadFile and
 * SetPassword stay on that object for later calls. Every member forwards its arguments and result
 * unchanged except GetWorldFile, which returns null.
 */
using System.Drawing;
using BradaVo;

namespace MapSuiteGeoRaster
{
    internal class GeoImageMrSids :
        _GeoImage
    {
        #region Members

        /// <summary>
        /// Created once in the constructor and never replaced, so the load, password and lock state
        /// all live in this one SidImage.
        /// </summary>
        private SidImage m_Sid;

        #endregion Members

        #region Constructor & destructor

        public GeoImageMrSids()
        {
            m_Sid = new SidImage();
        }

        #endregion Constructor & destructor

        #region Public functions

        public override Bitmap GetBitmap(int cx, int cy, int width, int height)
        {
            Bitmap bitmap;
        
            // The region arguments go to m_Sid exactly as GeoImage received them; no clipping or
            // checks happen in this layer.
            bitmap = m_Sid.GetBitmap(cx, cy, width, height);
            return bitmap;
        }

        public override Bitmap SaveBitmap(string filename, int cx, int cy, int width, int height)
        {
            Bitmap bitmap;

            bitmap = m_Sid.SaveBitmap(filename, cx, cy, width, height);
            return bitmap;
        }

        public override Bitmap GetScaledBitmap(int cx, int cy, int width, int height, int destWidth, int destHeight)
        {
            Bitmap bitmap;
            bitmap = m_Sid.GetScaledBitmap(cx, cy, width, height, destWidth, destHeight);
            return bitmap;
        }

        public override Bitmap SaveScaledBitmap(string filename, int cx, int cy, int width, int height, int destWidth, int destHeight)
        {
            Bitmap bitmap;
            bitmap = m_Sid.SaveScaledBitmap(filename, cx, cy, width, height, destWidth, destHeight);
            return bitmap;
        }

        public override bool LoadFile(string filename)
        {
            bool bolValue;
            bolValue = m_Sid.LoadFile(filename);
            return bolValue;
        }

        /// <summary>
        /// Unlike in the ECW adapter, the password reaches the reader here, and its bool is
        /// returned through GeoImage.SetPassword.
        /// </summary>
        public override bool SetPassword(string pwd)
        {
            bool bolValue;
            bolValue = m_Sid.SetPassword(pwd);
            return bolValue;
        }

        /// <summary>
        /// Lock state comes from m_Sid, so GeoImage.IsLocked can return true only for MrSid files.
        /// </summary>
        public override bool IsLocked()
        {
            bool result = m_Sid.IsLocked();
            return result;
        }

        public override int GetWidth()
        {
            int intValue;
            intValue = m_Sid.GetWidth();
            return intValue;
        }

        public override int GetHeight()
        {
            int intValue;
            intValue = m_Sid.GetHeight();
            return intValue;
        }

        /// <summary>
        /// Always null; nothing is read from m_Sid. For MrSid files the georeferencing values are
        /// available only through the resolution, XU/YU and rotation getters, which do reach m_Sid.
        /// </summary>
        public override float[] GetWorldFile()
        {
            return null;
        }

        /// <summary>
        /// Unlike the ECW adapter's fixed 1, the level count comes from the loaded file through
        /// m_Sid.
        /// </summary>
        public override int GetMaxLevel()
        {
            int intValue;
            intValue = m_Sid.GetMaxLevel();
            return intValue;
        }

        public override bool IsFileLoaded()
        {
            bool bolValue;
            bolValue = m_Sid.IsFileLoaded();
            return bolValue;
        }

        public override bool HasWorldInfo()
        {
            bool bolValue;
            bolValue = m_Sid.HasWorldInfo();
            return bolValue;
        }

        public override bool GetXResolution(ref double XResolution)
        {
            bool bolValue;

            // Like the other georeferencing getters here, this fills the caller's ref variable
            // through m_Sid and returns its bool unchanged.
            bolValue = m_Sid.GetXResolution(ref XResolution);
            return bolValue;
        }

        public override bool GetYResolution(ref double YResolution)
        {
            bool bolValue;

            bolValue = m_Sid.GetYResolution(ref YResolution);
            return bolValue;
        }

        public override bool GetXU(ref double XU)
        {
            bool bolValue;

            bolValue = m_Sid.GetXU(ref XU);
            return bolValue;
        }

        public override bool GetYU(ref double YU)
        {
            bool bolValue;

            bolValue = m_Sid.GetYU(ref YU);
            return bolValue;
        }

        public override bool GetXRotate(ref double xRotation)
        {
            bool bolValue;

            bolValue = m_Sid.GetXRotate(ref xRotation);
            return bolValue;
        }

        public override bool GetYRotate(ref double yRotation)
        {
            bool bolValue;
            bolValue = m_Sid.GetYRotate(ref yRotation);
            return bolValue;
        }

        #endregion Public functions
    }
}
