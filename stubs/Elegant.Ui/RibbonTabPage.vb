' Stand-in for the commercial Elegant Ui ribbon library, which no registry serves. It holds only
' the type that CLMManageObject.getRibbonElementTab names; no line calls a member of it.
Public Class RibbonTabPage
End Class
