using System;
using MapSuiteGeoRaster;

/// <summary>
/// Opens the raster named on the command line with GeoImage, prints its size, levels and world
/// info, and saves the whole image scaled to the asked size as a BMP.
/// </summary>
internal static class Program
{
    private static int Main(string[] args)
    {
        if (args.Length != 4)
        {
            Console.WriteLine("usage: GeoImageExample <raster .ecw or .sid> <out.bmp> <width> <height>");
            return 2;
        }
        GeoImage image = new GeoImage();
        if (!image.LoadFile(args[0]))
        {
            // Only a missing reader leaves no levels at all.
            Console.WriteLine(image.GetMaxLevel() == 0 ? "No reader for " + args[0] : "Cannot read " + args[0]);
            return 1;
        }
        Console.WriteLine("Size: {0} x {1}", image.GetWidth(), image.GetHeight());
        Console.WriteLine("Levels: {0}", image.GetMaxLevel());
        double xResolution = 0, yResolution = 0, xu = 0, yu = 0, xRotation = 0, yRotation = 0;
        if (image.GetXResolution(ref xResolution) && image.GetYResolution(ref yResolution))
            Console.WriteLine("Resolution: {0} x {1}", xResolution, yResolution);
        if (image.GetXU(ref xu) && image.GetYU(ref yu))
            Console.WriteLine("Upper left: {0}, {1}", xu, yu);
        if (image.GetXRotate(ref xRotation) && image.GetYRotate(ref yRotation))
            Console.WriteLine("Rotation: {0}, {1}", xRotation, yRotation);
        float[] worldFile = image.GetWorldFile();
        if (worldFile != null)
            Console.WriteLine("World file: {0}", string.Join(" ", worldFile));
        int width = int.Parse(args[2]), height = int.Parse(args[3]);
        if (image.SaveScaledBitmap(args[1], 0, 0, image.GetWidth(), image.GetHeight(), width, height) == null)
        {
            Console.WriteLine("Nothing saved: no bitmap of {0} x {1}", width, height);
            return 1;
        }
        Console.WriteLine("Saved {0} ({1} x {2})", args[1], width, height);
        return 0;
    }
}
