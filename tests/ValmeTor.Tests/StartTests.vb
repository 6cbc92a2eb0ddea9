''' <summary>
''' Checks that showing the main form reads Title.info from the work folder into key titles after a
''' fixed first title, fills one grid row per title, and shows no message box.
''' </summary>
Public Class StartTests
    Inherits WorkFolderTest

    <Fact>
    Public Sub MainFormLoadsTitleInfoFromWorkFolder()
        File.WriteAllLines(Path.Combine(strWork, "Title.info"), {"TYPE_STRING|n,20,取引先", "TYPE_DATE,10,日付", "TYPE_YESNO,3,確認"}, System.Text.Encoding.GetEncoding("shift_jis"))

        Dim frm As frmWorkTiff = StartMainForm()

        Assert.Equal({"登録ファイル名", "取引先", "日付", "確認"}, frm.lstKeyTitle.Select(Function(t) t.strTitle).ToArray())
        ' Index 1 is 取引先, the only entry written with "|n", and it is expected to be marked
        ' necessary.
        Assert.True(frm.lstKeyTitle(1).bolNecessary)
        Assert.Equal(4, frm.grdWord.Rows.Count)
        Assert.Equal("取引先", frm.grdWord.Rows(1).Cells(0).Value)
        Assert.Empty(lstMessages)
    End Sub

End Class
