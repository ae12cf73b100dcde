''' <summary>
''' Checks how an element reads geometry off its wrapper and changes it through the wrapper and
''' kernel: padding and margin rules, switching full width on and off, anchor flags, moving, and
''' loading a property bag from a one-line JSON file.
''' </summary>
Public Class ElementTests
  <Fact>
  Public Sub SideAboveZeroOverridesSharedPaddingAndMargin()
    Dim element As New TestElement()
    element.Wrapper.padding = 10
    element.Wrapper.padding_left = 4
    element.Wrapper.margin = 7
    element.Wrapper.margin_bottom = 3
    Dim l, t, r, b As Integer
    element.GetPadding(l, t, r, b)
    ' padding_left is 4, above zero, so it wins for the left side, and the other sides fall back
    ' to the shared 10.
    Assert.Equal({4, 10, 10, 10}, {l, t, r, b})
    element.GetMargin(l, t, r, b)
    Assert.Equal({7, 7, 7, 3}, {l, t, r, b})
  End Sub

  <Fact>
  Public Sub GetPaddingCSSStringInPixelsOrPercentInFullWidth()
    Dim element As New TestElement()
    element.Wrapper.padding = 50
    Assert.Equal("padding-left:50px;padding-top:50px;padding-right:50px;padding-bottom:50px;", element.GetPaddingCSSString())
    element.Wrapper.IsFullWidth = 1
    element.Wrapper.w = 960
    element.Wrapper.margin = 20
    ' In full width the left and right padding turn into a whole percent, while top and bottom
    ' stay in pixels.
    Assert.Equal("padding-left:5%;padding-top:50px;padding-right:5%;padding-bottom:50px;", element.GetPaddingCSSString())
  End Sub

  <Fact>
  Public Sub SetIsFullWidthOnAndOff()
    Dim element As New TestElement()
    Dim wrapper As Host.ElementWrapper = element.Wrapper
    element.SetObjectName("el")
    wrapper.SetXYWH(30, 40, 300, 100, False)
    wrapper.floating = 1
    element.SetIsFullWidth(element.Kernel, True)
    ' Turning on saves 300 by 100 in prev_w and prev_h, moves x to 0, widens to the kernel's 960
    ' and keeps y and h; because floating is 1, the floating boxes are placed once.
    Assert.Equal({0, 40, 960, 100, 300, 100, 1}, {wrapper.x, wrapper.y, wrapper.w, wrapper.h, wrapper.prev_w, wrapper.prev_h, wrapper.IsFullWidth})
    Assert.True(wrapper.IsBlockedX)
    Assert.Equal({"el"}, element.Kernel.ReflectedNames)
    Assert.Equal(1, element.Kernel.FloatingBoxsPlaced)

    wrapper.floating = 0
    wrapper.w = 500
    element.SetIsFullWidth(element.Kernel, False)
    ' Turning off keeps the 500 set in between rather than the saved 300, and with floating at 0
    ' no further placing happens.
    Assert.Equal({0, 40, 500, 0}, {wrapper.x, wrapper.y, wrapper.w, wrapper.IsFullWidth})
    Assert.False(wrapper.IsBlockedX)
    Assert.Equal(1, element.Kernel.FloatingBoxsPlaced)

    element.Kernel.isjQueryMobileVersion = True
    element.SetIsFullWidth(element.Kernel, False)
    ' On the jQuery Mobile version, turning off also zeroes y and w.
    Assert.Equal({0, 0, 0}, {wrapper.x, wrapper.y, wrapper.w})
  End Sub

  <Fact>
  Public Sub AutoheightFreesTopAndBottom()
    Dim element As New TestElement()
    element.Wrapper.autoheight = True
    Dim bMove, bProportional, bLeft, bTop, bRight, bBottom As Boolean
    element.GetAnchorFlags(bMove, bProportional, bLeft, bTop, bRight, bBottom)
    Assert.Equal({True, False, True, False, True, False}, {bMove, bProportional, bLeft, bTop, bRight, bBottom})
  End Sub

  <Fact>
  Public Sub SetElementPositionKeepsSize()
    Dim element As New TestElement()
    element.Wrapper.SetXYWH(1, 2, 300, 100, False)
    element.SetElementPosition(5, 6)
    Dim x, y, w, h As Integer
    element.GetElementSize(x, y, w, h)
    Assert.Equal({5, 6, 300, 100}, {x, y, w, h})
  End Sub

  Private Sub LoadBag(ByVal element As TestElement, ByVal json As String)
    Dim file As String = Path.GetTempFileName()
    IO.File.WriteAllText(file, json & vbCrLf)
    Dim fio As New KernFileIO.KernFileIO(file, False)
    element.LoadPropertyBag(fio)
    fio.Close()
    IO.File.Delete(file)
  End Sub

  <Fact>
  Public Sub LoadPropertyBagAppliesPositionSizeAndLink()
    Dim element As New TestElement()
    element.Wrapper.padding = 10
    Dim link As Object = Nothing
    element.Wrapper.GetBranch(0, link)
    LoadBag(element, "{""X"":1,""Y"":2,""W"":100,""H"":50,""URL"":""page.html"",""OpenNewPage"":true}")
    ' The bag's W and H leave out padding: 100 and 50 plus 10 on each side give 120 and 70, while
    ' X and Y go in as given.
    Assert.Equal({1, 2, 120, 70}, {element.Wrapper.x, element.Wrapper.y, element.Wrapper.w, element.Wrapper.h})
    ' The URL resolves against the kernel's site folder, which is the temp folder here.
    Assert.Equal(Path.Combine(Path.GetTempPath(), "page.html"), link.LinkTo)
    Assert.Equal("_blank", link.BrowserWindowName)

    LoadBag(element, "{""X"":3,""Y"":4,""W"":100,""H"":50,""OpenNewPage"":false}")
    Assert.Equal("_self", link.BrowserWindowName)

    LoadBag(element, "{""X"":9,""Y"":9,""W"":9}")
    LoadBag(element, "{""X"":9,")
    ' A bag without H and a bag cut off mid-object both leave the last good position and size, 3,
    ' 4, 120 and 70, in place.
    Assert.Equal({3, 4, 120, 70}, {element.Wrapper.x, element.Wrapper.y, element.Wrapper.w, element.Wrapper.h})
  End Sub
End Class
