Module modValmeTor
    ''' <summary>メイン画面（起動時に設定）</summary>
    Public frmTarget As frmWorkTiff
    ''' <summary>取り込めるファイルの種類</summary>
    Public lstSupportFileType As New List(Of String) From {"TIF", "PDF"}
End Module
