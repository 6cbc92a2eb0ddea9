' Wraps an ImageKit scanning control: the constructor keeps the control and initializes scanning
' against the parent form's window handle, GetScanDeviceList splits the control's comma-separated
' source names into a list, and ScanExecute runs one scan with no UI that transfers to a file. An
' instance-wide busy flag stops overlapping scans; ScanExecute sets it and clears it in Finally.
' Constructor exceptions are swallowed without any report.
Option Explicit On
Imports System.Windows.Forms

Public Class clsIK9Scan
    Dim objIK As AxImageKit9Lib.AxImageKit
    Dim bolBusy As Boolean

    Public Sub New(ByVal frmParent As Form, ByVal IK9 As AxImageKit9Lib.AxImageKit)
        Try
            'モード設定
            objIK = IK9
            objIK.Scan.Initialize(frmParent.Handle, 1, 0, "", "", "", "")
            bolBusy = False
        Catch ex As Exception
            'エラー処理は無し
        End Try
    End Sub
    Public Function IsBusy() As Boolean
        Return bolBusy
    End Function

    Public Function GetScanDeviceList(ByRef lstScanDevice As List(Of String), ByRef strError As String) As Boolean
        Try
            lstScanDevice = New List(Of String)
            ' If listing fails, the method still returns True, with an empty list.
            If objIK.Scan.List Then
                Dim strDevice As String = objIK.Scan.DsNameList
                Dim strTemp As String
                Dim intComma As Integer
                strTemp = ""
                If strDevice <> "" Then
                    intComma = InStr(strDevice, ",")
                    ' InStr is 1-based: 0 means no comma and 1 means a leading comma, so neither
                    ' adds a name.
                    If intComma <= 1 Then
                        strTemp = ""
                    Else
                        strTemp = strDevice.Substring(0, intComma - 1)
                        ' Example: for "A,B," InStr gives 2, so "A" is taken and "B," remains.
                        ' Only names followed by a comma are added, and an empty entry ends the
                        ' loop.
                        strDevice = strDevice.Substring(intComma)
                        lstScanDevice.Add(strTemp)
                    End If
                    Do
                        intComma = InStr(strDevice, ",")
                        If intComma <= 1 Then Exit Do
                        strTemp = strDevice.Substring(0, intComma - 1)
                        strDevice = strDevice.Substring(intComma)
                        lstScanDevice.Add(strTemp)
                    Loop
                End If
            End If
            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        End Try
    End Function

    Public Function ScanExecute(ByVal strScanDeviceName As String, ByVal strFilePath As String, ByRef strError As String) As Boolean
        ' bolSet records that this call took the flag, so a call rejected as busy does not clear
        ' another call's flag in Finally.
        Dim bolSet As Boolean = False
        Try
            If bolBusy Then
                strError = "スキャン中です。しばらく後で実行してください。"
                Return False
            End If
            bolSet = True
            bolBusy = True
            '-1:最後に選択したもの
            ' 0:プレビュー画面
            ' 1:不可視モード
            ' 2:１画像モード
            ' 3:複数画像モード
            objIK.Scan.UiMode = ImageKit9Lib.ScanUIModeConstants.SCAN_UI_NONE
            ' 0:ファイル転送
            ' 1:メモリ転送
            objIK.Scan.TransferMode = ImageKit9Lib.ScanTransferConstants.SCAN_TRANSFER_FILE
            'スキャン結果の保存ファイル名（フルパス）を指定します。
            objIK.Tag = strFilePath
            objIK.Scan.Compression = ImageKit9Lib.ScanCompressionConstants.SCAN_COMP_DEFAULT
            objIK.Scan.FileFormat = ImageKit9Lib.ScanFileFormatConstants.SCAN_FF_DEFAULT

            objIK.Scan.DsName = strScanDeviceName
            If Not objIK.Scan.Exec(0) Then
                ' The flag is still cleared in Finally on this early return.
                strError = "画像の取込に失敗しました。ErrNo = " & objIK.ErrorStatus.ToString
                Return False
            End If

            Return True
        Catch ex As Exception
            strError = ex.Message
            Return False
        Finally
            If bolSet Then bolBusy = False
        End Try
    End Function

End Class
