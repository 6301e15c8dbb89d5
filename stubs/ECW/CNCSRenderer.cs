// Stand-in for the ECW decoder SDK's CNCSRenderer, the native object that MapSuiteECW.ECWImage
// drives. The SDK and its wavelet format are not to be had here, so this unmanaged struct reads,
// in place of an ECW file, any image that System.Drawing opens, named .ecw, placed by a six-line
// world file beside it (.eww); without one the resolution is 1 and the origin 0.
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

public unsafe struct CNCSRenderer
{
    public int TotalCols;
    public int TotalRows;
    public double CellIncrementX;
    public double CellIncrementY;
    public double OriginX;
    public double OriginY;
    // The decoded image, held through a GCHandle since an unmanaged struct holds no references.
    private IntPtr m_Image;

    /// <summary>
    /// Opens the file; null when it is missing or holds no image.
    /// </summary>
    public static CNCSRenderer* Open(string filename)
    {
        Bitmap image;
        try
        {
            image = new Bitmap(filename);
        }
        catch (Exception)
        {
            return null;
        }
        CNCSRenderer* renderer = (CNCSRenderer*)Marshal.AllocHGlobal(sizeof(CNCSRenderer));
        renderer->TotalCols = image.Width;
        renderer->TotalRows = image.Height;
        renderer->CellIncrementX = 1;
        renderer->CellIncrementY = 1;
        renderer->OriginX = 0;
        renderer->OriginY = 0;
        // World file lines: x resolution, two rotation terms, y resolution, upper-left x and y.
        string worldFile = Path.ChangeExtension(filename, ".eww");
        if (File.Exists(worldFile))
        {
            double[] world = File.ReadAllLines(worldFile).Where(line => line.Trim() != "").Select(line => double.Parse(line, CultureInfo.InvariantCulture)).ToArray();
            renderer->CellIncrementX = world[0];
            renderer->CellIncrementY = world[3];
            renderer->OriginX = world[4];
            renderer->OriginY = world[5];
        }
        renderer->m_Image = GCHandle.ToIntPtr(GCHandle.Alloc(image));
        return renderer;
    }

    /// <summary>
    /// The region of cx, cy, width, height image pixels resampled (nearest pixel) to the
    /// destination size.
    /// </summary>
    public Bitmap Read(int cx, int cy, int width, int height, int destWidth, int destHeight)
    {
        Bitmap image = (Bitmap)GCHandle.FromIntPtr(m_Image).Target;
        Bitmap region = new Bitmap(destWidth, destHeight);
        using (Graphics g = Graphics.FromImage(region))
        {
            g.InterpolationMode = InterpolationMode.NearestNeighbor;
            g.PixelOffsetMode = PixelOffsetMode.Half;
            g.DrawImage(image, new Rectangle(0, 0, destWidth, destHeight), new Rectangle(cx, cy, width, height), GraphicsUnit.Pixel);
        }
        return region;
    }

    /// <summary>
    /// Releases the image and the struct itself.
    /// </summary>
    public static void Close(CNCSRenderer* renderer)
    {
        GCHandle image = GCHandle.FromIntPtr(renderer->m_Image);
        ((Bitmap)image.Target).Dispose();
        image.Free();
        Marshal.FreeHGlobal((IntPtr)renderer);
    }
}
