Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts Form1 as the program does and pumps its messages. Each test's settings live under a
''' temporary XDG_CONFIG_HOME, so the user's own sets.ini is never touched.
''' </summary>
Module Ui
    Function TempDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>A new, empty settings folder; returns the sets.ini path the program uses.</summary>
    Function FreshSettings() As String
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", TempDir())
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "MultiTextFinder", "sets.ini")
    End Function

    Function Start() As Form1
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Sub PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until done()
            Assert.True(Now < until, "timed out")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' A folder with a file of each type holding the words (half of them in a subfolder), a file
    ''' without them and a broken .docx.
    ''' </summary>
    Function Documents() As String
        Dim dir As String = TempDir()
        Directory.CreateDirectory(Path.Combine(dir, "sub"))
        For Each name In {"words.txt", "words.doc", "words.xls", "words.rtf", "sub/words.docx", "sub/words.xlsx", "sub/words.odt", "sub/words.ods"}
            File.Copy(Path.Combine("data", Path.GetFileName(name)), Path.Combine(dir, name))
        Next
        File.WriteAllText(Path.Combine(dir, "other.txt"), "nothing to see")
        File.WriteAllText(Path.Combine(dir, "broken.docx"), "needle, but not a zip")
        Return dir
    End Function

    ''' <summary>
    ''' A form on new settings with the folder and the words typed in, as a user does, with a
    ''' trailing comma that must not match every file.
    ''' </summary>
    Function Prepare(ByVal folder As String) As Form1
        FreshSettings()
        Dim form As Form1 = Start()
        form.TextBox1.Text = folder
        form.TextBox2.Text = "needle,here,"
        Return form
    End Function

    ''' <summary>Searches folder for the words and waits for the end of the search and its reading threads.</summary>
    Function Search(ByVal folder As String) As Form1
        Dim form As Form1 = Prepare(folder)
        form.Button1.PerformClick()
        PumpUntil(Function() form.TextBox3.Text.StartsWith("Поиск окончен"))
        Return form
    End Function

    Function Row(ByVal form As Form1, ByVal name As String) As DataGridViewRow
        Return form.DataGridView1.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells("foundfile").Value = name)
    End Function
End Module
