''' <summary>
''' Holds the shared main form reference and accepted file types, restricted to PDF when launched
''' with a PDF argument.
''' </summary>
Module modValmeTor
    ''' <summary>メイン画面（起動時に設定）</summary>
    Public frmTarget As frmWorkTiff
    ''' <summary>取り込めるファイルの種類（起動引数 PDF ならPDF版）</summary>
    Public lstSupportFileType As New List(Of String)(If(My.Application.CommandLineArgs.Contains("PDF"), {"PDF"}, {"TIF", "PDF"}))
End Module
