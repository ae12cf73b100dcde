' Does the designer's part for one element: loads its property bag from the file named first and
' exports its CSS and HTML div to the file named second.
Module Program
  Sub Main(ByVal args As String())
    Dim kernel As New Host.Kernel(Path.GetDirectoryName(Path.GetFullPath(args(0))), 960, 600)
    Dim wrapper As New Host.ElementWrapper(kernel)
    wrapper.padding = 10
    Dim element As New CLMManageObject()
    element.Init(wrapper)
    element.SetObjectName("element1")

    Dim fio As New KernFileIO.KernFileIO(args(0), False)
    element.LoadPropertyBag(fio)
    fio.Close()

    Dim x, y, w, h As Integer
    element.GetElementSize(x, y, w, h)
    Dim strCSSObj As String = "#element1{position:absolute;left:" & x & "px;top:" & y & "px;width:" & w & "px;height:" & h & "px;" & element.GetPaddingCSSString() & "}"
    Dim link As Object = Nothing
    wrapper.GetBranch(0, link)
    Dim frameStart As String = If(link.LinkTo Is Nothing, "", "<a href='" & link.LinkTo & "' target='" & link.BrowserWindowName & "'>")
    Dim frameEnd As String = If(link.LinkTo Is Nothing, "", "</a>")
    Dim tab As Integer = 0
    fio = New KernFileIO.KernFileIO(args(1), True)
    element.ExportCSSObject(fio, strCSSObj, "", "element1", 0, True, x, y, w, h)
    element.ExportHTMLLayoutObjectPre(fio, frameStart, frameEnd, "", "element1", tab)
    fio.Close()
  End Sub
End Module
