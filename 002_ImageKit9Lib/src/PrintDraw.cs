namespace ImageKit9Lib
{


    /// <summary>
    /// Default interface of PrintDrawClass. No caller uses its members through the interface, so it
    /// declares none.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("0A0E7765-CC1D-457F-B5D0-B8B36D7627F2")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(((short)(4288)))]
    public interface IPrintDraw
    {
    }

    /// <summary>
    /// Coclass interface: same Guid as IPrintDraw, and new PrintDraw() creates a PrintDrawClass.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("0A0E7765-CC1D-457F-B5D0-B8B36D7627F2")]
    [global::System.Runtime.InteropServices.CoClassAttribute(typeof(global::ImageKit9Lib.PrintDrawClass))]
    public interface PrintDraw : global::ImageKit9Lib.IPrintDraw
    {
    }
}