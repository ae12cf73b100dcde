' Stand-in for the site designer's kernel, which the designer hands an element late-bound. It
' lays nothing out: ReflectSizeChange and PlaceFloatingBoxs only note that they were called.
Public Class Kernel
  Public isjQueryMobileVersion As Boolean
  Public ReflectedNames As New List(Of String)
  Public FloatingBoxsPlaced As Integer

  Private m_siteFolder As String
  Private m_w As Integer
  Private m_h As Integer

  Public Sub New(ByVal siteFolder As String, ByVal w As Integer, ByVal h As Integer)
    m_siteFolder = siteFolder
    m_w = w
    m_h = h
  End Sub

  ' The page's width and height.
  Public Sub GetWH(ByRef w As Integer, ByRef h As Integer)
    w = m_w
    h = m_h
  End Sub

  Public Sub ReflectSizeChange(ByVal name As String)
    ReflectedNames.Add(name)
  End Sub

  Public Sub PlaceFloatingBoxs()
    FloatingBoxsPlaced += 1
  End Sub

  ' Resolves file against the site folder.
  Public Function FileToAbsolutePath(ByVal file As String) As String
    Return Path.GetFullPath(Path.Combine(m_siteFolder, file))
  End Function
End Class
