' Stand-in for the site designer's link branch of an element: where the element links to, and in
' which browser window.
Public Class LinkBranch
  Public LinkTo As String
  Public BrowserWindowName As String
End Class
