Imports BitMiracle.LibTiff.Classic

''' <summary>
''' Base of the ValmeTor job tests: a fresh work folder set in My.Settings, the main form started
''' as the program starts it (My.Forms default instance), TIFF pages to open, and an answer to
''' each message box the code shows.
''' </summary>
Public MustInherit Class WorkFolderTest
    Implements IDisposable

    Protected ReadOnly strRoot As String = Path.Combine(Path.GetTempPath(), "ValmeTorTests_" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly lstMessages As New List(Of String)
    Private WithEvents timAnswer As New Timer With {.Interval = 50}

    Protected ReadOnly Property strWork As String
        Get
            Return Path.Combine(strRoot, GetType(frmWorkTiff).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyProductAttribute), False).Cast(Of Reflection.AssemblyProductAttribute)().First().Product)
        End Get
    End Property

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(strRoot, "in"))
        Directory.CreateDirectory(Path.Combine(strRoot, "out"))
        Directory.CreateDirectory(Path.Combine(strRoot, "src"))
        Directory.CreateDirectory(strWork)
        With Global.ValmeTor.My.MySettings.Default
            .WorkFolder = strRoot
            .InPath = Path.Combine(strRoot, "in")
            .OutPath = Path.Combine(strRoot, "out")
            .OutCsvName = "Property.csv"
        End With
        timAnswer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timAnswer.Stop()
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            For Each frmOwned As Form In frm.OwnedForms
                frmOwned.Dispose()
            Next
            frm.Dispose()
        Next
        Global.ValmeTor.My.MyProject.Forms.frmWorkTiff = Nothing
        Directory.Delete(strRoot, True)
    End Sub

    ''' <summary>Starts the main form as My.Application does, and lets it load.</summary>
    Protected Function StartMainForm() As frmWorkTiff
        Dim frm As frmWorkTiff = Global.ValmeTor.My.MyProject.Forms.frmWorkTiff
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' Message boxes are modal: this timer runs inside their loop, records the text and clicks.
    Private Sub timAnswer_Tick(sender As Object, e As EventArgs) Handles timAnswer.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Modal OrElse Not frm.GetType().FullName.Contains("MessageBox") Then Continue For
            lstMessages.Add(String.Join(" ", frm.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) f.Name & "=" & CStr(f.GetValue(frm)))))
            frm.Controls.OfType(Of Button)().First().PerformClick()
        Next
    End Sub

    ''' <summary>Writes a one-page 1-bit G4 TIFF at 200 dpi, its top-left quarter black.</summary>
    Protected Function MakeTiff(ByVal strPath As String, Optional ByVal intWidth As Integer = 160, Optional ByVal intHeight As Integer = 120) As String
        Using t As Tiff = Tiff.Open(strPath, "w")
            t.SetField(TiffTag.IMAGEWIDTH, intWidth)
            t.SetField(TiffTag.IMAGELENGTH, intHeight)
            t.SetField(TiffTag.XRESOLUTION, 200.0F)
            t.SetField(TiffTag.YRESOLUTION, 200.0F)
            t.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH)
            t.SetField(TiffTag.ROWSPERSTRIP, intHeight)
            t.SetField(TiffTag.BITSPERSAMPLE, 1)
            t.SetField(TiffTag.SAMPLESPERPIXEL, 1)
            t.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
            t.SetField(TiffTag.COMPRESSION, Compression.CCITTFAX4)
            Dim row((intWidth + 7) \ 8 - 1) As Byte
            For y As Integer = 0 To intHeight - 1
                For x As Integer = 0 To row.Length - 1
                    row(x) = CByte(If(x < row.Length \ 2 AndAlso y < intHeight \ 2, 255, 0))
                Next
                t.WriteScanline(row, y)
            Next
        End Using
        Return strPath
    End Function

End Class
