''' <summary>
''' Checks the copy, move and delete buttons on a search result: each test searches a fresh
''' documents folder, makes the words.doc row current and clicks one button, then inspects the
''' clipboard or the files left in the folder.
''' </summary>
Public Class ActionTests
    Private Shared Function FoundDoc(ByVal dir As String) As Form1
        Dim form As Form1 = Search(dir)
        ' Setting the current cell to the first cell of the words.doc row picks the file that the
        ' buttons act on.
        form.DataGridView1.CurrentCell = Row(form, "words.doc").Cells(0)
        Return form
    End Function

    <Fact>
    Public Sub CopyPutsTheSelectedFilesOnTheClipboard()
        Dim dir As String = Documents()
        Dim form As Form1 = FoundDoc(dir)
        form.Copy.PerformClick()
        Assert.Equal({Path.Combine(dir, "words.doc")}, Clipboard.GetFileDropList().Cast(Of String))
    End Sub

    <Fact>
    Public Sub MovePutsTheFilesWithTheMoveEffect()
        Dim dir As String = Documents()
        Dim form As Form1 = FoundDoc(dir)
        form.Move.PerformClick()
        Assert.Equal({Path.Combine(dir, "words.doc")}, Clipboard.GetFileDropList().Cast(Of String))
        ' The four bytes are a little-endian Int32 of 2, the shell's move drop effect, which tells
        ' a paste to move the files rather than copy them.
        Assert.Equal({2, 0, 0, 0}, CType(Clipboard.GetData("Preferred DropEffect"), MemoryStream).ToArray().Select(Function(b) CInt(b)))
    End Sub

    <Fact>
    Public Sub DeleteRemovesOnlyTheSelectedFile()
        Dim dir As String = Documents()
        Dim form As Form1 = FoundDoc(dir)
        ' The whole row is selected; words.xls still existing shows that only this row's file is
        ' deleted.
        For Each cell As DataGridViewCell In Row(form, "words.doc").Cells
            cell.Selected = True
        Next
        form.Delete.PerformClick()
        Assert.False(File.Exists(Path.Combine(dir, "words.doc")))
        Assert.True(File.Exists(Path.Combine(dir, "words.xls")))
    End Sub
End Class
