/*
 * Wraps a native renderer pointer for an ECW raster, reporting its pixel size and georeferencing
 * values and producing bitmaps from it. Each getter checks the pointer for null, writes its value
 * through a ref argument, and returns a Boolean saying whether anything was written. Callers must
 * therefore check that result before trusting the ref. The save methods request a bitmap through
 * GetScaledBitmap and write a BMP file only when one is returned.
 */
using System;
using Microsoft.VisualC;
using System.Drawing;
using System.Drawing.Imaging;


namespace MapSuiteECW
{
    public partial class ECWImage
    {
        //FileHandle
        unsafe CNCSRenderer* m_ECWFile;
        private string m_filename;

        #region Public/protected methods

        public unsafe ECWImage()
        {
            // The constructor leaves the pointer null, so until it is assigned, every getter here
            // reports zero or false.
            m_ECWFile = null;
            
        }

        /// <summary>
        /// Get image for the whole dataset, not support the view zoom scale
        /// </summary>
        /// <param name="cx"></param>
        /// <param name="cy"></param>
        /// <param name="width">bitmap width</param>
        /// <param name="height">bitmap height</param>
        /// <returns></returns>
        public Bitmap GetBitmap(Int32 cx, Int32 cy, Int32 width, Int32 height)
        {
            Bitmap bitmap = null;
            // Passing width and height again as the destination size keeps the output the same
            // size as the requested area, e.g. a 256x256 request gives a 256x256 bitmap.
            bitmap = GetScaledBitmap(cx, cy, width, height, width, height);
            return bitmap;
        }

        public Bitmap SaveBitmap(string filename, Int32 cx, Int32 cy, Int32 width, Int32 height)
        {
            Bitmap bitmap = null;
            bitmap = GetBitmap(cx, cy, width, height);
            // Writing is skipped on a null result, but the bitmap, null or not, is still returned
            // to the caller, who then owns it.
            if (bitmap != null)
                bitmap.Save(filename, ImageFormat.Bmp);

            return bitmap;
        }
        public Bitmap SaveScaledBitmap(string filename, Int32 cx, Int32 cy, Int32 width, Int32 height, Int32 destWidth, Int32 destHeight)
        {
            Bitmap bitmap = null;
            // Unlike SaveBitmap, the source area size and the output size are passed separately
            // here.
            bitmap = GetScaledBitmap(cx, cy, width, height, destWidth, destHeight);
            if (bitmap != null)
                bitmap.Save(filename, ImageFormat.Bmp);

            return bitmap;
        }
        #endregion

        #region Get file properities function
        public unsafe Int32 GetWidth()
        {
            // A result of 0 therefore also means no file is loaded, not only an empty raster.
            int Width = 0;
            if (m_ECWFile != null)
                Width = m_ECWFile->TotalCols;

            return Width;
        }
        public unsafe Int32 GetHeight()
        {
            int height = 0;
            if (m_ECWFile != null)
                height = m_ECWFile->TotalRows;

            return height;
        }
        public unsafe Boolean IsFileLoaded()
        {
            return (m_ECWFile != null);
        }

        public unsafe Boolean HasWorldInfo()
        {
            Boolean bWorldInfo = false;            
            // Only the pointer is checked, so any loaded renderer counts as having world info.
            if (m_ECWFile != null)
                bWorldInfo = true;

            return bWorldInfo;            
        }

        public unsafe Boolean GetXResolution(ref Double XResolution)
        {
            bool bHasWorldInfo = false;
            // When false is returned the ref is left untouched, so the caller's starting value
            // survives.
            if (m_ECWFile != null)
            {
                XResolution = m_ECWFile->CellIncrementX;
                bHasWorldInfo = true;
            }
            return bHasWorldInfo;
        }
        public unsafe Boolean GetYResolution(ref Double YResolution)
        {
            bool bHasWorldInfo = false;
            if (m_ECWFile != null)
            {
                YResolution = m_ECWFile->CellIncrementY;
                bHasWorldInfo = true;
            }
            return bHasWorldInfo;
        }
        /// <summary>
        /// Get coordinate of the left-up point of the raster layer
        /// </summary>
        /// <param name="XU"></param>
        /// <returns></returns>
        public unsafe Boolean GetXU(ref Double XU)
        {
            bool bHasWorldInfo = false;
            if (m_ECWFile != null)
            {
                // The origin comes straight from the renderer's OriginX.
                XU = m_ECWFile->OriginX;
                bHasWorldInfo = true;
            }
            return bHasWorldInfo;
        }
        /// <summary>
        /// Get coordinate of the left-up point of the raster layer
        /// </summary>
        /// <param name="YU"></param>
        /// <returns></returns>
        public unsafe Boolean GetYU(ref Double YU)
        {
            bool bHasWorldInfo = false;
            if (m_ECWFile != null)
            {
                YU = m_ECWFile->OriginY;
                bHasWorldInfo = true;
            }
            return bHasWorldInfo;
        }
        public Boolean GetXRotate(ref Double xRotation)
        {
            // The method always returns false and never writes the ref, so the caller's value,
            // e.g. 0, stays in place.
            bool bHasWorldInfo = false;
            return bHasWorldInfo;
        }
        public Boolean GetYRotate(ref Double yRotation)
        {
            bool bHasWorldInfo = false;
            return bHasWorldInfo;
        }
        #endregion Get file properities function
    }
}
