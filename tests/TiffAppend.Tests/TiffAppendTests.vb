Imports BitMiracle.LibTiff.Classic

''' <summary>
''' Starts the built TiffAppend.exe on a list file, as ValmeTor does, and reads its result file.
''' </summary>
Public Class TiffAppendTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary folder with a GUID in its name, so tests running
    ''' side by side never share list, image or result files.
    ''' </summary>
    Private ReadOnly strDir As String = Path.Combine(Path.GetTempPath(), "TiffAppendTests_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit creates a new instance for every test, so each test starts with a fresh, empty folder.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(strDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the generated TIFFs, the list and the result file in one
        ' call.
        Directory.Delete(strDir, True)
    End Sub

    ' Writes a one-page TIFF: 1-bit (G4) or 24-bit colour, at the given dpi (no resolution tags when 0).
    Private Function MakeTiff(ByVal strName As String, ByVal intWidth As Integer, ByVal intHeight As Integer, ByVal bolMono As Boolean, ByVal intDpi As Integer) As String
        Dim strPath As String = Path.Combine(strDir, strName)
        Using t As Tiff = Tiff.Open(strPath, "w")
            t.SetField(TiffTag.IMAGEWIDTH, intWidth)
            t.SetField(TiffTag.IMAGELENGTH, intHeight)
            If intDpi > 0 Then
                t.SetField(TiffTag.XRESOLUTION, CSng(intDpi))
                t.SetField(TiffTag.YRESOLUTION, CSng(intDpi))
                t.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH)
            End If
            ' One strip holds every row, so the WriteScanline calls below fill that single strip
            ' in row order.
            t.SetField(TiffTag.ROWSPERSTRIP, intHeight)
            t.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
            Dim row() As Byte
            If bolMono Then
                t.SetField(TiffTag.BITSPERSAMPLE, 1)
                t.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                t.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
                t.SetField(TiffTag.COMPRESSION, Compression.CCITTFAX4)
                ' Mono rows pack 8 pixels per byte, rounded up, so 400 px gives (400 + 7) \ 8 = 50
                ' bytes.
                row = New Byte((intWidth + 7) \ 8 - 1) {}
            Else
                t.SetField(TiffTag.BITSPERSAMPLE, 8)
                t.SetField(TiffTag.SAMPLESPERPIXEL, 3)
                t.SetField(TiffTag.PHOTOMETRIC, Photometric.RGB)
                ' Colour rows take 3 bytes per pixel, so 200 px gives 600 bytes.
                row = New Byte(intWidth * 3 - 1) {}
            End If
            For y As Integer = 0 To intHeight - 1
                For x As Integer = 0 To row.Length - 1
                    ' The diagonal pattern gives each page varied content instead of a flat fill,
                    ' and values wrap at 256.
                    row(x) = CByte((x + y) Mod 256)
                Next
                t.WriteScanline(row, y)
            Next
        End Using
        Return strPath
    End Function

    ' Writes the UTF-16 list, runs TiffAppend.exe on it and returns the result file's lines (Nothing when none).
    Private Function RunTiffAppend(ByVal lstLines As IEnumerable(Of String)) As String()
        Dim strList As String = Path.Combine(strDir, "list.txt")
        ' The list is written as UTF-16, and the result file is read back with the same encoding.
        File.WriteAllLines(strList, lstLines, System.Text.Encoding.Unicode)
        RunExe(strList)
        ' The exe writes its result beside the list with ".Result" appended, so a missing file
        ' means it produced no result.
        If Not File.Exists(strList & ".Result") Then Return Nothing
        Return File.ReadAllLines(strList & ".Result", System.Text.Encoding.Unicode)
    End Function

    Private Sub RunExe(ByVal strList As String)
        Dim strExe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TiffAppend.exe")
        ' The exe runs under mono, and both paths are quoted so that spaces in the temp path
        ' survive as single arguments.
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & strExe & """ """ & strList & """") With {.UseShellExecute = False})
            ' The wait is capped at two minutes, so a hung process fails the test instead of
            ' blocking the run.
            Assert.True(p.WaitForExit(120000), "TiffAppend did not end by itself")
        End Using
    End Sub

    ''' <summary>
    ''' Records bits per pixel for every page of the file: 1 for a G4 mono page and 8 x 3 = 24 for
    ''' an RGB page.
    ''' </summary>
    Private Shared Function TiffPages(ByVal strPath As String) As List(Of Integer)
        Dim lstBits As New List(Of Integer)
        Using t As Tiff = Tiff.Open(strPath, "r")
            ' Do ... Loop While reads the first directory before ReadDirectory advances, so a
            ' one-page file yields exactly one entry.
            Do
                lstBits.Add(t.GetField(TiffTag.BITSPERSAMPLE)(0).ToInt() * t.GetField(TiffTag.SAMPLESPERPIXEL)(0).ToInt())
            Loop While t.ReadDirectory()
        End Using
        Return lstBits
    End Function

    <Fact>
    Public Sub MergesTiffPagesIntoOneMultiPageTiff()
        Dim strMono As String = MakeTiff("a.tif", 400, 300, True, 200)
        Dim strColor As String = MakeTiff("b.tif", 200, 100, False, 100)
        Dim strResult() As String = RunTiffAppend({strMono, strColor, strMono})

        ' Five lines come back: the output path, then the page count (3, one page per input), the
        ' error text when there is one, and the success flag.
        Assert.Equal(5, strResult.Length)
        Assert.Equal({"", "3", "", "True"}, strResult.Skip(1).ToArray())
        Assert.True(File.Exists(strResult(0)))
        ' The merge writes a new file rather than reusing the first input.
        Assert.NotEqual(strMono, strResult(0))
        ' Pages keep the list order, so mono, colour, mono gives 1, 24, 1 bits per pixel.
        Assert.Equal({1, 24, 1}, TiffPages(strResult(0)).ToArray())
    End Sub

    <Fact>
    Public Sub OneTiffIsReportedAsItself()
        Dim strTif As String = MakeTiff("one.tif", 100, 100, True, 200)
        ' With a single input, the first result line names that input file itself.
        Assert.Equal({strTif, "", "1", "", "True"}, RunTiffAppend({strTif}))
    End Sub

    <Fact>
    Public Sub PdfListMakesOnePdfPagePerTiffSizedFromDpi()
        ' 400 x 300 px at 200 dpi is 2 x 1.5 inches (144 x 108 pt); 200 x 100 px at 100 dpi is 144 x 72 pt;
        ' 400 x 300 px without resolution is read at 96 dpi: 300 x 225 pt.
        Dim strResult() As String = RunTiffAppend({Path.Combine(strDir, "out.pdf"), MakeTiff("a.tif", 400, 300, True, 200), MakeTiff("b.tif", 200, 100, False, 100), MakeTiff("c.tif", 400, 300, False, 0)})

        ' Here the first list line is the PDF output path, and the fifth result line is the
        ' success flag.
        Assert.Equal("True", strResult(4))
        Using doc = UglyToad.PdfPig.PdfDocument.Open(strResult(0))
            Assert.Equal(3, doc.NumberOfPages)
            ' The third argument is the precision, so sizes are compared rounded to whole points.
            Assert.Equal(144, doc.GetPage(1).Width, 0)
            Assert.Equal(108, doc.GetPage(1).Height, 0)
            Assert.Equal(144, doc.GetPage(2).Width, 0)
            Assert.Equal(72, doc.GetPage(2).Height, 0)
            Assert.Equal(300, doc.GetPage(3).Width, 0)
            Assert.Equal(225, doc.GetPage(3).Height, 0)
        End Using
    End Sub

    <Fact>
    Public Sub MissingTiffOrListGivesErrorOrNothing()
        Dim strMissing As String = Path.Combine(strDir, "none.tif")
        Dim strResult() As String = RunTiffAppend({MakeTiff("a.tif", 100, 100, True, 200), strMissing})
        ' A missing input makes the run fail, and the fourth line carries the message, which names
        ' the missing path.
        Assert.Equal("False", strResult(4))
        Assert.Equal("Tiffファイルがありません(" & strMissing & ")。", strResult(3))

        Dim strNoList As String = Path.Combine(strDir, "nolist.txt")
        ' RunExe is called directly because no list is written; with no list the exe must leave no
        ' result file.
        RunExe(strNoList)
        Assert.False(File.Exists(strNoList & ".Result"))
    End Sub

End Class
