Imports System.Reflection
Imports BitMiracle.LibTiff.Classic

''' <summary>
''' Drives the main form from start through entry and output: its private steps are called by
''' reflection, and modal dialogs are answered from timers armed before the click that opens them.
''' </summary>
Public Class EntryTests
    Inherits WorkFolderTest

    ''' <summary>
    ''' The CSV and Title.info files are read and written in Shift-JIS.
    ''' </summary>
    Private ReadOnly sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
    ''' <summary>
    ''' This is the shared default settings object, so changes persist across tests unless reset.
    ''' </summary>
    Private ReadOnly Settings As Global.ValmeTor.My.MySettings = Global.ValmeTor.My.MySettings.Default

    <Fact>
    Public Sub WorkFolderSettingsAreSavedAndUsedAtNextStart()
        Dim strNewWork As String = Directory.CreateDirectory(Path.Combine(strRoot, "work2")).FullName
        Dim frm As frmWorkTiff = StartMainForm()
        Try
            ' The action is registered before the click that opens the dialog, because the modal
            ' dialog blocks until it is closed.
            WhenShown(Of frmWorkFolder)(Sub(dlg)
                                            dlg.txtWorkPath.Text = strNewWork
                                            ' The first OK must be refused because the work folder
                                            ' would lie under the output folder; the second OK,
                                            ' with the out subfolder, is accepted.
                                            dlg.txtOutPath.Text = strRoot           ' the work folder would lie under the output folder
                                            dlg.optCsvEach.Checked = True
                                            dlg.numTifPanSize.Value = 500
                                            dlg.btnOK.PerformClick()
                                            dlg.txtOutPath.Text = Path.Combine(strRoot, "out")
                                            dlg.btnOK.PerformClick()
                                        End Sub)
            frm.tolWorkFolderPath.PerformClick()

            ' Only the refused first OK produces a message.
            Assert.Single(lstMessages)
            Assert.Contains("できません", lstMessages(0))
            ' Choosing optCsvEach is stored as OutKobetsuSelect = 2.
            Assert.Equal({strNewWork, "2", "500"}, {Settings.WorkFolder, CStr(Settings.OutKobetsuSelect), CStr(Settings.TifPanSize)})
            Assert.True(frm.btnOut.Visible AndAlso Not frm.btnEntry.Visible)

            ' The next start reads the saved settings.
            frm.Dispose()
            ' Clearing the default instance lets the next My.Forms access build a new form instead
            ' of returning the disposed one.
            Global.ValmeTor.My.MyProject.Forms.frmWorkTiff = Nothing
            ' Reload drops the in-memory values, so the next start sees only what was saved.
            Settings.Reload()
            frm = StartMainForm()
            ' The folder in use is the last part of strWork placed under the new work folder.
            Assert.Equal(strNewWork & "\" & Path.GetFileName(strWork), strWorkFolder)
            Assert.True(Directory.Exists(Path.Combine(strNewWork, Path.GetFileName(strWork))))
            Assert.True(frm.btnOut.Visible AndAlso Not frm.btnEntry.Visible)
        Finally
            ' Reset restores the defaults so that later tests do not inherit the changed folders.
            Settings.Reset()
        End Try
    End Sub

    <Fact>
    Public Sub EntryJoinsGroupedPagesAndMovesDocumentsToTheOutputFolder()
        Dim frm As frmWorkTiff = OpenPages("a", "b1", "b2")
        For Each item As ListViewItem In frm.lstWorkTiff.Items
            ' Only items starting with "b" are selected, so b1 and b2 form the group and a stays
            ' on its own.
            item.Selected = item.Text.StartsWith("b")
        Next
        SetGroup(frm, False)
        ' The grouped entry is the single item whose thumbnail data has bolMulti set; Single fails
        ' if grouping made none or several.
        Dim strGroup As String = frm.lstWorkTiff.Items.Cast(Of ListViewItem)().Single(Function(i) CType(i.Tag, clsThumbnailImage).bolMulti).Text

        WhenShown(Of frmOutFolderSelect)(Sub(dlg)
                                             dlg.cmbFolder.Text = "batch"
                                             dlg.btnOK.PerformClick()
                                         End Sub)
        ' The dialog opens through its default instance, and the timer set above fills in the
        ' folder name and presses OK.
        Global.ValmeTor.My.MyProject.Forms.frmOutFolderSelect.ShowDialog()
        Dim strOut As String = Path.Combine(strRoot, "out", "batch")
        Assert.Equal(Path.Combine(strRoot, "out") & "\batch", strOutSubFolderPath)
        Export(frm, "MoveAllFile", strOutSubFolderPath)

        Assert.Equal(1, PageCount(Path.Combine(strOut, "a.tif")))
        Assert.Equal(2, PageCount(Path.Combine(strOut, strGroup)))
        Dim lines() As String = File.ReadAllLines(Path.Combine(strOut, Settings.OutCsvName & ".csv"), sjis)
        Assert.Equal("タイトル,取引先", lines(0))
        ' The lines are sorted ordinally because the order of document lines in the CSV is not
        ' fixed by the test.
        Assert.Equal({"a,取引先A", Path.GetFileNameWithoutExtension(strGroup) & ",取引先A"}, lines.Skip(1).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        ' A successful move leaves the work list empty.
        Assert.Equal(0, frm.lstWorkTiff.Items.Count)
    End Sub

    <Fact>
    Public Sub OutputEachWritesPdfAndCsvPerDocument()
        ' The version setting adds the leading version line expected in each CSV below.
        Settings.OutCsvFileVersion = True
        Dim frm As frmWorkTiff = OpenPages("a", "b")

        WhenShown(Of frmOutEach)(Sub(dlg)
                                     dlg.cmbFolder.Text = "each"
                                     dlg.chkPdf.Checked = True
                                     dlg.btnOK.PerformClick()
                                 End Sub)
        Using dlgEach As New frmOutEach(frm.lblTif.Visible)
            Assert.Equal(DialogResult.OK, dlgEach.ShowDialog())
        End Using
        Try
            Export(frm, "MoveToCooperationFolder", strEachSubFolderPath)
        Finally
            ' These are reset in Finally so that a failed export does not leave PDF conversion or
            ' the version line on for later tests.
            bolPdfConvert = False
            Settings.OutCsvFileVersion = False
        End Try

        Dim strOut As String = Path.Combine(strRoot, "out", "each")
        For Each strName As String In {"a", "b"}
            Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(strOut, strName & ".pdf")))
            Assert.Equal({"ValmeTor Ver2.00", "タイトル,取引先", strName & ",取引先A"}, File.ReadAllLines(Path.Combine(strOut, strName & ".csv"), sjis))
        Next
        Assert.Equal(0, frm.lstWorkTiff.Items.Count)
    End Sub

    <Fact>
    Public Sub EntryChecksRefuseEmptyRequiredItemsAndDuplicateNames()
        Dim frm As frmWorkTiff = OpenPages("a", "b")
        Dim item As ListViewItem = frm.lstWorkTiff.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "b.tif")
        Dim td As clsThumbnailImage = CType(item.Tag, clsThumbnailImage)

        ' Index 1 holds the required item defined in Title.info by OpenPages, and index 0 holds
        ' the file name to register.
        td.lstValue(1) = ""
        ' A one-element array lets the ByRef message come back in args(0).
        Dim args() As Object = {""}
        Assert.False(Run(frm, "CheckZPropNecessary", args))
        Assert.Equal("b.tif の属性[取引先]は必須項目です。入力してください。", args(0))

        td.lstValue(1) = "取引先A"
        td.lstValue(0) = "a.tif"
        ' Both the stored name and the list's name column are set to a.tif, so b.tif now
        ' duplicates a.tif.
        item.SubItems(1).Text = "a.tif"
        Assert.True(Run(frm, "CheckZPropNecessary", args))
        Assert.False(Run(frm, "CheckNameDuplic", args))
        Assert.Equal("ファイル[b.tif]の登録ファイル名が重複しています。", args(0))
    End Sub

    ' Opens one-page TIFFs into the list as the open-folder command does, each with its required item filled.
    Private Function OpenPages(ParamArray strNames() As String) As frmWorkTiff
        ' Declares one required string item, which each item's values hold at index 1.
        File.WriteAllLines(Path.Combine(strWork, "Title.info"), {"TYPE_STRING|n,20,取引先"}, sjis)
        Dim strSrc As String = Path.Combine(strRoot, "src")
        For Each strName As String In strNames
            MakeTiff(Path.Combine(strSrc, strName & ".tif"))
        Next
        Dim frm As frmWorkTiff = StartMainForm()
        OpenFolder(frm, strSrc, frm.lstKeyTitle)
        For Each item As ListViewItem In frm.lstWorkTiff.Items
            ' Filling the required item on every item lets the entry checks pass in the tests that
            ' export.
            CType(item.Tag, clsThumbnailImage).lstValue(1) = "取引先A"
        Next
        Assert.Equal(strNames.Length, frm.lstWorkTiff.Items.Count)
        Return frm
    End Function

    ' What btnEntry and btnOut do after the licence gate, the checks and the dialog: stage the
    ' documents (ImageEntry), move them with strMove into strTarget, drop the staging folder.
    Private Sub Export(ByVal frm As frmWorkTiff, ByVal strMove As String, ByVal strTarget As String)
        Dim args() As Object = {""}
        ' Both checks must pass before ImageEntry, as they do for the buttons.
        Assert.True(Run(frm, "CheckNameDuplic", args) AndAlso Run(frm, "CheckZPropNecessary", args))
        ' ImageEntry stages into a folder under the temp path named after the work folder; the
        ' move and the cleanup both use this path.
        strOutSubFolderPath = Path.GetTempPath & "\" & Path.GetFileName(strWork) & "\" & "out"
        ' The last of the four arguments receives the error message, which becomes the assert
        ' message on failure.
        args = {False, Nothing, Nothing, ""}
        Assert.True(Run(frm, "ImageEntry", args), CStr(args(3)))
        Assert.True(File.Exists(strOutSubFolderPath & "\Property.csv"))
        ' The move step takes the target folder and returns its error message in args(1).
        args = {strTarget, ""}
        Assert.True(Run(frm, strMove, args), CStr(args(1)))
        DeleteFolderForce(strOutSubFolderPath)
    End Sub

    ' Calls a private step of the main form; ByRef results come back in args.
    Private Function Run(ByVal frm As frmWorkTiff, ByVal strName As String, ByVal args() As Object) As Boolean
        ' Invoke copies ByRef results back into args, which is why callers read messages from the
        ' array afterwards.
        Return CBool(GetType(frmWorkTiff).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args))
    End Function

    ' Modal dialogs block: once a form of type T shows, act runs on it from a timer inside its loop.
    Private Sub WhenShown(Of T As Form)(ByVal act As Action(Of T))
        Dim tim As New Timer With {.Interval = 100}
        AddHandler tim.Tick, Sub()
                                 ' Only a visible form counts, so an instance that exists but is
                                 ' not yet shown is skipped.
                                 Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                 If dlg Is Nothing Then Return
                                 ' The timer is disposed before act runs, so the clicks made by
                                 ' act cannot trigger it a second time.
                                 tim.Dispose()
                                 act(dlg)
                             End Sub
        tim.Start()
    End Sub

    Private Function PageCount(ByVal strPath As String) As Integer
        Using t As Tiff = Tiff.Open(strPath, "r")
            ' Each TIFF directory is one page.
            Return t.NumberOfDirectories()
        End Using
    End Function

End Class
