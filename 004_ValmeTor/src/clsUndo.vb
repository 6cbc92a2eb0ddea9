' Keeps undo state for two kinds of change. Deleted cards have their files moved into an "undo"
' subfolder of the work folder and are recorded in a list. Document renames are recorded as
' before/after name pairs keyed by file name. ClearDeleteList should run before MoveTiffFile,
' because it creates the undo folder that the moves target. Callers read both records back through
' the Get methods.
Imports System.IO

Public Class clsUndo
    Public strUndoPath As String

    '削除時に一つのカードのデータを保持する。
    Private datDeleteList As List(Of clsDeleteUndo)
    'ドキュメント名の前後を保持するDictionary
    Private dicDocNameBeforeAfter As Dictionary(Of String, clsDocNameUndo)

    Public Sub New(ByVal strWorkFolder As String)
        Try
            strUndoPath = strWorkFolder & "\undo"
            datDeleteList = New List(Of clsDeleteUndo)
            dicDocNameBeforeAfter = New Dictionary(Of String, clsDocNameUndo)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ClearDeleteList()
        Try
            ' Empties the record list and recreates an empty undo folder, so no earlier deletion
            ' can be restored after this call.
            datDeleteList.Clear()
            If Directory.Exists(strUndoPath) Then
                DeleteFolderForce(strUndoPath)
            End If
            Directory.CreateDirectory(strUndoPath)
        Catch ex As Exception

        End Try
    End Sub

    Public Function MoveTiffFile(ByVal strName As String, ByVal bolMulti As Boolean, ByVal item As ListViewItem) As Boolean
        Dim clsDeleteUndo As clsDeleteUndo
        Try
            If bolMulti Then
                ' When bolMulti is True the name is treated as a directory and moved whole;
                ' otherwise a single file is moved. Either move throws if the target already
                ' exists in the undo folder, and the method then returns False.
                Directory.Move(strWorkFolder & "\" & strName, strUndoPath & "\" & strName)
            Else
                File.Move(strWorkFolder & "\" & strName, strUndoPath & "\" & strName)
            End If

            ' The record is added only after the move succeeds, so the list matches what is
            ' actually in the undo folder.
            clsDeleteUndo = New clsDeleteUndo()
            clsDeleteUndo.strName = strName
            clsDeleteUndo.bolMulti = bolMulti
            clsDeleteUndo.item = item

            datDeleteList.Add(clsDeleteUndo)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetDeleteList() As List(Of clsDeleteUndo)
        ' Returns the field itself, so changes the caller makes to the list change this object's
        ' state.
        Return datDeleteList
    End Function

    Public Sub ClearDocNameList()
        Try
            dicDocNameBeforeAfter.Clear()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub AddDocNameList(ByVal strFileName As String, ByVal strBeforeName As String, ByVal strAfterName As String)
        Try
            Dim clsDocNameUndo As clsDocNameUndo
            clsDocNameUndo = New clsDocNameUndo()
            clsDocNameUndo.strBeforeName = strBeforeName
            clsDocNameUndo.strAfterName = strAfterName
            ' A duplicate or null file name makes Add throw; the exception is swallowed, so the
            ' first pair recorded for a file is kept.
            dicDocNameBeforeAfter.Add(strFileName, clsDocNameUndo)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub DeleteDocNameList(ByVal strFileName As String)
        Try
            ' Remove on a name that is not present does nothing.
            dicDocNameBeforeAfter.Remove(strFileName)
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetDocAfterNameDic() As Dictionary(Of String, clsDocNameUndo)
        Return dicDocNameBeforeAfter
    End Function

End Class

Public Class clsDeleteUndo
    Public strName As String
    Public bolMulti As Boolean
    Public item As ListViewItem
End Class

Public Class clsDocNameUndo
    Public strBeforeName As String
    Public strAfterName As String
End Class
