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

    #endregion Public functions
}
