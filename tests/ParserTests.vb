Imports MultiTextFinder.DesktopSearch1.Parsing

''' <summary>
''' Checks that Parser reads both a .doc of ASCII text and a .doc of Cyrillic text.
''' </summary>
Public Class ParserTests
    <Fact>
    Public Sub DocTextIsReadFromBothPieceEncodings()
        Assert.Contains("Plain ASCII needle line", Parser.Parse("data/ascii.doc"))
        Assert.Contains("Первая строка документа", Parser.Parse("data/words.doc"))
    End Sub
End Class
