/*
 * Runs xUnit checks on GeoImage, ECWImage and SidImage against rasters that Rasters writes to the
 * temp folder, and each test makes its own file. Reads are checked by AssertQuarters, which
 * samples one pixel in each colour quarter. Any correctly scaled read of the whole 300 x 200
 * image, or of a region centred where the quarters meet, must show the four colours in place.
 * Other tests pin the answers given with no file, after a failed load, for an unknown file type,
 * or when there is no world file.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using BradaVo;
using MapSuiteECW;
using Xunit;

namespace MapSuiteGeoRaster.Tests
{
    public class RasterTests
    {
        /// <summary>The colours at the middle of each quarter of a bitmap of any size.</summary>
        private static void AssertQuarters(Bitmap bitmap)
        {
            // For a 60 x 40 bitmap the samples are (15, 10), (45, 10), (15, 30) and (45, 30).
            // Integer division keeps them inside a bitmap of any size of at least one pixel.
            int w = bitmap.Width, h = bitmap.Height;
            Assert.Equal(Color.Red.ToArgb(), bitmap.GetPixel(w / 4, h / 4).ToArgb());
            Assert.Equal(Color.Blue.ToArgb(), bitmap.GetPixel(3 * w / 4, h / 4).ToArgb());
            Assert.Equal(Color.Lime.ToArgb(), bitmap.GetPixel(w / 4, 3 * h / 4).ToArgb());
            Assert.Equal(Color.Yellow.ToArgb(), bitmap.GetPixel(3 * w / 4, 3 * h / 4).ToArgb());
        }

        [Fact]
        public void GeoImageReadsAnEcwFile()
        {
            GeoImage image = new GeoImage();
            Assert.True(image.LoadFile(Rasters.Ecw(true)));
            Assert.Equal(300, image.GetWidth());
            Assert.Equal(200, image.GetHeight());
            Assert.Equal(1, image.GetMaxLevel());
            // These are the values of the world file written beside the raster, in world-file
            // order.
            Assert.Equal(new float[] { 0.5f, 0, 0, -0.25f, -97.8f, 30.3f }, image.GetWorldFile());
            string saved = Path.GetTempFileName();
            // Going from 300 x 200 to 60 x 40 is a fifth in each direction. The bitmap is both
            // returned and written to the temp path, so both copies are checked.
            Bitmap scaled = image.SaveScaledBitmap(saved, 0, 0, 300, 200, 60, 40);
            Assert.Equal(new Size(60, 40), scaled.Size);
            AssertQuarters(scaled);
            using (Bitmap written = new Bitmap(saved))
                AssertQuarters(written);
        }

        [Fact]
        public void GeoImageReadsASidFile()
        {
            GeoImage image = new GeoImage();
            Assert.True(image.LoadFile(Rasters.Sid(true)));
            Assert.Equal(300, image.GetWidth());
            Assert.Equal(200, image.GetHeight());
            // 200, 100, 50, 25, 12, 6, 3 and 1 pixels on the shorter side.
            Assert.Equal(8, image.GetMaxLevel());
            // Sid(true) also writes a .sdw world file, yet GeoImage gives no world-file array for
            // it, while the getters below still read its values.
            Assert.Null(image.GetWorldFile());
            double xu = 0, yResolution = 0;
            Assert.True(image.GetXU(ref xu) && image.GetYResolution(ref yResolution));
            Assert.Equal(-97.8, xu);
            Assert.Equal(-0.25, yResolution);
            Bitmap scaled = image.GetScaledBitmap(0, 0, 300, 200, 60, 40);
            Assert.Equal(new Size(60, 40), scaled.Size);
            AssertQuarters(scaled);
        }

        [Fact]
        public void EcwImageReadsRegionsOnItsOwn()
        {
            ECWImage ecw = new ECWImage();
            Assert.False(ecw.IsFileLoaded());
            Assert.True(ecw.LoadFile(Rasters.Ecw(false)));
            // Columns 140 to 159 and rows 90 to 109 straddle the quarter borders at x 150 and y
            // 100, so the 20 x 20 region holds all four colours, one in each quarter.
            Bitmap region = ecw.GetBitmap(140, 90, 20, 20);
            Assert.Equal(new Size(20, 20), region.Size);
            AssertQuarters(region);
            // Without a world file: resolution 1, origin 0.
            Assert.Equal(new float[] { 1, 0, 0, 1, 0, 0 }, ecw.GetWorldFile());
            double xRotation = 7;
            // The getter returns false and leaves the 7 in place.
            Assert.False(ecw.GetXRotate(ref xRotation));
            Assert.Equal(7, xRotation);
            // GetScaledBitmap refuses a zero source width before the decoder is called.
            Assert.Null(ecw.GetScaledBitmap(0, 0, 0, 200, 60, 40));
            // An empty temp file holds no image, and LoadFile released the earlier file first, so
            // afterwards nothing is loaded.
            Assert.False(ecw.LoadFile(Path.GetTempFileName()));
            Assert.False(ecw.IsFileLoaded());
            Assert.Null(ecw.GetWorldFile());
        }

        [Fact]
        public void SidImageReadsRegionsAtLevelsOnItsOwn()
        {
            SidImage sid = new SidImage();
            Assert.True(sid.LoadFile(Rasters.Sid(false)));
            AssertQuarters(sid.GetBitmap(140, 90, 20, 20));
            // Level -1 halves the output and level 1 doubles it, so 300 x 200 becomes 150 x 100 or
            // 600 x 400.
            Assert.Equal(new Size(150, 100), sid.GetBitmap(0, 0, 300, 200, -1).Size);
            Assert.Equal(new Size(600, 400), sid.GetBitmap(0, 0, 300, 200, 1).Size);
            Assert.Null(sid.GetScaledBitmap(0, 0, 300, 200, 0, 40));
            // No world file: the getters say so and leave the value alone.
            double xu = 7;
            Assert.False(sid.HasWorldInfo());
            Assert.False(sid.GetXU(ref xu));
            Assert.Equal(7, xu);
        }

        /// <summary>
        /// The level is log2 of the larger ratio, truncated toward zero: a half-size read at level
        /// -1 takes every second column (the blue ones), while a ratio of 0.6 stays at level 0.
        /// </summary>
        [Fact]
        public void ScaledReadsChooseTheirLevelByTheLargerRatio()
        {
            SidImage sid = new SidImage();
            sid.LoadFile(Rasters.Sid(false, Rasters.StripeAt));
            Bitmap half = sid.GetScaledBitmap(0, 0, 300, 200, 150, 40);
            Assert.Equal(new Size(150, 40), half.Size);
            for (int x = 0; x < 150; x++)
                Assert.Equal(Color.Blue.ToArgb(), half.GetPixel(x, 20).ToArgb());
            // Both ratios here are 0.6 (180 / 300 and 120 / 200), so the read stays at full size
            // and resampling keeps some red columns in row 60.
            Bitmap nearlyFull = sid.GetScaledBitmap(0, 0, 300, 200, 180, 120);
            Assert.Equal(new Size(180, 120), nearlyFull.Size);
            Assert.Contains(Color.Red.ToArgb(), Enumerable.Range(0, 180).Select(x => nearlyFull.GetPixel(x, 60).ToArgb()));
        }

        [Fact]
        public void UnknownTypesGetNoReaderAndNeutralAnswers()
        {
            GeoImage image = new GeoImage();
            // The .txt path is never created and no reader is chosen for it, so every query below
            // gives its empty answer.
            string text = Path.ChangeExtension(Rasters.Ecw(true), ".txt");
            Assert.False(image.LoadFile(text));
            Assert.False(image.IsFileLoaded());
            Assert.Equal(0, image.GetWidth());
            Assert.Equal(0, image.GetMaxLevel());
            Assert.Null(image.GetBitmap(0, 0, 10, 10));
            Assert.Null(image.GetWorldFile());
            Assert.False(image.HasWorldInfo());
            Assert.False(image.SetPassword("secret"));
            Assert.False(image.IsLocked());
            double yu = 7;
            Assert.False(image.GetYU(ref yu));
            Assert.Equal(7, yu);
            // A failed load drops the reader opened before.
            Assert.True(image.LoadFile(Rasters.Sid(true)));
            Assert.False(image.LoadFile(text));
            Assert.Equal(0, image.GetWidth());
        }

        [Fact]
        public void PasswordsAreTakenOnlyByAnOpenMrSidFileAndNothingIsLocked()
        {
            SidImage sid = new SidImage();
            Assert.False(sid.SetPassword("secret"));
            Assert.False(sid.IsLocked());
            sid.LoadFile(Rasters.Sid(true));
            Assert.True(sid.SetPassword("secret"));
            Assert.False(sid.IsLocked());
            // A failed load leaves no open file, so the password is refused again.
            Assert.False(sid.LoadFile(Path.GetTempFileName()));
            Assert.False(sid.SetPassword("secret"));

            GeoImage ecw = new GeoImage();
            // An ECW file opened through GeoImage takes no password.
            ecw.LoadFile(Rasters.Ecw(true));
            Assert.False(ecw.SetPassword("secret"));
            Assert.False(ecw.IsLocked());
        }
    }
}
