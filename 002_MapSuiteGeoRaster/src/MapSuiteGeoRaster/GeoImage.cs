/*
 * Gives callers one raster-image object whose reader is picked when a file is loaded. LoadFile
 * asks Module.CreateGeoImageFile for a format-specific _GeoImage based on the file's extension
 * (.sid or .ecw, case ignored), then has that reader open the file. Every other public method
 * forwards to the reader held in m_Image. When there is no reader, each returns a fixed default
 * instead: null for bitmaps and the world file, 0 for sizes and levels, false for flags, and ref
 * arguments are left untouched. LoadFile must therefore come first; before it, or after loading a
 * file with an unknown extension, the object only gives those defaults.
 */
using System.Drawing;

namespace MapSuiteGeoRaster
{
    /// <summary>
    /// One class support all geo images
    /// </summary>
    /// <remarks>
    /// Mr Sids + ECW
    /// </remarks>
    public class GeoImage
    {
        #region Members

        /// <summary>
        /// The reader chosen by the last LoadFile call. It is null until then, and whenever that
        /// call's extension matched no reader; every public method checks it before forwarding.
        /// </summary>
        private _GeoImage m_Image;

        #endregion Members

        #region Constructor & destructor

        public GeoImage()
        {
            // Starts with no reader, so every query returns its default until LoadFile creates
            // one.
            m_Image = null;
        }


        #endregion Constructor & destructor

        #region Public functions

        /// <summary>
        /// Passes the pixel request to the reader unchanged; with no reader it returns null, so
        /// callers must handle a null Bitmap.
        /// </summary>
        public Bitmap GetBitmap(int cx, int cy, int width, int height)
        {
            Bitmap bitmap;

            if (m_Image != null)
                bitmap = m_Image.GetBitmap(cx, cy, width, height);
            else
                bitmap = null;
            return bitmap;
        }

        /// <summary>
        /// Same forwarding as GetBitmap with an output file name added; with no reader nothing is
        /// written here and null is returned.
        /// </summary>
        public Bitmap SaveBitmap(string filename, int cx, int cy, int width, int height)
        {
            Bitmap bitmap;

            if (m_Image != null)
                bitmap = m_Image.SaveBitmap(filename, cx, cy, width, height);
            else
                bitmap = null;
            return bitmap;
        }

        /// <summary>
        /// Both the source rectangle and the destination size go to the reader unchanged; null with
        /// no reader.
        /// </summary>
        public Bitmap GetScaledBitmap(int cx, int cy, int width, int height, int destWidth, int destHeight)
        {
            Bitmap bitmap;

            if (m_Image != null)
                bitmap = m_Image.GetScaledBitmap(cx, cy, width, height, destWidth, destHeight);
            else
                bitmap = null;
            return bitmap;
        }

        public Bitmap SaveScaledBitmap(string filename, int cx, int cy, int width, int height, int destWidth, int destHeight)
        {
            Bitmap bitmap;

            if (m_Image != null)
                bitmap = m_Image.SaveScaledBitmap(filename, cx, cy, width, height, destWidth, destHeight);
            else
                bitmap = null;
            return bitmap;
        }

        /// <summary>
        /// Each call replaces m_Image with a new reader, so an image loaded earlier is dropped even
        /// if this load fails. Example: after a.sid is loaded, LoadFile("b.tif") gets -1 from
        /// GetFileType, leaves m_Image null and returns false, and from then on GetWidth returns 0.
        /// </summary>
        public bool LoadFile(string filename)
        {
            bool bolValue;

            m_Image = Module.CreateGeoImageFile(filename);
            if (m_Image != null)
                bolValue = m_Image.LoadFile(filename);
            else
                bolValue = false;
            return bolValue;
        }

        /// <summary>
        /// With no reader this returns false and keeps nothing, so a password only reaches a reader
        /// when it is set after LoadFile has created one.
        /// </summary>
        public bool SetPassword(string pwd)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.SetPassword(pwd);
            else
                bolValue = false;
            return bolValue;
        }

        /// <summary>
        /// Returns false both when the reader reports the file unlocked and when there is no
        /// reader, so IsFileLoaded is needed to tell the two cases apart.
        /// </summary>
        public bool IsLocked()
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.IsLocked();
            else
                bolValue = false;
            return bolValue;
        }

        /// <summary>
        /// Here 0 also means "no reader", the same as in GetHeight and GetMaxLevel.
        /// </summary>
        public int GetWidth()
        {
            int intValue;
            if (m_Image != null)
                intValue = m_Image.GetWidth();
            else
                intValue = 0;
            return intValue;
        }

        public int GetHeight()
        {
            int intValue;
            if (m_Image != null)
                intValue = m_Image.GetHeight();
            else
                intValue = 0;
            return intValue;
        }

        /// <summary>
        /// This is the only virtual member, so a subclass can change how the world file is
        /// obtained. This version returns the reader's array, or null with no reader; the MrSid
        /// reader always returns null.
        /// </summary>
        public virtual float[] GetWorldFile()
        {
            float[] floatWorldFile = null;

            if (m_Image != null)
                floatWorldFile = m_Image.GetWorldFile();
            return floatWorldFile;
        }

        public int GetMaxLevel()
        {
            int intValue;

            if (m_Image != null)
                intValue = m_Image.GetMaxLevel();
            else
                intValue = 0;
            return intValue;
        }

        public bool IsFileLoaded()
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.IsFileLoaded();
            else
                bolValue = false;

            return bolValue;
        }

        public bool HasWorldInfo()
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.HasWorldInfo();
            else
                bolValue = false;

            return bolValue;
        }

        /// <summary>
        /// In this and the other Get...(ref double) methods, the value goes into the caller's ref
        /// variable and the bool is the reader's answer. With no reader the variable keeps whatever
        /// the caller put in, and false is returned.
        /// </summary>
        public bool GetXResolution(ref double XResolution)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.GetXResolution(ref XResolution);
            else
                bolValue = false;
            return bolValue;
        }

        public bool GetYResolution(ref double YResolution)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.GetYResolution(ref YResolution);
            else
                bolValue = false;
            return bolValue;
        }

        public bool GetXU(ref double XU)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.GetXU(ref XU);
            else
                bolValue = false;
            return bolValue;
        }

        public bool GetYU(ref double YU)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.GetYU(ref YU);
            else
                bolValue = false;
            return bolValue;
        }

        public bool GetXRotate(ref double xRotation)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.GetXRotate(ref xRotation);
            else
                bolValue = false;
            return bolValue;
        }

        public bool GetYRotate(ref double yRotation)
        {
            bool bolValue;

            if (m_Image != null)
                bolValue = m_Image.GetYRotate(ref yRotation);
            else
                bolValue = false;
            return bolValue;
        }


        #endregion Public functions
    }
}
