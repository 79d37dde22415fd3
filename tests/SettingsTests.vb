''' <summary>
''' Checks the sets.ini settings: the file is made with defaults on first start, changes are saved
''' and read back by a new form, and the all-drives option works. Further tests cover a folder
''' passed as an argument and a file whose other sections survive while a key is replaced. Each test
''' first calls FreshSettings for a new, empty settings folder.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub FirstStartCreatesTheSettingsFromTheDefault()
        Dim ini As String = FreshSettings()
        Dim form As Form1 = Start()
        ' The default file has a [Masks] section; all eight mask boxes start checked, all drives
        ' is off and the words box is empty.
        Assert.Contains("[Masks]", File.ReadAllText(ini))
        For Each box In {form.CheckBox2, form.CheckBox3, form.CheckBox4, form.CheckBox5, form.CheckBox6, form.CheckBox7, form.CheckBox8, form.CheckBox9}
            Assert.True(box.Checked, box.Text)
        Next
        Assert.False(form.CheckBox1.Checked)
        Assert.Equal("", form.TextBox2.Text)
    End Sub

    <Fact>
    Public Sub ChangesAreSavedAndShownOnTheNextStart()
        FreshSettings()
        Dim dir As String = TempDir()
        Dim form As Form1 = Start()
        form.CheckBox9.Checked = False
        form.TextBox2.Text = "needle,here"
        form.TextBox1.Text = dir
        ' The first form is never closed, so the second one can only read back values that were
        ' saved while the controls changed.
        Dim again As Form1 = Start()
        Assert.False(again.CheckBox9.Checked)
        ' Unchecking one mask leaves the other masks checked.
        Assert.True(again.CheckBox2.Checked)
        Assert.Equal("needle,here", again.TextBox2.Text)
        ' The test host's own arguments take the folder box, so the folder read back is checked.
        Assert.Equal(dir, again.SearchInPath)
    End Sub

    <Fact>
    Public Sub AllDrivesFillsTheFolderBoxAndIsSaved()
        Dim ini As String = FreshSettings()
        Dim form As Form1 = Start()
        form.CheckBox1.Checked = True
        ' The folder box shows every logical drive joined by commas and is disabled while the
        ' option is on.
        Assert.Equal(String.Join(",", Directory.GetLogicalDrives()), form.TextBox1.Text)
        Assert.False(form.TextBox1.Enabled)
        Assert.Contains("SearchInAllDrives=1", File.ReadAllText(ini))
    End Sub

    <Fact>
    Public Sub FolderGivenAsArgumentIsShownAndSaved()
        Dim ini As String = FreshSettings()
        Dim dir As String = TempDir()
        ' The program runs as its own Mono process so the folder can be passed as its argument;
        ' MONO_IOMAP=all makes Mono match paths without regard to case.
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MultiTextFinder.exe") & """ """ & dir & """") With {.UseShellExecute = False}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Using program As Process = Process.Start(info)
            Try
                ' The wait ends once the file holds the line SearchInPath= with the folder and a
                ' LF; Kill in Finally stops the program whether the wait passes or times out.
                PumpUntil(Function() File.Exists(ini) AndAlso File.ReadAllText(ini).Contains("SearchInPath=" & dir & vbLf))
            Finally
                program.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SettingsFileKeepsOtherSectionsAndReplacesValues()
        Dim ini As String = FreshSettings()
        Directory.CreateDirectory(Path.GetDirectoryName(ini))
        ' The existing file has an unrelated section and enables only *.txt, so a mask that is
        ' missing from the file reads as unchecked.
        File.WriteAllText(ini, "[Other]" & vbCrLf & "key=1" & vbCrLf & "[Masks]" & vbCrLf & "*.txt=1" & vbCrLf)
        Dim form As Form1 = Start()
        Assert.True(form.CheckBox2.Checked)
        Assert.False(form.CheckBox3.Checked)
        form.TextBox2.Text = "needle"
        Dim text As String = File.ReadAllText(ini)
        ' Saving the words leaves the earlier lines unchanged at the start, and exactly one Text=
        ' line shows the value is replaced, not appended.
        Assert.StartsWith("[Other]" & vbCrLf & "key=1" & vbCrLf & "[Masks]" & vbCrLf & "*.txt=1" & vbCrLf, text)
        Assert.Single(text.Split({vbCrLf, vbLf}, StringSplitOptions.None).Where(Function(l) l.StartsWith("Text=")))
        Assert.Contains("Text=needle", text)
    End Sub
End Class
