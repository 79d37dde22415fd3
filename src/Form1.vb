Imports System.IO
Imports System.Xml
Imports MultiTextFinder.DesktopSearch1
Imports System.Threading
Imports ICSharpCode.SharpZipLib.Zip

Public Class Form1
    ''' <summary>
    ''' Per-user ini path under the roaming application data folder; Form1_Load creates it from the
    ''' embedded setsres resource when it is missing, and every profile read or write below uses it.
    ''' </summary>
    Private Sets As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MultiTextFinder\sets.ini"
    Public mdoc As Boolean
    Public mxls As Boolean
    Public mdocx As Boolean
    Public mxlsx As Boolean
    Public modt As Boolean
    Public mods As Boolean
    Public mrtf As Boolean
    Public mtxt As Boolean
    Public mpdf As Boolean
    Public allmasks As String
    Public alltext As String
    Public SilentMode As Boolean
    Public SearchInAllDrives As Boolean
    Public MoveFiles As Boolean
    Public CopyFiles As Boolean
    Public EnableLogs As Boolean
    Public MoveToPath As String
    Public SearchInPath As String
    Public FoundFilesMask As New List(Of String)
    Public FindTexts As New List(Of String)
    Public NowPath As String

    Public datatable As DataTable
    Public datatableErr As DataTable
    Public rowVals(1) As Object
    Public break As Boolean
    ''' <summary>
    ''' Log file next to the executable; writelog appends to it only when EnableLogs is set.
    ''' </summary>
    Public logstartappathfile As String = System.Windows.Forms.Application.StartupPath & "\error.txt"
    Public statusfile As String = System.Windows.Forms.Application.StartupPath & "\status.txt"
    ''' <summary>
    ''' Prefix put before every log line, in the form user(host): , so logs from several machines
    ''' can be told apart.
    ''' </summary>
    Public usercomp As String = Environment.UserName & "(" & System.Net.Dns.GetHostName() & "): "


    ''' <summary>
    ''' Returns a new array; the input is not changed, and an input with no matching name gives an
    ''' empty array rather than Nothing. Example: {"a.doc", "b.docx", "C.DOC"} gives {"a.doc",
    ''' "C.DOC"}, with the array grown by one slot per match.
    ''' </summary>
    Public Function docxls(ByVal docs As String()) As String()
        Dim out() As String = New String() {}
        Dim ctr As Integer = 0
        For Each d In docs
            ' Directory.GetFiles treats a three-letter extension in the pattern as a prefix, so
            ' "*.doc" also returns ".docx" files and "*.xls" also returns ".xlsx". This filter
            ' keeps only names that end in ".doc" or ".xls", in any case, so files are not scanned
            ' twice when both masks are on.
            If d.ToLower.EndsWith(".doc") Or d.ToLower.EndsWith(".xls") Then
                Array.Resize(out, ctr + 1)
                out.SetValue(d, ctr)
                ctr = ctr + 1
            End If
        Next
        Return out
    End Function

    ''' <summary>
    ''' Recursive depth-first walk that runs on the search thread, so every TextBox3 update is
    ''' marshalled to the UI thread with Invoke. For each folder, Callback gets one array per
    ''' enabled extension, which may be empty; the caller decides what to do with it.
    ''' </summary>
    Public Sub Search(ByVal Folder As String, ByVal Mask As String, ByVal Callback As Action(Of String()))
        Me.TextBox3.Invoke(New Action(Sub()
                                          TextBox3.Text = Folder
                                      End Sub))
        ' One Try covers every mask, so an error such as access denied stops the file listing for
        ' this folder but does not stop the subfolder walk below.
        Try
            If mtxt Then Callback.Invoke(IO.Directory.GetFiles(Folder, "*.txt"))
            If mdoc Then Callback.Invoke(docxls(IO.Directory.GetFiles(Folder, "*.doc")))
            If mdocx Then Callback.Invoke(IO.Directory.GetFiles(Folder, "*.docx"))
            If mxls Then Callback.Invoke(docxls(IO.Directory.GetFiles(Folder, "*.xls")))
            If mxlsx Then Callback.Invoke(IO.Directory.GetFiles(Folder, "*.xlsx"))
            If modt Then Callback.Invoke(IO.Directory.GetFiles(Folder, "*.odt"))
            If mods Then Callback.Invoke(IO.Directory.GetFiles(Folder, "*.ods"))
            If mrtf Then Callback.Invoke(IO.Directory.GetFiles(Folder, "*.rtf"))
        Catch ex As Exception

        End Try

        ' Subfolders are searched before TextBox3 shows their path, so the box shows the last
        ' folder finished at this level; an error listing directories ends the walk under this
        ' folder only.
        Try
            For Each path In IO.Directory.GetDirectories(Folder)
                Search(path, "*.txt", Callback)
                NowPath = path
                TextBox3.Invoke(New Action(Sub()
                                               TextBox3.Text = path
                                           End Sub))
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The search thread started in StartSearch is a foreground thread, so closing the form alone
    ''' would keep the process alive until the walk ends. End stops the process and every worker
    ''' thread.
    ''' </summary>
    Private Sub Form1_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    ''' <summary>
    ''' Prepares the grid, makes sure the ini file exists, loads settings and copies them into the
    ''' controls; a command-line folder overrides the saved search place.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        DataGridView1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        DataGridView1.ReadOnly = True
        ' First run: the folder and the ini file are created from the embedded default bytes, so
        ' OptionsInit always has a file to read unless writing failed.
        If My.Computer.FileSystem.FileExists(Sets) = False Then
            System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\MultiTextFinder")
            Dim fStream As IO.FileStream = New IO.FileStream(Sets, IO.FileMode.Create, IO.FileAccess.Write)
            fStream.Write(My.Resources.setsres, 0, My.Resources.setsres.Length)
            fStream.Close()
        End If
        OptionsInit()
        ' In silent mode, the per-host output folder is created and any earlier report in it is
        ' deleted; if that fails, the error is logged and the rest of Load is skipped, so the
        ' controls stay at their designer values.
        If SilentMode Then
            Try
                IO.Directory.CreateDirectory(MoveToPath)
                IO.File.Delete(MoveToPath & "\" & "!Report.txt")
            Catch ex As Exception
                Try
                    writelog("creat folder error: " & ex.ToString)
                    Exit Sub
                Catch
                End Try
            End Try
        End If
        ' Every control assignment from here on fires SaveChanges through the change handlers, so
        ' the ini file is rewritten from half-filled controls; this only ends consistent because
        ' OptionsInit already read every value into the fields before the first assignment.
        TextBox1.Text = SearchInPath
        If SearchInAllDrives Then CheckBox1.Checked = True
        ' Index 0 is the executable, so index 1 is the first real argument. Quotes are removed and
        ' the path is made absolute; if GetFullPath throws, the form falls back to searching all
        ' drives.
        Dim CommandLines() As String = Environment.GetCommandLineArgs
        If CommandLines.Length > 1 Then
            If CommandLines(1) <> "" Then
                CheckBox1.Checked = False
                Try
                    TextBox1.Text = Path.GetFullPath(Replace(CommandLines(1), ControlChars.Quote, ""))
                Catch ex As Exception
                    CheckBox1.Checked = True
                End Try
            End If
        End If

        ' Each checkbox mirrors its mask field; unchecked is the designer default, so only enabled
        ' masks need setting.
        If mtxt Then CheckBox2.Checked = True
        If mdoc Then CheckBox3.Checked = True
        If mdocx Then CheckBox4.Checked = True
        If mxls Then CheckBox5.Checked = True
        If mxlsx Then CheckBox6.Checked = True
        If modt Then CheckBox7.Checked = True
        If mods Then CheckBox8.Checked = True
        If mrtf Then CheckBox9.Checked = True
        ' Rebuilds the comma list from the stored words, then cuts the trailing comma, so {"cat",
        ' "dog"} shows as "cat,dog".
        For Each ftext In FindTexts
            TextBox2.Text = TextBox2.Text & ftext & ","
        Next
        If TextBox2.Text <> "" Then TextBox2.Text = Mid(TextBox2.Text, 1, TextBox2.Text.Length - 1)
        RichTextBox1.Text = "Выберите найденный файл, для просмотра содержимого..."
    End Sub

    ''' <summary>
    ''' ANSI ini reader; it returns the number of characters copied into lpReturnedString, which
    ''' OptionsInit uses to cut the space-filled buffer down to the real value.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias _
       "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal _
       lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As _
       String, ByVal nSize As Int32, ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' ANSI ini writer; it creates the section and key when they are missing.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias _
       "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal _
       lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) _
       As Int32

    ''' <summary>
    ''' Win32 GetDriveType, declared with an empty body so the runtime binds it to kernel32.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="GetDriveType", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)>
    Public Shared Function GetDriveType(ByVal drive As String) As Integer
    End Function

    ''' <summary>
    ''' Values match the integers GetDriveType returns for a root path.
    ''' </summary>
    Public Enum DriveType As Integer
        Unknown = 0
        NoRootDirectory = 1
        Removable = 2
        Fixed = 3
        Network = 4
        CDRom = 5
        Ram = 6
    End Enum

    ''' <summary>
    ''' Returns root strings such as "C:\" for every logical drive, in the order the system reports
    ''' them.
    ''' </summary>
    Function GetDrives() As ArrayList
        Dim ListOfStrings As New ArrayList
        For Each drive In System.IO.Directory.GetLogicalDrives
            ListOfStrings.Add(drive)
        Next
        Return ListOfStrings
    End Function
    'Разделение на производителей и потребителей
    Public Sub StartSearch()
        ' Button1 stays disabled until the search thread, or a worker that sees break, turns it
        ' back on through Invoke.
        Button1.Enabled = False

        break = False
        ' Settings are reloaded from the ini file, which SaveChanges keeps in step with the
        ' controls, so the search uses what the form currently shows.
        OptionsInit()
        Dim searchpathsArr As New ArrayList
        If SearchInAllDrives Then
            searchpathsArr = GetDrives()
        Else
            searchpathsArr.Add(SearchInPath)
        End If
        ' Only the search thread adds to this list, because Search calls the callback on that
        ' thread, so it needs no locking.
        Dim workers As New List(Of Thread)
        ' Producer thread: it walks each root in turn, starts a consumer for each result batch,
        ' and then waits for all consumers before reporting.
        Dim searchThread As New Thread(Sub()
                                           For Each drive As String In searchpathsArr
                                               ' Checked once per root and again on each batch, so
                                               ' stopping takes effect between folders even while
                                               ' the walk is deep in a tree.
                                               If break = True Then
                                                   Button1.Invoke(New Action(Sub()
                                                                                 Button1.Enabled = True
                                                                             End Sub))
                                                   Thread.CurrentThread.Abort()
                                               End If
                                               Try
                                                   Search(drive, "", Sub(Results As String())
                                                                         If break = True Then
                                                                             Button1.Invoke(New Action(Sub()
                                                                                                           Button1.Enabled = True
                                                                                                       End Sub))
                                                                             Thread.CurrentThread.Abort()
                                                                         End If
                                                                         ' Every found path is recorded, including files
                                                                         ' whose content later fails to match.
                                                                         FoundFilesMask.AddRange(Results)
                                                                         ' Empty arrays come from disabled masks or from
                                                                         ' folders with no such files, and they start no
                                                                         ' thread; each non-empty batch gets its own
                                                                         ' background worker, which does not keep the process
                                                                         ' alive.
                                                                         If Results.Length <> 0 Then
                                                                             Dim worker As New Thread(AddressOf SearchBatch) With {.IsBackground = True}
                                                                             worker.Start(Results)
                                                                             workers.Add(worker)
                                                                         End If
                                                                     End Sub)
                                               Catch ex As Exception

                                                   Try
                                                       writelog(drive & " scan error: " & ex.ToString)
                                                   Catch
                                                   End Try
                                               End Try
                                           Next
                                           ' Join waits for every worker before the final count is
                                           ' shown, so the count covers all rows the workers
                                           ' added.
                                           For Each worker In workers
                                               worker.Join()
                                           Next
                                           Button1.Invoke(New Action(Sub()
                                                                         Button1.Enabled = True
                                                                     End Sub))
                                           TextBox3.Invoke(New Action(Sub()
                                                                          TextBox3.Text = "Поиск окончен, количество найденных файлов:" & DataGridView1.Rows.Count.ToString
                                                                      End Sub))
                                       End Sub)
        searchThread.Start()

    End Sub

    ''' <summary>
    ''' Worker body: batch is one folder's file array for one extension, and the Object parameter
    ''' lets Thread.Start pass it. break is polled before each file, and each file's errors are
    ''' caught so one bad file does not end the batch.
    ''' </summary>
    Sub SearchBatch(ByVal batch)
        If break = True Then
            Button1.Invoke(New Action(Sub()
                                          Button1.Enabled = True
                                      End Sub))
            Thread.CurrentThread.Abort()
        End If
        Dim foundWords As String = ""
        For Each foundfile As String In batch
            If break = True Then
                Button1.Invoke(New Action(Sub()
                                              Button1.Enabled = True
                                          End Sub))
                Thread.CurrentThread.Abort()
            End If
            Try
                Dim extension As String = System.IO.Path.GetExtension(foundfile)
                Dim fileName As String = Path.GetFileNameWithoutExtension(foundfile)
                Dim filepath As String = Path.GetFullPath(foundfile)
                ' Reset per file so matches from the previous file do not carry over into this
                ' row.
                foundWords = ""
                ' Case-insensitive match of each word against the file name without its extension,
                ' producing a comma-terminated list such as "cat,dog,".
                For Each w In FindTexts
                    If InStr(fileName.ToLower, w.ToLower) > 0 Then
                        foundWords = foundWords & w & ","
                    End If
                Next
                ' For these extensions the content search result replaces the name list; each
                ' reader returns "words,<!^@!>text" on a match or "" otherwise, and only the part
                ' before the marker is kept here.
                If extension.ToLower = ".odt" Or extension.ToLower = ".ods" Or extension.ToLower = ".docx" Or extension.ToLower = ".xlsx" Then
                    foundWords = FindTextOdt(foundfile, extension.ToLower)
                    Dim txtarr() As String = Split(foundWords, "<!^@!>")
                    foundWords = txtarr(0)
                ElseIf extension.ToLower = ".rtf" Then
                    foundWords = FindTextRTF(foundfile, extension.ToLower)
                    Dim txtarr() As String = Split(foundWords, "<!^@!>")
                    foundWords = txtarr(0)
                ElseIf extension.ToLower = ".xls" Or extension.ToLower = ".doc" Or extension.ToLower = ".txt" Then
                    foundWords = FindTextdoc(foundfile, extension.ToLower)
                    Dim txtarr() As String = Split(foundWords, "<!^@!>")
                    foundWords = txtarr(0)
                End If
                ' Mid drops the trailing comma, so "cat,dog," is shown as "cat,dog".
                If foundWords <> "" Then
                    foundWords = Mid(foundWords, 1, foundWords.Length - 1)
                    ' Row values are the name with extension, the matched words, the full path,
                    ' the last write time and the size in bytes; Invoke is needed because this
                    ' runs on a worker thread.
                    DataGridView1.Invoke(New Action(Sub()
                                                        DataGridView1.Rows.Add(fileName & extension, foundWords, filepath, File.GetLastWriteTime(foundfile), My.Computer.FileSystem.GetFileInfo(foundfile).Length)
                                                    End Sub))
                End If
            Catch ex As Exception
            End Try
        Next
        Thread.CurrentThread.Abort()
    End Sub

    Private Sub writereport()

    End Sub
    ''' <summary>
    ''' Callers wrap this in Try because AppendAllText can throw, for example when the folder of the
    ''' executable cannot be written.
    ''' </summary>
    Private Sub writelog(ByVal logstr As String)
        If EnableLogs Then
            IO.File.AppendAllText(logstartappathfile, usercomp & logstr & vbCrLf)
        End If
    End Sub
    Private Sub writestatus(ByVal status As String)
    End Sub

    ''' <summary>
    ''' A hidden RichTextBox turns the RTF markup into plain text, which is lowercased before
    ''' matching, so the text returned after the marker is lowercase too. It returns "" when no word
    ''' matches or reading fails.
    ''' </summary>
    Private Function FindTextRTF(ByVal RtfFile As String, ByVal ext As String) As String
        Dim Output = ""
        Dim txtout As String = ""
        Dim rtb As New RichTextBox()
        Dim data As String = ""
        Try
            rtb.Rtf = File.ReadAllText(RtfFile)
            data = rtb.Text.ToLower
            rtb.Dispose()
            rtb = Nothing
            For Each ftext In FindTexts
                If InStr(data, ftext.ToLower) > 0 Then
                    Output = Output & ftext & ","
                End If
            Next
            ' The matched list keeps its trailing comma because the callers split on the marker
            ' and then trim the comma themselves.
            If Output <> "" Then
                txtout = Output & "<!^@!>" & data
                Return txtout
            Else
                Return Output
            End If
        Catch ex As Exception
            Try
                writelog(RtfFile & " read error: " & ex.ToString)
            Catch
            End Try
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Text for .doc, .xls and .txt files comes from Parsing.Parser.Parse; the return format and
    ''' the empty-string cases are the same as in FindTextRTF, but the text keeps its original case.
    ''' </summary>
    Private Function FindTextdoc(ByVal docxlsfile As String, ByVal ext As String) As String
        Dim txtout As String = ""
        Dim Output = ""
        Try
            Dim Content As String = Parsing.Parser.Parse(docxlsfile)
            For Each ftext In FindTexts
                If InStr(Content.ToLower, ftext.ToLower) > 0 Then
                    Output = Output & ftext & ","
                End If
            Next
            If Output <> "" Then
                txtout = Output & "<!^@!>" & Content
                Return txtout
            Else
                Return Output
            End If
        Catch ex As Exception
            Try
                writelog(docxlsfile & " read error: " & ex.ToString)
            Catch
            End Try
        End Try
        Return ""
    End Function
    ''' <summary>
    ''' Reads .odt, .ods, .docx and .xlsx files as zip archives and searches the text of one XML
    ''' part. The ZipFile constructor is outside the Try, so a file that is not a valid archive
    ''' throws to the caller.
    ''' </summary>
    Private Function FindTextOdt(ByVal docxFile As String, ByVal ext As String) As String
        Dim txtout As String = ""
        Dim Zip As New ZipFile(docxFile)
        Dim Output = ""
        Dim ReadIn As String = ""
        Dim file As String = ""
        ' OpenDocument keeps its body in content.xml, so for both formats only that entry name is
        ' compared.
        If ext = ".odt" Then
            ReadIn = "content.xml"
        End If
        If ext = ".ods" Then
            ReadIn = "content.xml"
        End If
        ' DOCX text is in word/document.xml; the short name is compared too, in case the entry
        ' sits at the archive root.
        If ext = ".docx" Then
            file = "word/document.xml"
            ReadIn = "document.xml"
        End If
        ' For XLSX only the shared string table is read, so cells stored as numbers or formulas
        ' are not searched.
        If ext = ".xlsx" Then
            file = "xl/sharedStrings.xml"
            ReadIn = "sharedStrings.xml"
        End If
        For Each e As ZipEntry In Zip
            Try
                ' The first entry that matches is parsed and its result returned at once; the
                ' later entries are never read.
                If e.Name = ReadIn Or e.Name = file Then
                    Dim contentTypes As Stream = Zip.GetInputStream(e)
                    Dim xmlDoc As XmlDocument = New XmlDocument()
                    ' With no resolver, Load does not fetch DTDs or external entities that the XML
                    ' refers to.
                    xmlDoc.XmlResolver = Nothing
                    ' Keeps whitespace-only text nodes, so InnerText still has the spaces between
                    ' words that sit in separate elements.
                    xmlDoc.PreserveWhitespace = True
                    xmlDoc.Load(contentTypes)
                    contentTypes.Close()
                    ' The archive is closed before returning, because the Return statements below
                    ' leave the loop.
                    Zip.Close()
                    Zip = Nothing
                    contentTypes = Nothing
                    For Each ftext In FindTexts
                        If InStr(xmlDoc.InnerText.ToLower, ftext.ToLower) > 0 Then
                            Output = Output & ftext & ","
                        End If
                    Next
                    If Output <> "" Then
                        txtout = Output & "<!^@!>" & xmlDoc.InnerText
                        Return txtout
                    Else
                        Return Output
                    End If
                End If
            Catch ex As Exception
                Try
                    writelog(docxFile & " read error: " & ex.ToString)
                Catch
                End Try
            End Try
        Next
        ' Reached when no entry had a wanted name, or after a parse error was logged; the result
        ' is "", which callers treat as no match.
        Zip.Close()
        Zip = Nothing
        Return ""
    End Function

    ''' <summary>
    ''' Reads the ini file into the public fields. A key that is missing or not exactly "1" leaves
    ''' its flag False, and an error stops only that group of settings, because the masks and
    ''' options share one Try and the word list has its own.
    ''' </summary>
    Public Sub OptionsInit()
        Dim IniVal As String = StrDup(255, Chr(0))
        Dim IniResult As Int32
        Try
            ' A fresh 255-character buffer for each read; the API copies at most 254 characters
            ' plus a terminating null and returns the count, and Left keeps exactly that count.
            ' Example: a stored "1" returns 1, leaving "1".
            IniVal = Space(255)
            'Проверяем .doc
            IniResult = GetPrivateProfileString("Masks", "*.doc", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mdoc = True
                allmasks = allmasks & " *.doc"
            Else
                mdoc = False
            End If

            'Проверяем .docx
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.docx", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mdocx = True
                allmasks = allmasks & " *.docx"
            Else
                mdocx = False
            End If

            'Проверяем .xls
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.xls", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mxls = True
                allmasks = allmasks & " *.xls"
            Else
                mxls = False
            End If

            'Проверяем .xlsx
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.xlsx", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mxlsx = True
                allmasks = allmasks & " *.xlsx"
            Else
                mxlsx = False
            End If

            'Проверяем .odt
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.odt", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                modt = True
                allmasks = allmasks & " *.odt"
            Else
                modt = False
            End If

            'Проверяем .ods
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.ods", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mods = True
                allmasks = allmasks & " *.ods"
            Else
                mods = False
            End If

            'Проверяем .rtf
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.rtf", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mrtf = True
                allmasks = allmasks & " *.rtf"
            Else
                mrtf = False
            End If

            'Проверяем .txt
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Masks", "*.txt", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                mtxt = True
                allmasks = allmasks & " *.txt"
            Else
                mtxt = False
            End If

            ' Silent mode is always cleared here.
            SilentMode = False
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Options", "SearchInAllDrives", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            If IniVal = "1" Then
                SearchInAllDrives = True
            Else
                SearchInAllDrives = False
            End If
            'Места путь поиска

            IniVal = Space(255)
            IniResult = GetPrivateProfileString("Options", "SearchInPath", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            ' Example: SearchInPath "D:\Docs" on host PC1 gives MoveToPath "D:\Docs\PC1"; with no
            ' saved path, the host folder goes under the folder of the executable.
            If IniVal <> "" Then
                SearchInPath = IniVal
            Else
                SearchInPath = ""
            End If

            If IniVal <> "" Then
                MoveToPath = IniVal & "\" & System.Net.Dns.GetHostName()
            Else
                MoveToPath = Application.StartupPath & "\" & System.Net.Dns.GetHostName()
            End If
        Catch e As Exception
        End Try
        ' Cleared before reloading so repeated calls, one per search, do not stack up duplicate
        ' words.
        FindTexts.Clear()
        Try
            IniVal = Space(255)
            IniResult = GetPrivateProfileString("FindText", "Text", "", IniVal, 255, Sets)
            IniVal = Strings.Left(IniVal, IniResult)
            ' Words are split on "," with no trimming, so "cat, dog" stores " dog" with a leading
            ' space. Empty pieces, from an empty value, from "a,,b" or from a trailing comma, are
            ' skipped, because InStr returns 1 for an empty search string and would match any text.
            For Each ftext In Split(IniVal, ",")
                If ftext = "" Then Continue For
                FindTexts.Add(ftext.ToLower)
            Next
        Catch e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shown fires after the form is first displayed, so hiding here removes the window that Load
    ''' could not hide.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        If SilentMode Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Unchecking CheckBox1 first matters: its handler empties TextBox1, so writing the chosen path
    ''' afterwards keeps it. Cancel leaves both controls as they were.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Me.FolderBrowserDialog1.Description = "Укажите место поиска"
        If FolderBrowserDialog1.ShowDialog = DialogResult.OK Then
            CheckBox1.Checked = False
            TextBox1.Text = Me.FolderBrowserDialog1.SelectedPath
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Checked shows every drive root joined by commas, such as "C:\,D:\", and locks the box;
    ''' unchecked empties and unlocks it. CheckBox1 is also handled by CheckBox2_CheckedChanged, so
    ''' the ini file is saved as well.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            TextBox1.Text = ""
            For Each drive In System.IO.Directory.GetLogicalDrives
                TextBox1.Text = TextBox1.Text & drive & ","
            Next
            TextBox1.Text = Mid(TextBox1.Text, 1, TextBox1.Text.Length - 1)
            TextBox1.Enabled = False
        Else
            TextBox1.Text = ""
            TextBox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes every setting from the controls, not just the one that changed, so the ini file
    ''' always matches the whole form; "1" and "0" are the only values OptionsInit treats as on and
    ''' off.
    ''' </summary>
    Private Sub SaveChanges()
        'Сохраняем найденные маски
        WritePrivateProfileString("Masks", "*.txt", IIf(CheckBox2.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.doc", IIf(CheckBox3.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.docx", IIf(CheckBox4.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.xls", IIf(CheckBox5.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.xlsx", IIf(CheckBox6.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.odt", IIf(CheckBox7.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.ods", IIf(CheckBox8.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Masks", "*.rtf", IIf(CheckBox9.Checked, "1", "0"), Sets)
        'Сохраняем настройки
        WritePrivateProfileString("Options", "SearchInAllDrives", IIf(CheckBox1.Checked, "1", "0"), Sets)
        WritePrivateProfileString("Options", "SearchInPath", TextBox1.Text, Sets)
        WritePrivateProfileString("FindText", "Text", TextBox2.Text, Sets)
    End Sub
    ''' <summary>
    ''' One handler for every option checkbox, so any tick is saved at once.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged, CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Saves on every keystroke in the search place and word boxes.
    ''' </summary>
    Private Sub TextBox2_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox2.TextChanged, TextBox1.TextChanged
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Clears the earlier results and status first, because the workers only ever add rows.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        DataGridView1.Rows.Clear()
        TextBox3.Text = ""
        StartSearch()
    End Sub

    ''' <summary>
    ''' Only sets the flag; the threads see it at their next check and then re-enable Button1
    ''' themselves.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        break = True
    End Sub

    Private Sub DataGridView1_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub

    ''' <summary>
    ''' Colours and bolds every case-insensitive occurrence of each comma-separated word in r, and
    ''' scrolls to the first hit it finds, which is the last one in the text.
    ''' </summary>
    Public Sub ColorSelector(r As RichTextBox, textWord As [String], c As Color)
        ' Empty pieces are dropped, but spaces inside a piece are kept, so " dog" is searched with
        ' its leading space.
        Dim words As String() = textWord.Trim().Split(",".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        Dim flag As Boolean = False

        For Each word As String In words

            ' Words shorter than two characters are skipped.
            If word.Length >= 2 Then
                Dim s As Integer = 0
                ' e is the index where each backward search starts; empty text gives -1, so the
                ' loop does not run.
                Dim e As Integer = r.Text.Length - 1

                ' find all the occurrences of 'word' in 'r.Text' and color it with 'c'
                While e > -1 And s > -1

                    ' find the last occurrence of 'word' (working backwards from the end of the string)
                    s = r.Text.ToLower().LastIndexOf(word.ToLower(), e)

                    ' Example: text "abab" and word "ab": from e = 3 the hit is at 2, then e = 1
                    ' finds 0, then e = -1 ends the loop, and both occurrences are coloured.
                    If s > -1 Then
                        r.[Select](s, word.Length)
                        r.SelectionColor = c
                        r.SelectionFont = New Font(r.Font, FontStyle.Bold)

                        ' The flag makes only the first hit scroll the box.
                        If Not flag Then
                            r.ScrollToCaret()
                            flag = True
                        End If

                        ' Moving e below the hit stops the same match from being found again.
                        e = s - 1
                    End If
                End While
            End If
        Next
    End Sub


    Private Sub Open_Click(sender As System.Object, e As System.EventArgs) Handles Open.Click
        '############ Открываем ##############
        Dim sel As Integer = 0
        Dim paths As New ArrayList
        ' Each selected cell gives its row's path once, so a row with several selected cells is
        ' handled once. The other menu actions and the double-click handler collect paths the same
        ' way.
        For sel = 0 To DataGridView1.SelectedCells.Count - 1
            Dim selpath As String = DataGridView1.Rows(DataGridView1.SelectedCells(sel).RowIndex).Cells("folder").Value.ToString
            If Not paths.Contains(selpath) Then paths.Add(selpath)
        Next
        ' Each path goes to the shell, which opens it with the program registered for its
        ' extension.
        For Each path As String In paths
            Process.Start(path)
        Next
    End Sub

    ''' <summary>
    ''' Puts the selected files on the clipboard as a file drop list, so pasting in the file manager
    ''' copies them.
    ''' </summary>
    Private Sub Copy_Click(sender As System.Object, e As System.EventArgs) Handles Copy.Click
        Dim sel As Integer = 0
        Dim paths As New ArrayList
        For sel = 0 To DataGridView1.SelectedCells.Count - 1
            Dim selpath As String = DataGridView1.Rows(DataGridView1.SelectedCells(sel).RowIndex).Cells("folder").Value.ToString
            If Not paths.Contains(selpath) Then paths.Add(selpath)
        Next
        Dim files As New System.Collections.Specialized.StringCollection()
        For Each path As String In paths
            files.Add(path)
        Next
        ' The files are placed as paths, so the drop list points at files on disk rather than
        ' holding their contents.
        My.Computer.Clipboard.SetFileDropList(files)
    End Sub

    ''' <summary>
    ''' Same as Copy_Click, but with a drop-effect hint that makes a paste move the files instead of
    ''' copying them.
    ''' </summary>
    Private Sub Move_Click(sender As System.Object, e As System.EventArgs) Handles Move.Click
        Dim sel As Integer = 0
        Dim paths As New ArrayList
        For sel = 0 To DataGridView1.SelectedCells.Count - 1
            Dim selpath As String = DataGridView1.Rows(DataGridView1.SelectedCells(sel).RowIndex).Cells("folder").Value.ToString
            If Not paths.Contains(selpath) Then paths.Add(selpath)
        Next
        Dim files As New System.Collections.Specialized.StringCollection()
        For Each path As String In paths
            files.Add(path)
        Next
        ' These four bytes are the little-endian integer 2, which the Windows shell reads from the
        ' "Preferred DropEffect" format as the move effect.
        Dim moveEffect() As Byte = {2, 0, 0, 0}

        ' Memory stream each with move effect
        Dim dropEffect As New IO.MemoryStream()
        dropEffect.Write(moveEffect, 0, moveEffect.Length)
        Dim data As New DataObject()
        data.SetFileDropList(files)
        data.SetData("Preferred DropEffect", dropEffect)

        Clipboard.Clear()
        ' True keeps the data on the clipboard after the program exits.
        Clipboard.SetDataObject(data, True)
    End Sub

    ''' <summary>
    ''' Sends each selected file to the Recycle Bin; only error dialogs are shown, with no
    ''' confirmation prompt.
    ''' </summary>
    Private Sub Delete_Click(sender As System.Object, e As System.EventArgs) Handles Delete.Click
        Dim sel As Integer = 0
        Dim paths As New ArrayList
        For sel = 0 To DataGridView1.SelectedCells.Count - 1
            Dim selpath As String = DataGridView1.Rows(DataGridView1.SelectedCells(sel).RowIndex).Cells("folder").Value.ToString
            If Not paths.Contains(selpath) Then paths.Add(selpath)
        Next
        For Each path As String In paths
            FileIO.FileSystem.DeleteFile(path, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
        Next
    End Sub

    ''' <summary>
    ''' Opens the selected files with their default programs, the same as the Open menu item.
    ''' </summary>
    Private Sub DataGridView1_DoubleClick(sender As Object, e As System.EventArgs) Handles DataGridView1.DoubleClick
        '############ Открываем ##############
        Dim sel As Integer = 0
        Dim paths As New ArrayList
        For sel = 0 To DataGridView1.SelectedCells.Count - 1
            Dim selpath As String = DataGridView1.Rows(DataGridView1.SelectedCells(sel).RowIndex).Cells("folder").Value.ToString
            If Not paths.Contains(selpath) Then paths.Add(selpath)
        Next
        For Each path As String In paths
            Process.Start(path)
        Next
    End Sub

    Private Sub DataGridView1_CellEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEnter


    End Sub

    ''' <summary>
    ''' Re-reads the file in the row of the first selected cell and shows its text with the matched
    ''' words highlighted.
    ''' </summary>
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As System.EventArgs) Handles DataGridView1.SelectionChanged
        RichTextBox1.Clear()
        Dim txtout As String = ""
        Dim Output As String = ""
        Dim ext As String
        Try
            ' When nothing is selected, for example after Rows.Clear, SelectedCells(0) throws and
            ' the Catch leaves the box empty.
            Dim foundfile As String = DataGridView1.Rows(DataGridView1.SelectedCells(0).RowIndex).Cells("folder").Value
            ext = Path.GetExtension(foundfile)
            ' With no match the reader returns "" and Split gives one element, so txtarr(1) throws
            ' and the box stays cleared; only files with a match reach the display below.
            If ext.ToLower = ".odt" Or ext.ToLower = ".ods" Or ext.ToLower = ".docx" Or ext.ToLower = ".xlsx" Then
                Output = FindTextOdt(foundfile, ext.ToLower)
                Dim txtarr() As String = Split(Output, "<!^@!>")
                Output = txtarr(0)
                txtout = txtarr(1)
            End If
            If ext.ToLower = ".rtf" Then
                Output = FindTextRTF(foundfile, ext.ToLower)
                Dim txtarr() As String = Split(Output, "<!^@!>")
                Output = txtarr(0)
                txtout = txtarr(1)
            End If
            If ext.ToLower = ".xls" Or ext.ToLower = ".doc" Or ext.ToLower = ".txt" Then
                Output = FindTextdoc(foundfile, ext.ToLower)
                Dim txtarr() As String = Split(Output, "<!^@!>")
                Output = txtarr(0)
                txtout = txtarr(1)
            End If
            ' Output is the comma-terminated list of matched words, which ColorSelector splits
            ' again to colour them red.
            If Output <> "" Then
                RichTextBox1.Text = txtout
                ColorSelector(RichTextBox1, Output, Color.Red)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hands the address to the shell, which opens it in the default browser.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://sample-site.example")
    End Sub
End Class
