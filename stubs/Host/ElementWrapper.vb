' Stand-in for the site designer's element wrapper, which the designer hands an element late-bound
' through Init. It holds only what CLMManageObject reads and calls, and draws nothing.
Public Class ElementWrapper
  Public objectname As String = ""
  Public x, y, w, h, prev_w, prev_h As Integer
  Public padding, padding_left, padding_top, padding_right, padding_bottom As Integer
  Public margin, margin_left, margin_top, margin_right, margin_bottom As Integer
  Public IsFullWidth As Integer
  Public autoheight As Boolean
  Public floating As Integer
  Public IsRoot, IsVirtual, SupportsFrame, SupportsApparition, SupportsAlternate, IsBlockedX, IsBlockedY As Boolean

  Private m_kernel As Kernel
  Private m_link As New LinkBranch

  Public Sub New(ByVal kernel As Kernel)
    m_kernel = kernel
  End Sub

  Public Sub GetElementSize(ByRef x As Integer, ByRef y As Integer, ByRef w As Integer, ByRef h As Integer)
    x = Me.x
    y = Me.y
    w = Me.w
    h = Me.h
  End Sub

  Public Sub SetXYWH(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal redraw As Boolean)
    Me.x = x
    Me.y = y
    Me.w = w
    Me.h = h
  End Sub

  ' Branch 0 is the element's link.
  Public Sub GetBranch(ByVal index As Integer, ByRef obj As Object)
    obj = If(index = 0, m_link, Nothing)
  End Sub

  Public Sub getKernel(ByRef kernel As Object)
    kernel = m_kernel
  End Sub
End Class
