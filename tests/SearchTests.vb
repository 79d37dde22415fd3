Imports System.Drawing

''' <summary>
''' Runs whole searches through the form and checks the result grid, the status box, the preview
''' pane, the stop button and error logging. Most tests use Search, which types the words, clicks
''' Button1 and pumps messages until the status box reports the end. The others call Prepare and
''' click the buttons themselves.
''' </summary>
Public Class SearchTests
    <Fact>
    Public Sub SearchListsEveryFileHoldingTheWords()
        Dim dir As String = Documents()
        Dim form As Form1 = Search(dir)
        ' These are the eight files that hold the words. other.txt lacks them and broken.docx is
        ' not a zip, so neither is listed; sorting both sides makes the check ignore the order the
        ' reading threads finish in.
        Dim expected = {"words.txt", "words.doc", "words.xls", "words.rtf", "sub/words.docx", "sub/words.xlsx", "sub/words.odt", "sub/words.ods"}.Select(Function(n) Path.GetFullPath(Path.Combine(dir, n))).OrderBy(Function(p) p)
        Dim rows = form.DataGridView1.Rows.Cast(Of DataGridViewRow)()
        Assert.Equal(expected, rows.Select(Function(r) CStr(r.Cells("folder").Value)).OrderBy(Function(p) p))
        ' Every row's texts cell lists both words joined by a comma, so the trailing comma typed
        ' by Prepare adds no empty word.
        Assert.All(rows, Sub(r) Assert.Equal("needle,here", r.Cells("texts").Value))
        ' The filesize cell holds the file's length in bytes.
        Assert.Equal(New FileInfo(Path.Combine(dir, "words.doc")).Length, Row(form, "words.doc").Cells("filesize").Value)
        ' Mono lists files case-sensitively, so the upper-case names go to the filter directly.
        Assert.Equal({"A.DOC", "b.xls"}, form.docxls({"A.DOC", "b.xls", "c.docx"}))
    End Sub

    <Fact>
    Public Sub EndCountWaitsForEveryReadingThread()
        Dim dir As String = TempDir()
        ' Fifty matching files start many reading threads, and the end message must not appear
        ' until every one of them has added its row.
        For i = 1 To 50
            File.WriteAllText(Path.Combine(dir, i & ".txt"), "needle")
        Next
        Dim form As Form1 = Search(dir)
        Assert.Equal(50, form.DataGridView1.Rows.Count)
        ' The status text ends with the number of files found, here ":50".
        Assert.EndsWith(":50", form.TextBox3.Text)
    End Sub

    <Fact>
    Public Sub PreviewShowsTheTextWithTheWordsInRed()
        Dim form As Form1 = Search(Documents())
        For Each name In {"words.doc", "words.xls"}
            form.DataGridView1.CurrentCell = Row(form, name).Cells(0)
            ' Pumping messages lets the change of current row fill the preview before it is read.
            Application.DoEvents()
            Dim box As RichTextBox = form.RichTextBox1
            Assert.Contains("Первая строка", box.Text)
            ' The colour of the first character of "needle" shows that found words are painted
            ' red, and the Cyrillic line shows that the .doc and .xls text was decoded.
            box.Select(box.Text.IndexOf("needle"), 1)
            Assert.Equal(Color.Red.ToArgb, box.SelectionColor.ToArgb)
        Next
    End Sub

    <Fact>
    Public Sub StopEndsTheSearchAndEnablesStartAgain()
        Dim form As Form1 = Prepare(Documents())
        form.Button1.PerformClick()
        Assert.False(form.Button1.Enabled)
        form.Button2.PerformClick()
        ' Start is enabled again once the search has stopped; no rows and no end message show that
        ' it stopped without finishing.
        PumpUntil(Function() form.Button1.Enabled)
        Assert.Equal(0, form.DataGridView1.Rows.Count)
        Assert.DoesNotContain("Поиск окончен", form.TextBox3.Text)
    End Sub

    <Fact>
    Public Sub ReadErrorsAreLoggedWhenLogsAreOn()
        Dim dir As String = TempDir()
        ' A .doc that is not a compound file makes the parser throw, and with logs on, the path
        ' and "read error: " are written to logstartappathfile.
        File.WriteAllText(Path.Combine(dir, "broken.doc"), "not a compound file")
        Dim form As Form1 = Prepare(dir)
        form.EnableLogs = True
        form.logstartappathfile = Path.Combine(dir, "error.txt")
        form.Button1.PerformClick()
        ' The log file only appears once a read has failed, so its existence marks when it can be
        ' checked.
        PumpUntil(Function() File.Exists(form.logstartappathfile))
        Assert.Contains(Path.Combine(dir, "broken.doc") & " read error: ", File.ReadAllText(form.logstartappathfile))
    End Sub
End Class
