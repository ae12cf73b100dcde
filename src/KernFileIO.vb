Namespace KernFileIO
  ''' <summary>
  ''' Text file in UTF-8 that elements save to, load from and export to, one string a line.
  ''' </summary>
  Public Class KernFileIO
    Private m_writer As StreamWriter
    Private m_reader As StreamReader

    ' Opens the file anew for writing when bWrite is True, else for reading.
    Public Sub New(ByVal filename As String, ByVal bWrite As Boolean)
      If bWrite Then
        m_writer = New StreamWriter(filename, False, New UTF8Encoding(False))
      Else
        m_reader = New StreamReader(filename, Encoding.UTF8)
      End If
    End Sub

    ' Each string ends with CLMManageObject's own line break, vbCr & vbLf.
    Public Sub WriteString(ByVal value As String)
      m_writer.Write(value & vbCrLf)
    End Sub

    ' Reads the next line. At the end of the file it throws, so that a reader of cut-off data stops.
    Public Sub LoadStringW(ByRef value As String)
      Dim line As String = m_reader.ReadLine()
      If line Is Nothing Then Throw New EndOfStreamException()
      value = line
    End Sub

    Public Sub Close()
      If m_writer IsNot Nothing Then m_writer.Close()
      If m_reader IsNot Nothing Then m_reader.Close()
    End Sub
  End Class
End Namespace
