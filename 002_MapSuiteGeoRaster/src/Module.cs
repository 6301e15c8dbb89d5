using System.IO;
using MapSuiteGeoRaster;

internal partial class Module
{
    #region Public functions

    /// <summary>
    /// Returns null for unsupported types; the caller must check before use.
    /// </summary>
    public static _GeoImage CreateGeoImageFile(string filename)
    {
        _GeoImage geoImage;

        geoImage = null;
        int nType = GetFileType(filename);
        switch (nType)
        { 
            // Type 0 selects the MrSid reader.
            case 0:
                geoImage = new GeoImageMrSids();
                break;
            // Type 2 selects the ECW reader.
            case 2:
                geoImage = new GeoImageECW();
                break;            
            // Any other type, including 1, gives null.
            default:
                geoImage = null;
                break;
        }
        return geoImage;
    }

    /// <summary>
    /// The file's type from its name, as CreateGeoImageFile's cases read it: 0 for MrSid (.sid),
    /// 2 for ECW (.ecw), -1 for anything else, which has no reader.
    /// </summary>
    public static int GetFileType(string filename)
    {
        int nType;
        switch (Path.GetExtension(filename).ToLowerInvariant())
        {
            case ".sid":
                nType = 0;
                break;
            case ".ecw":
                nType = 2;
                break;
            default:
                nType = -1;
                break;
        }
        return nType;
    }

    #endregion Public functions
}
