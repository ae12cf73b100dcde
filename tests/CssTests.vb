''' <summary>
''' Checks the CSS helpers on a one-rule string of the form #id{key:value;}: reading one value,
''' rewriting the rule from a map, and emptying the shared tab-element table.
''' </summary>
Public Class CssTests
  Private Const Rule As String = "#a{color:red;width:10px;}"

  <Fact>
  Public Sub GetCSSValFromStrCSSObjFindsKeyOrNothing()
    Dim element As New TestElement()
    Assert.Equal("10px", element.getCSSValFromStrCSSObj(Rule, "width"))
    Assert.Null(element.getCSSValFromStrCSSObj(Rule, "top"))
    ' The colon inside the url must not split the value, so the whole url(...) comes back.
    Assert.Equal("url(http://x/a.png)", element.getCSSValFromStrCSSObj("#a{background:url(http://x/a.png);}", "background"))
  End Sub

  <Fact>
  Public Sub UpdateStrCSSObjReplacesDropsAndAppends()
    Dim map As New Dictionary(Of String, String) From {{"color", Nothing}, {"width", "20px"}, {"top", "5px"}}
    ' A Nothing in the map drops color, width is replaced where it stood, top is new and goes at
    ' the end, and the selector becomes #b.
    Assert.Equal("#b{width:20px;top:5px;}", New TestElement().updateStrCSSObj(Rule, map, "#b"))
    Assert.Equal("#b{background:url(http://x/a.png);}", New TestElement().updateStrCSSObj("#a{background:url(http://x/a.png);}", New Dictionary(Of String, String), "#b"))
  End Sub

  <Fact>
  Public Sub UpdateStrCSSObjWithoutNameUsesElementName()
    Dim element As New TestElement()
    element.SetObjectName("el")
    Assert.Equal("#el{color:red;width:10px;}", element.updateStrCSSObj(Rule, New Dictionary(Of String, String)))
  End Sub

  <Fact>
  Public Sub ClearTabElemsEmptiesItForEveryElement()
    TestElement.TabElems("tab") = New TestElement()
    CLMManageObject.ClearTabElems()
    Assert.Empty(TestElement.TabElems)
  End Sub
End Class
