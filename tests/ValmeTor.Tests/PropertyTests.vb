Imports System.Reflection
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Property items, name patterns, property entry, renaming and reading properties back from CSV,
''' each driven through the code that follows the licence check.
''' </summary>
Public Class PropertyTests
    Inherits WorkFolderTest

    ''' <summary>
    ''' A form timer ticks on the UI thread every 50 ms and keeps ticking while a modal dialog runs
    ''' its own message loop, which is how OnDialog reaches a dialog opened by a click that blocks.
    ''' </summary>
    Private WithEvents timDialog As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Set together by OnDialog and read by timDialog_Tick, so only one dialog action can be
    ''' pending at a time.
    ''' </summary>
    Private actDialog As Action(Of Form)
    Private typDialog As Type

#Region "1. property items"

    <Fact>
    Public Sub PropertyItemsOfEachTypeAreSavedToTitleInfoAndReadBackOnNextStart()
        ' Each Title.info line gives a type, a length and an item name; 取引先, written with |n, is
        ' read back as required.
        WriteTitleInfo("TYPE_STRING|n,20,取引先", "TYPE_PRESET,0,区分", "TYPE_CHKBOX,0,書類")
        Dim frm As frmWorkTiff = StartMainForm()

        Using frmTitle As New frmTitleInfo(frm.lstKeyTitle, frm.lstNamePattern, False)
            frmTitle.Show()
            Application.DoEvents()
            Dim dtb As DataTable = frmTitle.DataSet.Tables("TitleInfo")
            ' Rows follow the TitleInfo table's columns; 金額 gets lengths 8 and 2, read back as
            ' intLength1 and intLength2, and 日付 is marked required.
            dtb.Rows.Add(4, "金額", CInt(clsKeyTitle.numDataType.TYPE_NUMBER), 8, 2, 4, False)
            dtb.Rows.Add(5, "日付", CInt(clsKeyTitle.numDataType.TYPE_DATE), DBNull.Value, DBNull.Value, 5, True)
            dtb.Rows.Add(6, "確認", CInt(clsKeyTitle.numDataType.TYPE_YESNO), DBNull.Value, DBNull.Value, 6, False)
            dtb.Rows.Add(7, "受付日", CInt(clsKeyTitle.numDataType.TYPE_TODAY), DBNull.Value, DBNull.Value, 7, False)
            ' 区分's choices are 東京 and 大阪, with the second ticked as default; 書類 ticks both of its
            ' choices.
            EditList(frmTitle, 1, "東京" & vbNewLine & "大阪", 1)
            EditList(frmTitle, 2, "請求書" & vbNewLine & "領収書", 0, 1)

            frmTitle.btnOK.PerformClick()

            Assert.True(frmTitle.bolResult)
            Dim strError As String = ""
            ' Title.info is written here from the edited lists, and the restart reads it back.
            Assert.True(WriteCommanfFile("", frmTitle.lstKeyTitle, frmTitle.lstNamePattern, strError), strError)
        End Using
        frm = Restart(frm)

        ' Item 0, 登録ファイル名, comes ahead of the seven written items, so the value grid has eight
        ' rows.
        Assert.Equal({"登録ファイル名", "取引先", "区分", "書類", "金額", "日付", "確認", "受付日"}, frm.lstKeyTitle.Select(Function(t) t.strTitle).ToArray())
        Assert.Equal({9, 0, 6, 7, 2, 3, 5, 8}, frm.lstKeyTitle.Select(Function(t) CInt(t.intType)).ToArray())
        Assert.Equal({False, True, False, False, False, True, False, False}, frm.lstKeyTitle.Select(Function(t) t.bolNecessary).ToArray())
        Assert.Equal({20, 8, 2}, {frm.lstKeyTitle(1).intLength1, frm.lstKeyTitle(4).intLength1, frm.lstKeyTitle(4).intLength2})
        Assert.Equal({"東京", "大阪"}, frm.lstKeyTitle(2).lstPreset)
        Assert.Equal({"大阪"}, frm.lstKeyTitle(2).lstPresetDefault)
        Assert.Equal({"請求書", "領収書"}, frm.lstKeyTitle(3).lstPresetDefault)
        Assert.Equal(8, frm.grdWord.Rows.Count)
    End Sub

    <Fact>
    Public Sub PropertyItemWithoutLengthOrWithCommaIsRefused()
        Dim frm As frmWorkTiff = StartMainForm()

        Using frmTitle As New frmTitleInfo(frm.lstKeyTitle, frm.lstNamePattern, False)
            frmTitle.Show()
            Application.DoEvents()
            Dim dtb As DataTable = frmTitle.DataSet.Tables("TitleInfo")
            dtb.Rows(0).ItemArray = {1, "取引先", CInt(clsKeyTitle.numDataType.TYPE_STRING), DBNull.Value, DBNull.Value, 1, False}
            ' btnOK is enabled by hand so the click reaches its handler. First the string item has
            ' no length, then it has a length but a comma in its name; each OK is refused with its
            ' own message.
            frmTitle.btnOK.Enabled = True
            frmTitle.btnOK.PerformClick()
            dtb.Rows(0).ItemArray = {1, "取引先,支店", CInt(clsKeyTitle.numDataType.TYPE_STRING), 20, DBNull.Value, 1, False}
            frmTitle.btnOK.PerformClick()

            Assert.False(frmTitle.bolResult)
        End Using
        Assert.Equal(2, lstMessages.Count)
        Assert.Contains("取引先の長さを入力してください。", lstMessages(0))
        Assert.Contains("項目名称に「,」を含めることはできません。", lstMessages(1))
    End Sub

    <Fact>
    Public Sub ListChoicesFollowTheirItemAfterSortingAndACancelledEditKeepsThem()
        ' Each PRESET_LIST line is followed by the choices of the item it names.
        WriteTitleInfo("TYPE_STRING,20,取引先", "TYPE_PRESET,0,区分", "TYPE_CHKBOX,0,書類", "PRESET_LIST:区分", "東京", "大阪", "PRESET_LIST:書類", "請求書", "領収書")
        Dim frm As frmWorkTiff = StartMainForm()

        Using frmTitle As New frmTitleInfo(frm.lstKeyTitle, frm.lstNamePattern, False)
            frmTitle.Show()
            Application.DoEvents()
            ' 取引先 moves last, so row 0 is now 区分. The list editor opened on row 0 shows 区分's
            ' choices only if the choices moved with their item.
            MoveFirstRowLast(frmTitle, frmTitle.grdTitle)
            Dim lstShown As New List(Of String)
            frmTitle.grdTitle.CurrentCell = frmTitle.grdTitle.Rows(0).Cells(2)
            OnDialog(Of frmListEdit)(
                Sub(f)
                    lstShown.AddRange(f.lstWord.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
                    f.txtList.Text = "名古屋"
                    f.btnAdd.PerformClick()
                    ' The added 名古屋 is cancelled, so neither the editor's list nor the main form's
                    ' lists change.
                    f.btnCancel.PerformClick()
                End Sub)
            frmTitle.btnListEdit.PerformClick()
            Assert.Equal({"東京", "大阪"}, lstShown)
            Assert.Equal({"東京", "大阪"}, frm.lstKeyTitle(2).lstPreset)

            frmTitle.btnOK.PerformClick()

            Assert.Equal({"登録ファイル名", "区分", "書類", "取引先"}, frmTitle.lstKeyTitle.Select(Function(t) t.strTitle).ToArray())
            Assert.Equal({"東京", "大阪"}, frmTitle.lstKeyTitle(1).lstPreset)
            Assert.Equal({"請求書", "領収書"}, frmTitle.lstKeyTitle(2).lstPreset)
            ' 取引先, a string item, has no choice list.
            Assert.Null(frmTitle.lstKeyTitle(3).lstPreset)
        End Using
    End Sub

#End Region

#Region "2. name pattern"

    <Fact>
    Public Sub NamePatternOfPropertySeparatorAndNumberIsSavedAndReadBack()
        WriteTitleInfo("TYPE_STRING|n,20,取引先", "TYPE_PRESET,0,区分", "PRESET_LIST:区分", "東京", "大阪")
        Dim frm As frmWorkTiff = StartMainForm()

        Using frmEdit As New frmNamePatternEdit(frm.lstKeyTitle, frm.lstNamePattern, False)
            frmEdit.Show()
            Application.DoEvents()
            ' The pattern is built as 取引先, separator "/", separator "_", 区分 and a three-digit
            ' number; "/" is refused with a message and adds no part.
            OnDialog(Of frmNamePattern)(
                Sub(f)
                    f.lstTitle.SelectedIndex = 0
                    f.btnAddProperty.PerformClick()
                    f.txtSeparater.Text = "/"
                    f.btnAddSeparater.PerformClick()
                    f.txtSeparater.Text = "_"
                    f.btnAddSeparater.PerformClick()
                    f.lstTitle.SelectedIndex = 1
                    f.btnAddProperty.PerformClick()
                    f.numNumberLength.Value = 3
                    f.btnAddNumber.PerformClick()
                    f.btnOK.PerformClick()
                End Sub)
            frmEdit.btnNamePattern.PerformClick()
            ' The preview fills 取引先's 20 characters with A, then the "_" separator, the 区分 sample
            ' and 009 for the three-digit number.
            Assert.Equal("AAAAAAAAAAAAAAAAAAAA_B009", frmEdit.lblPName.Text)

            frmEdit.btnOK.PerformClick()

            Assert.True(frmEdit.bolResult)
            Dim strError As String = ""
            Assert.True(WriteCommanfFile("", frmEdit.lstKeyTitle, frmEdit.lstNamePattern, strError), strError)
        End Using
        Assert.Contains("区切り文字に次の文字は使用できません。", lstMessages(0))
        frm = Restart(frm)

        ' Each part reads back as type, number length, item and separator: 1 for an item, 2 for a
        ' separator and 3 for a number, here of three digits.
        Assert.Equal({"1:0:取引先:", "2:0::_", "1:0:区分:", "3:3::"}, frm.lstNamePattern.Select(Function(p) CInt(p.intType) & ":" & p.intNumberLength & ":" & p.strProperty & ":" & p.strSeparater).ToArray())
        Assert.Equal({"東京", "大阪"}, frm.lstKeyTitle(2).lstPreset)
        ' Saving the pattern keeps the other settings: 区分's list and 取引先's required flag.
        Assert.True(frm.lstKeyTitle(1).bolNecessary)
    End Sub

    <Fact>
    Public Sub ItemEditorOffersTheListTypeAndSortedRowsKeepTheirItemsSettings()
        WriteTitleInfo("TYPE_STRING|n,20,取引先", "TYPE_PRESET,0,区分", "PRESET_LIST:区分", "東京", "大阪")
        Dim frm As frmWorkTiff = StartMainForm()

        Using frmEdit As New frmNamePatternEdit(frm.lstKeyTitle, frm.lstNamePattern, False)
            frmEdit.Show()
            Application.DoEvents()
            ' The type table offers seven types, with the list type last.
            Assert.Equal({"0:文字列型", "1:文字列型(IMEオフ)", "2:数値型", "3:日付型", "4:日時型", "5:YES/NO型", "6:リスト型"},
                         frmEdit.DataSet.Tables("DataType").Rows.Cast(Of DataRow)().Select(Function(r) r(0) & ":" & r(1)).ToArray())

            ' After 取引先, the first row, is moved last, its required flag and 区分's list each stay
            ' with their own item.
            MoveFirstRowLast(frmEdit, frmEdit.grdTitle)
            frmEdit.btnOK.PerformClick()

            Assert.True(frmEdit.bolResult)
            Assert.Equal({"登録ファイル名", "区分", "取引先"}, frmEdit.lstKeyTitle.Select(Function(t) t.strTitle).ToArray())
            Assert.Equal({False, True}, {frmEdit.lstKeyTitle(1).bolNecessary, frmEdit.lstKeyTitle(2).bolNecessary})
            Assert.Equal({"東京", "大阪"}, frmEdit.lstKeyTitle(1).lstPreset)
        End Using
    End Sub

#End Region

#Region "3. property entry"

    <Fact>
    Public Sub PropertyValuesAreEnteredInTheGridAndMovedInTheList()
        WriteTitleInfo("TYPE_STRING|n,20,取引先", "TYPE_NUMBER,8.2,金額", "TYPE_DATE,0,日付", "TYPE_YESNO,0,確認", "TYPE_PRESET,0,区分", "TYPE_CHKBOX,0,書類",
                       "PRESET_LIST:区分", "東京", "大阪", "PRESET_LIST:書類", "請求書", "領収書")
        ' Two one-page documents are opened and the first is selected, so the grid edits its
        ' values.
        Dim frm As frmWorkTiff = OpenFiles("a", "b")
        frm.lstWorkTiff.Items(0).Selected = True

        ' Rows 1 to 5 are 取引先, 金額, 日付, 確認 and 区分; row 0 is the registered name and row 6 the
        ' check-box item 書類.
        TypeInto(frm, 1, "山田商店")
        TypeInto(frm, 2, "1234.5")
        TypeInto(frm, 3, "2024/04/01")
        TypeInto(frm, 4, "YES")
        TypeInto(frm, 5, "大阪")
        Assert.Equal({"東京", "大阪"}, frm.cmbWord.Items.Cast(Of Object)().Select(Function(o) frm.cmbWord.GetItemText(o)).ToArray())
        ' The action is set up before the drop-down opens, because opening it blocks until
        ' frmCheckBox closes; the action ticks the last box, 領収書.
        OnDialog(Of frmCheckBox)(
            Sub(f)
                f.pnlCheckBox.Controls.OfType(Of CheckBox)().Last().Checked = True
                f.btnOk.PerformClick()
            End Sub)
        frm.grdWord.Rows(6).Cells(1).DroppedDown = True

        Dim objA As clsThumbnailImage = CType(frm.lstWorkTiff.Items(0).Tag, clsThumbnailImage)
        Assert.Equal({"", "山田商店", "1234.5", "2024/04/01", "YES", "大阪", "領収書"}, objA.lstValue)

        Using frmProp As New frmList(frm)
            frmProp.Show()
            ' After the down button, 山田商店 appears on row 1 under the column 取引先※ and row 0's
            ' values are all empty, so the entered values now sit one place lower.
            frmProp.btnPropertyDown.PerformClick()
            Assert.Equal({"登録ファイル名", "取引先※"}, {frm.lstWorkTiff.Columns(1).Text, frm.lstWorkTiff.Columns(2).Text})
            Assert.Equal("山田商店", frm.lstWorkTiff.Items(1).SubItems(2).Text)
            Assert.Equal({"", "", "", "", "", "", ""}, CType(frm.lstWorkTiff.Items(0).Tag, clsThumbnailImage).lstValue)
            frmProp.Close()
        End Using

        ' On the next start the top document is selected and its values can be entered.
        frm = Restart(frm)
        Assert.Equal(0, frm.lstWorkTiff.SelectedIndices(0))
        Assert.True(frm.grdWord.Enabled AndAlso frm.btnPropertyAllFile.Enabled AndAlso frm.btnOpenList.Enabled)
    End Sub

    <Fact>
    Public Sub NonDateAndTooLongNumberAreRefusedAndEmptyRequiredValueIsReported()
        WriteTitleInfo("TYPE_STRING|n,20,取引先", "TYPE_NUMBER,8.2,金額", "TYPE_DATE,0,日付")
        Dim frm As frmWorkTiff = OpenFiles("a")
        frm.lstWorkTiff.Items(0).Selected = True

        ' 1234567.891 does not fit the 8.2 number item, and 4月1日 and 2024/13/01 are not dates, so
        ' no value is stored and the date cell stays empty.
        TypeInto(frm, 2, "1234567.891")
        TypeInto(frm, 3, "4月1日")
        TypeInto(frm, 3, "2024/13/01")

        Assert.Equal({"", "", "", ""}, CType(frm.lstWorkTiff.Items(0).Tag, clsThumbnailImage).lstValue)
        Assert.Equal("", frm.grdWord.Rows(3).Cells(1).Text)
        Dim args As Object() = {""}
        ' CheckZPropNecessary returns False and passes its message back by reference in args(0),
        ' naming the file and the empty required item; nothing goes to the message list.
        Assert.False(CBool(CallPrivate(frm, "CheckZPropNecessary", args)))
        Assert.Equal("a.tif の属性[取引先]は必須項目です。入力してください。", args(0))
        Assert.Empty(lstMessages)
    End Sub

#End Region

#Region "4. renaming"

    <Fact>
    Public Sub DocumentsAreRenamedByThePatternAndOneByHandAndTheRenamingIsUndone()
        ' The name pattern is 取引先, then "_", then a three-digit number.
        WriteTitleInfo("TYPE_STRING,20,取引先", "NAME_PATTERN:1,0,取引先,", "NAME_PATTERN:2,0,,_", "NAME_PATTERN:3,3,,")
        Dim frm As frmWorkTiff = OpenFiles("a", "b", "c")
        Dim strValues As String() = {"A", "A", "B"}
        ' Each document is selected alone while its 取引先 cell is set, so the value goes to that
        ' document only.
        For i As Integer = 0 To 2
            frm.lstWorkTiff.Items(i).Selected = True
            frm.grdWord.Rows(1).Cells(1).Value = strValues(i)
            frm.lstWorkTiff.Items(i).Selected = False
        Next

        Assert.True(CBool(CallPrivate(frm, "SetNameFromProperty")))
        ' The number counts per name prefix: the two A documents get 001 and 002, and B starts
        ' again at 001.
        Assert.Equal({"A_001", "A_002", "B_001"}, RegNames(frm))
        ' Distinct names pass the duplicate check.
        Assert.True(CBool(CallPrivate(frm, "CheckNameDuplic", {""})))
        frm.tolUndoName.PerformClick()
        Assert.Equal({"", "", ""}, RegNames(frm))

        frm.lstWorkTiff.Items(2).Selected = True
        Using frmName As New frmRename(frm)
            frmName.Show()
            frmName.txtName.Text = "請求書"
            frmName.btnOK.PerformClick()
        End Using
        ' The name given by hand is written to the list and to grid row 0, the registered-name
        ' row; the next undo clears it.
        Assert.Equal({"", "", "請求書"}, RegNames(frm))
        Assert.Equal("請求書", frm.grdWord.Rows(0).Cells(1).Text)
        frm.tolUndoName.PerformClick()
        Assert.Equal({"", "", ""}, RegNames(frm))
    End Sub

    <Fact>
    Public Sub EmptyPatternValueStopsRenamingAndDuplicateNamesAreRefused()
        WriteTitleInfo("TYPE_STRING,20,取引先", "NAME_PATTERN:1,0,取引先,")
        Dim frm As frmWorkTiff = OpenFiles("a", "b")

        ' With 取引先 empty for both documents, renaming stops with one message and sets no name.
        Assert.False(CBool(CallPrivate(frm, "SetNameFromProperty")))
        Assert.Equal({"", ""}, RegNames(frm))

        For i As Integer = 0 To 1
            frm.lstWorkTiff.Items(i).Selected = True
            Using frmName As New frmRename(frm)
                frmName.Show()
                frmName.txtName.Text = "請求書"
                frmName.btnOK.PerformClick()
            End Using
            frm.lstWorkTiff.Items(i).Selected = False
        Next
        Dim args As Object() = {""}
        ' Both documents named 請求書 by hand fail the duplicate check, which names b.tif, the second
        ' one.
        Assert.False(CBool(CallPrivate(frm, "CheckNameDuplic", args)))
        Assert.Equal("ファイル[b.tif]の登録ファイル名が重複しています。", args(0))
        Assert.Contains("属性項目[取引先]が未入力です。", Assert.Single(lstMessages))
    End Sub

    <Fact>
    Public Sub RenameOfADocumentWhoseFileIsGoneIsCancelledWithAMessage()
        Dim frm As frmWorkTiff = OpenFiles("a")
        ' The work file is deleted after opening, so the label edit finds it gone.
        File.Delete(Path.Combine(strWork, "a.tif"))
        frm.lstWorkTiff.Items(0).Selected = True

        Dim args As New LabelEditEventArgs(0, "b")
        GetType(frmWorkTiff).GetMethod("lstWorkTiff_AfterLabelEdit", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm.lstWorkTiff, args})
        ' Pumps messages until the refusal message has arrived, for at most five seconds, before
        ' asserting.
        Dim datEnd As Date = Now.AddSeconds(5)
        Do While lstMessages.Count = 0 AndAlso Now < datEnd
            Application.DoEvents()
        Loop

        ' The edit is cancelled and the label keeps its old name.
        Assert.True(args.CancelEdit)
        Assert.Equal("a.tif", frm.lstWorkTiff.Items(0).Text)
        Assert.Single(lstMessages)
    End Sub

#End Region

#Region "5. CSV"

    <Fact>
    Public Sub PropertiesAreReadFromOneCsvAndFromAListMatchedToTheirFiles()
        WriteTitleInfo("TYPE_STRING,20,取引先", "TYPE_DATE,0,日付")
        Dim frm As frmWorkTiff = StartMainForm()
        Dim strSrc As String = Path.Combine(strRoot, "src")
        For Each strName As String In {"doc1.tif", "doc2.tif", "doc3.tif"}
            MakeTiff(Path.Combine(strSrc, strName))
        Next
        MakePdf(Path.Combine(strSrc, "doc4.pdf"))
        WriteCsv("doc1.csv", "タイトル,取引先,日付", "doc1,山田商店,2024/04/01")
        ' Property.csv orders its columns differently and quotes a value with a comma. Values land
        ' by column name, the comma stays inside the value, and titles match with or without .tif.
        WriteCsv("Property.csv", "タイトル,日付,取引先", "doc2,2024/05/01,""鈴木,本店""", "doc3.tif,2024/06/01,佐藤")
        WriteCsv("doc4.csv", "タイトル,取引先,日付", "doc4,田中,2024/07/01")

        ' ReadCsvOneFile reads a CSV named after one document; ReadCsvListFile reads a CSV whose
        ' タイトル column names each document. Matched source files are added to the list.
        Assert.True(CBool(CallPrivate(frm, "ReadCsvOneFile", {Path.Combine(strSrc, "doc1.csv"), False, "", MsgBoxResult.No})))
        Assert.True(CBool(CallPrivate(frm, "ReadCsvListFile", {Path.Combine(strSrc, "Property.csv"), False, ""})))
        ' A PDF is matched where PDF is the file type read (TIF comes first where both are).
        lstSupportFileType = New List(Of String) From {"PDF"}
        Try
            Assert.True(CBool(CallPrivate(frm, "ReadCsvOneFile", {Path.Combine(strSrc, "doc4.csv"), False, "", MsgBoxResult.No})))
        Finally
            ' Finally resets the types to TIF and PDF even if the read throws.
            lstSupportFileType = New List(Of String) From {"TIF", "PDF"}
        End Try

        Assert.Equal({"doc1.tif", "doc2.tif", "doc3.tif", "doc4.pdf"}, frm.lstWorkTiff.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
        ' Index 0 of each value list is the registered name, which stays empty.
        Assert.Equal({"", "山田商店", "2024/04/01"}, Values(frm, 0))
        Assert.Equal({"", "鈴木,本店", "2024/05/01"}, Values(frm, 1))
        Assert.Equal({"", "佐藤", "2024/06/01"}, Values(frm, 2))
        Assert.Equal({"", "田中", "2024/07/01"}, Values(frm, 3))
        Assert.True(File.Exists(Path.Combine(strWork, "doc4.pdf")))
        Assert.Empty(lstMessages)
    End Sub

    <Fact>
    Public Sub NonDateInCsvIsDroppedAndCsvOfOtherItemsIsRefused()
        WriteTitleInfo("TYPE_STRING,20,取引先", "TYPE_DATE,0,日付")
        Dim frm As frmWorkTiff = StartMainForm()
        Dim strSrc As String = Path.Combine(strRoot, "src")
        MakeTiff(Path.Combine(strSrc, "doc1.tif"))
        ' 来週 is not a date, so only 取引先 is stored; other.csv has a column, 金額, that matches no
        ' item.
        WriteCsv("doc1.csv", "タイトル,取引先,日付", "doc1,山田商店,来週")
        WriteCsv("other.csv", "タイトル,取引先,金額", "doc1,山田商店,100")

        Assert.True(CBool(CallPrivate(frm, "ReadCsvOneFile", {Path.Combine(strSrc, "doc1.csv"), False, "", MsgBoxResult.No})))
        Dim args As Object() = {Path.Combine(strSrc, "other.csv"), False, ""}
        Assert.False(CBool(CallPrivate(frm, "ReadCsvListFile", args)))

        Assert.Equal({"", "山田商店", ""}, Values(frm, 0))
        ' On refusal, args(1) is set True and args(2) receives the column-name message.
        Assert.True(CBool(args(1)))
        Assert.Equal("CSVファイルの列名が正しくありません。", args(2))
    End Sub

    <Fact>
    Public Sub CsvRowOfADocumentAlreadyListedIsSkippedWithOneMessage()
        WriteTitleInfo("TYPE_STRING,20,取引先")
        ' doc1 and doc3 are already listed from the in folder, and src gets a second doc1.tif.
        Dim frm As frmWorkTiff = OpenFiles("doc1", "doc3")
        Dim strSrc As String = Path.Combine(strRoot, "src")
        MakeTiff(Path.Combine(strSrc, "doc1.tif"))
        WriteCsv("Property.csv", "タイトル,取引先", "doc1,山田商店")

        Assert.True(CBool(CallPrivate(frm, "ReadCsvListFile", {Path.Combine(strSrc, "Property.csv"), False, ""})))
        ' The row for doc1 is skipped with one message, the list is unchanged and its values stay
        ' empty.
        Assert.Contains("作業フォルダに同名のファイルが存在します。(doc1.tif)", Assert.Single(lstMessages))

        Assert.Equal({"doc1.tif", "doc3.tif"}, frm.lstWorkTiff.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
        Assert.Equal({"", ""}, Values(frm, 0))
    End Sub

#End Region

#Region "helpers"

    Private Sub WriteTitleInfo(ParamArray lines As String())
        ' Tests call this before StartMainForm so the form starts with these items; the file is
        ' written in Shift_JIS.
        File.WriteAllLines(Path.Combine(strWork, "Title.info"), lines, Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Private Sub WriteCsv(ByVal strName As String, ParamArray lines As String())
        File.WriteAllLines(Path.Combine(strRoot, "src", strName), lines, Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    ' Closes the main form as the program ends and starts it again.
    Private Function Restart(ByVal frm As frmWorkTiff) As frmWorkTiff
        frm.Close()
        frm.Dispose()
        ' Clearing the default instance makes the next start build a new form instead of returning
        ' the disposed one.
        Global.ValmeTor.My.MyProject.Forms.frmWorkTiff = Nothing
        Return StartMainForm()
    End Function

    ' Starts the main form and opens one-page TIFFs from the in folder, as tolOpenFolder does.
    Private Function OpenFiles(ParamArray names As String()) As frmWorkTiff
        Dim frm As frmWorkTiff = StartMainForm()
        Dim strIn As String = Path.Combine(strRoot, "in")
        For Each strName As String In names
            MakeTiff(Path.Combine(strIn, strName & ".tif"))
        Next
        OpenFolder(frm, strIn, frm.lstKeyTitle)
        SelectTopFile()
        frm.lstViewRefresh()
        ' Selection is cleared so each test picks the documents it works on.
        For Each item As ListViewItem In frm.lstWorkTiff.Items
            item.Selected = False
        Next
        Return frm
    End Function

    Private Sub MakePdf(ByVal strPath As String)
        Using doc As New PdfSharp.Pdf.PdfDocument()
            doc.AddPage()
            doc.Save(strPath)
        End Using
    End Sub

    ' Types text into a value cell of the property grid and leaves the cell, as a user does.
    Private Sub TypeInto(ByVal frm As frmWorkTiff, ByVal intRow As Integer, ByVal strText As String)
        ' The text goes into the editing control of the grid's inner DataGridView while the cell
        ' is in edit mode, and leaving edit mode commits it through the grid's checks.
        Dim view As DataGridView = frm.grdWord.Controls.OfType(Of DataGridView)().First()
        frm.grdWord.Rows(intRow).Cells(1).Activate()
        Assert.True(frm.grdWord.PerformAction(UltraGridAction.EnterEditMode))
        view.EditingControl.Text = strText
        frm.grdWord.PerformAction(UltraGridAction.ExitEditMode)
    End Sub

    ' Selects a row of frmTitleInfo's grid and fills its list through frmListEdit.
    Private Sub EditList(ByVal frmTitle As frmTitleInfo, ByVal intRow As Integer, ByVal strWords As String, ParamArray checks As Integer())
        frmTitle.grdTitle.CurrentCell = frmTitle.grdTitle.Rows(intRow).Cells(2)
        ' The action is set up before the click, because the click blocks until frmListEdit
        ' closes.
        OnDialog(Of frmListEdit)(
            Sub(f)
                f.txtList.Text = strWords
                f.btnAdd.PerformClick()
                For Each i As Integer In checks
                    f.lstWord.Items(i).Checked = True
                Next
                f.btnOk.PerformClick()
            End Sub)
        frmTitle.btnListEdit.PerformClick()
    End Sub

    ' Renumbers the first row of an item editor's grid to come last and sorts through its sort link,
    ' as a user does.
    Private Sub MoveFirstRowLast(ByVal frmItems As Form, ByVal grdTitle As DataGridView)
        ' The number cell is set one past the row count so the row sorts after all the others; the
        ' link handler is called with no sender and no event arguments.
        grdTitle.Rows(0).Cells(1).Value = grdTitle.Rows.Count + 1
        frmItems.GetType().GetMethod("lnkSort_LinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmItems, {Nothing, Nothing})
    End Sub

    Private Function RegNames(ByVal frm As frmWorkTiff) As String()
        Return frm.lstWorkTiff.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).ToArray()
    End Function

    Private Function Values(ByVal frm As frmWorkTiff, ByVal intIndex As Integer) As List(Of String)
        Return CType(frm.lstWorkTiff.Items(intIndex).Tag, clsThumbnailImage).lstValue
    End Function

    Private Function CallPrivate(ByVal frm As frmWorkTiff, ByVal strName As String, Optional ByVal args As Object() = Nothing) As Object
        Return GetType(frmWorkTiff).GetMethod(strName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, args)
    End Function

    ' The next modal dialog of type T is worked by act from inside its own message loop.
    Private Sub OnDialog(Of T As Form)(ByVal act As Action(Of T))
        typDialog = GetType(T)
        ' Wraps the action to take a Form and cast it back to T.
        actDialog = Sub(f) act(CType(f, T))
        timDialog.Start()
    End Sub

    Private Sub timDialog_Tick(sender As Object, e As EventArgs) Handles timDialog.Tick
        ' Only a visible form of exactly type T counts; until one is shown the tick returns and
        ' the timer keeps polling.
        Dim frm As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType() Is typDialog AndAlso f.Visible)
        If frm Is Nothing Then Return
        ' The timer stops before the action runs, so the action runs only once even if it pumps
        ' messages.
        timDialog.Stop()
        actDialog(frm)
    End Sub

#End Region

End Class
