using System;
using System.Drawing;

namespace MapSuiteECW
{
    public partial class ECWImage
    {
        /// <summary>
        /// Opens the file through the decoder, releasing any file opened before; false when the
        /// decoder cannot read it.
        /// </summary>
        public unsafe Boolean LoadFile(string filename)
        {
            ReleaseFile();
            m_filename = filename;
            m_ECWFile = CNCSRenderer.Open(filename);
            return (m_ECWFile != null);
        }

        /// <summary>
        /// Null when no file is loaded or any size is zero.
        /// </summary>
        public unsafe Bitmap GetScaledBitmap(Int32 cx, Int32 cy, Int32 width, Int32 height, Int32 destWidth, Int32 destHeight)
        {
            Bitmap bitmap = null;
            if (m_ECWFile != null && width != 0 && height != 0 && destWidth != 0 && destHeight != 0)
                bitmap = m_ECWFile->Read(cx, cy, width, height, destWidth, destHeight);

            return bitmap;
        }

        /// <summary>
        /// The six world-file values of the loaded file's placement, in world-file order: x
        /// resolution, the two rotation terms (none here), y resolution, upper-left x and y. Null
        /// when no file is loaded.
        /// </summary>
        public unsafe float[] GetWorldFile()
        {
            float[] worldFile = null;
            if (m_ECWFile != null)
                worldFile = new float[] { (float)m_ECWFile->CellIncrementX, 0, 0, (float)m_ECWFile->CellIncrementY, (float)m_ECWFile->OriginX, (float)m_ECWFile->OriginY };

            return worldFile;
        }

        ~ECWImage()
        {
            ReleaseFile();
        }

        private unsafe void ReleaseFile()
        {
            if (m_ECWFile != null)
            {
                CNCSRenderer.Close(m_ECWFile);
                m_ECWFile = null;
            }
        }
    }
}
