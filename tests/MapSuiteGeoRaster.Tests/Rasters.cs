/*
 * Writes the test rasters to new, uniquely named temp files. Each of the 300 x 200 pixels is
 * coloured by a function of its column and row, QuarterAt unless another is passed. A world file
 * with the World values can be added beside each raster.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace MapSuiteGeoRaster.Tests
{
    /// <summary>
    /// Rasters the tests make: 300 x 200 pixels in four quarters (red, blue / lime, yellow), as an
    /// .ecw (any image System.Drawing reads) or a .sid (binary PPM), with or without a world file.
    /// </summary>
    internal static class Rasters
    {
        public static readonly Color[] Quarters = { Color.Red, Color.Blue, Color.Lime, Color.Yellow };
        /// <summary>
        /// Six lines in world-file order: x resolution, the two rotation terms, y resolution, then
        /// upper-left x and y.
        /// </summary>
        public const string World = "0.5\n0\n0\n-0.25\n-97.8\n30.3\n";

        public static Color QuarterAt(int x, int y)
        {
            // The right half adds 1 and the lower half adds 2 to the index, so pixel (200, 150)
            // gives 3, which is yellow.
            return Quarters[(x < 150 ? 0 : 1) + (y < 100 ? 0 : 2)];
        }

        /// <summary>Colour of a pixel at column x: even columns red, odd ones blue.</summary>
        public static Color StripeAt(int x, int y)
        {
            return x % 2 == 0 ? Color.Red : Color.Blue;
        }

        private static string NewPath(string extension)
        {
            // A GUID in N format is 32 hex digits with no hyphens, so each call names a new file.
            return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + extension);
        }

        public static string Ecw(bool withWorldFile, Func<int, int, Color> colourAt = null)
        {
            colourAt = colourAt ?? QuarterAt;
            string path = NewPath(".ecw");
            using (Bitmap image = new Bitmap(300, 200))
            {
                for (int x = 0; x < 300; x++)
                    for (int y = 0; y < 200; y++)
                        image.SetPixel(x, y, colourAt(x, y));
                // The image is saved in PNG format under the .ecw name, which the ECW reader opens
                // through System.Drawing.
                image.Save(path, ImageFormat.Png);
            }
            if (withWorldFile)
                File.WriteAllText(Path.ChangeExtension(path, ".eww"), World);
            return path;
        }

        public static string Sid(bool withWorldFile, Func<int, int, Color> colourAt = null)
        {
            colourAt = colourAt ?? QuarterAt;
            string path = NewPath(".sid");
            using (FileStream file = File.Create(path))
            {
                // The P6 header holds the magic, a comment line, width 300 and height 200, and the
                // maximum sample 255, each ending in a newline. Raw pixels follow at one byte per
                // channel.
                byte[] header = System.Text.Encoding.ASCII.GetBytes("P6\n# made by the tests\n300 200\n255\n");
                file.Write(header, 0, header.Length);
                // Rows form the outer loop so the bytes come in PPM order, top row first, with
                // each pixel written as R, G, B.
                for (int y = 0; y < 200; y++)
                    for (int x = 0; x < 300; x++)
                    {
                        Color c = colourAt(x, y);
                        file.Write(new[] { c.R, c.G, c.B }, 0, 3);
                    }
            }
            if (withWorldFile)
                File.WriteAllText(Path.ChangeExtension(path, ".sdw"), World);
            return path;
        }
    }
}
