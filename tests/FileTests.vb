''' <summary>
''' Checks what an element writes through KernFileIO: long strings are split into marked lines and
''' read back whole, and the CSS and HTML exports come out as expected lines. Written runs one write
''' against a fresh temp file and returns its text.
''' </summary>
Public Class FileTests
  Private Function Written(ByVal write As Action(Of KernFileIO.KernFileIO)) As String
    Dim file As String = Path.GetTempFileName()
    Dim fio As New KernFileIO.KernFileIO(file, True)
    write(fio)
    fio.Close()
    Dim text As String = IO.File.ReadAllText(file)
    IO.File.Delete(file)
    Return text
  End Function

  <Fact>
  Public Sub StringsSaveAndReadBack()
    Dim element As New TestElement()
    ' The letters A to Z repeat, so chunks read back in the wrong order would not match.
    Dim long10000 As String = String.Concat(Enumerable.Range(0, 10000).Select(Function(i) ChrW(65 + i Mod 26)))
    Dim exact As String = New String("b"c, 4096)
    Dim file As String = Path.GetTempFileName()
    Dim fio As New KernFileIO.KernFileIO(file, True)
    element.Write(fio, long10000)
    element.Write(fio, exact)
    element.Write(fio, "")
    fio.Close()
    Dim saved As String() = IO.File.ReadAllLines(file)
    ' Marker lines are compared as written and other lines by length: 10000 characters become
    ' 4096, 4096 and 1808 between #begin# and #end#, exactly 4096 goes out as one bare line, and
    ' an empty string as the two markers alone.
    Assert.Equal({"#begin#", "4096", "4096", "1808", "#end#", "4096", "#begin#", "#end#"},
                 saved.Select(Function(l) If(l.StartsWith("#"), l, l.Length.ToString())))

    fio = New KernFileIO.KernFileIO(file, False)
    Assert.Equal(long10000, element.Read(fio))
    Assert.Equal(exact, element.Read(fio))
    Assert.Equal("", element.Read(fio))
    fio.Close()

    ' Cut-off data ends the read instead of looping.
    IO.File.WriteAllText(file, "#begin#" & vbCrLf & "abc" & vbCrLf)
    fio = New KernFileIO.KernFileIO(file, False)
    ' After #begin# and one chunk the file ends, so the end-of-file exception from LoadStringW
    ' comes out of Read.
    Assert.Throws(Of EndOfStreamException)(Function() element.Read(fio))
    fio.Close()
    IO.File.Delete(file)
  End Sub

  <Fact>
  Public Sub ExportCSSObjectWritesFrameOnlyWhenThere()
    Dim element As New TestElement()
    ' The frame rule gets its own line only when the frame string is not empty.
    Assert.Equal("o{}" & vbCrLf & "f{}" & vbCrLf & "o{}" & vbCrLf, Written(Sub(fio)
                                                                        element.ExportCSSObject(fio, "o{}", "f{}", "el", 0, True, 0, 0, 1, 1)
                                                                        element.ExportCSSObject(fio, "o{}", "", "el", 0, True, 0, 0, 1, 1)
                                                                      End Sub))
  End Sub

  <Fact>
  Public Sub ExportHTMLLayoutObjectPreWritesDiv()
    Dim element As New TestElement()
    Dim tab As Integer
    Assert.Equal("<div id='el'>" & vbCrLf & "  <a>" & vbCrLf & "  </a>" & vbCrLf & "</div>" & vbCrLf,
                 Written(Sub(fio) element.ExportHTMLLayoutObjectPre(fio, "<a>", "</a>", "", "el", tab)))
    Assert.Equal("<div id='el'></div>" & vbCrLf, Written(Sub(fio) element.ExportHTMLLayoutObjectPre(fio, "", "", "", "el", tab)))
  End Sub
End Class
