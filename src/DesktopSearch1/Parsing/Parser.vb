Imports System.IO
Imports System.Text
Imports NPOI.HSSF.Extractor
Imports NPOI.HSSF.UserModel
Imports NPOI.POIFS.FileSystem

Namespace DesktopSearch1.Parsing
    ''' <summary>
    ''' Plain text of a .txt, .doc (Word 97-2003) or .xls (Excel 97-2003) file. A file that cannot
    ''' be read throws.
    ''' </summary>
    Public Class Parser
        Public Shared Function Parse(ByVal path As String) As String
            Select Case IO.Path.GetExtension(path).ToLower
                Case ".xls"
                    Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
                        Return New ExcelExtractor(New HSSFWorkbook(stream)).Text
                    End Using
                Case ".doc"
                    Using stream As New FileStream(path, FileMode.Open, FileAccess.Read)
                        Return WordText(New POIFSFileSystem(stream))
                    End Using
                Case Else
                    Return File.ReadAllText(path)
            End Select
        End Function

        ''' <summary>
        ''' Reads the WordDocument stream through its piece table. The FIB names the table stream
        ''' (bit 0x0200 of the flags at 0x0A) and gives fcClx at 0x01A2 and lcbClx at 0x01A6. The
        ''' Clx holds Prc blocks (0x01) and then the Pcdt (0x02) with its PlcPcd: n+1 character
        ''' positions and n 8-byte piece descriptors, whose fc has the compressed flag in bit 30.
        ''' </summary>
        Private Shared Function WordText(ByVal fs As POIFSFileSystem) As String
            Dim doc() As Byte = NPOI.Util.IOUtils.ToByteArray(fs.CreateDocumentInputStream("WordDocument"))
            Dim tableName As String = If((BitConverter.ToUInt16(doc, &HA) And &H200) <> 0, "1Table", "0Table")
            Dim table() As Byte = NPOI.Util.IOUtils.ToByteArray(fs.CreateDocumentInputStream(tableName))
            Dim pos As Integer = BitConverter.ToInt32(doc, &H1A2)
            While table(pos) = 1
                pos += 3 + BitConverter.ToInt16(table, pos + 1)
            End While
            If table(pos) <> 2 Then Throw New InvalidDataException("No piece table in " & tableName)
            Dim count As Integer = (BitConverter.ToInt32(table, pos + 1) - 4) \ 12
            Dim plc As Integer = pos + 5
            Dim text As New StringBuilder()
            For i As Integer = 0 To count - 1
                Dim chars As Integer = BitConverter.ToInt32(table, plc + 4 * (i + 1)) - BitConverter.ToInt32(table, plc + 4 * i)
                Dim fc As Integer = BitConverter.ToInt32(table, plc + 4 * (count + 1) + 8 * i + 2)
                If (fc And &H40000000) <> 0 Then
                    text.Append(Encoding.GetEncoding(1252).GetString(doc, (fc And &H3FFFFFFF) \ 2, chars))
                Else
                    text.Append(Encoding.Unicode.GetString(doc, fc, 2 * chars))
                End If
            Next
            Return text.ToString.Replace(vbCr, vbCrLf)
        End Function
    End Class
End Namespace
