''' <summary>
''' Shows a list of preset strings as checkboxes, two per row, and returns the checked texts as one
''' comma-joined string. The caller passes a title, the presets and a comma-separated default list,
''' and those defaults start out checked. Loading the form builds the grid and names each box by its
''' row and column. OK rebuilds those names to collect the checked boxes and sets strResult and
''' bolOk. Cancel closes without changing them.
''' </summary>
Public Class frmCheckBox

    Dim strTitle As String
    Dim lstPreset As List(Of String)
    Dim strDefault As String()
    Public strResult As String
    Public bolOk As Boolean
    ''' <summary>
    '''初期化処理
    ''' </summary>
    Public Sub New(ByVal Title As String, ByVal Preset As List(Of String), strDefaultValue As String)
        InitializeComponent()

        'スクロールバー表示時に右寄せされるのを防ぐためのバグ修正 2018/05/20
        Dim pad As Padding = pnlCheckBox.Padding
        pad.Right = Windows.Forms.SystemInformation.VerticalScrollBarWidth
        pnlCheckBox.Padding = pad

        strTitle = Title
        lstPreset = Preset
        ' Defaults match presets only by exact text, so "A, B" would not check "B" because of the
        ' leading space.
        strDefault = Split(strDefaultValue, ",")

    End Sub

    ''' <summary>
    '''ロード処理
    ''' </summary>

    Private Sub frmCheckBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' These are reset on each load, so closing by any path other than OK reports not
            ' confirmed and an empty result.
            bolOk = False
            strResult = ""

            Me.Text = strTitle

            Dim intRow As Integer = 0
            ' Each pass fills one row with up to two items. For example, 5 presets give rows 1–3
            ' holding items 0–1, 2–3 and 4.
            For intItem As Integer = 0 To lstPreset.Count - 1 Step 2
                intRow += 1

                If pnlCheckBox.RowCount < intRow - 1 Then pnlCheckBox.RowCount = intRow - 1
                pnlCheckBox.RowStyles.Insert(intRow - 1, New RowStyle(SizeType.Absolute, btnOk.Height))

                For intCol As Integer = 0 To 1
                    If intItem + intCol < lstPreset.Count Then
                        Dim strItem As String = lstPreset(intItem + intCol)
                        Dim chk As New CheckBox
                        ' The name holds the 1-based row and column, such as "chk3-2". btnOk_Click
                        ' finds boxes only through this pattern.
                        chk.Name = "chk" & intRow.ToString & "-" & (intCol + 1).ToString
                        chk.Text = strItem
                        chk.Checked = strDefault.Contains(strItem)
                        chk.AutoSize = True
                        pnlCheckBox.Controls.Add(chk, intCol, intRow - 1)
                    End If
                Next

            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    '''キャンセル処理
    ''' </summary>

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    '''決定処理
    ''' </summary>

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim strSelected As String = ""

            ' Names with no box return Nothing and are skipped. Scanning row by row, left to
            ' right, keeps the result in preset order.
            For intRow As Integer = 0 To pnlCheckBox.RowCount
                For intCol As Integer = 0 To pnlCheckBox.ColumnCount - 1
                    Dim strName As String = "chk" & (intRow + 1).ToString & "-" & (intCol + 1).ToString
                    Dim objCheck As Object = pnlCheckBox.Controls(strName)
                    If objCheck IsNot Nothing Then
                        Dim chk As CheckBox = DirectCast(objCheck, CheckBox)
                        If chk.Checked Then
                            If strSelected <> "" Then strSelected &= ","
                            strSelected &= chk.Text
                        End If
                    End If
                Next

            Next

            ' Checking "A" and "C" gives "A,C".
            strResult = strSelected
            bolOk = True

            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
