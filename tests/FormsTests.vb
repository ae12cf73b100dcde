''' <summary>
''' Checks that FindPanelPlay looks in the active MDI child of an open MDI container named FormApp:
''' it returns nothing without a child, the nested panelPlay when there is one, and nothing once two
''' controls share that name.
''' </summary>
Public Class FormsTests
  <Fact>
  Public Sub FindPanelPlayInActiveMdiChild()
    Dim element As New TestElement()
    Dim app As New Form With {.Name = "FormApp", .IsMdiContainer = True}
    app.Show()
    Try
      Assert.Null(element.FindPanelPlay())
      Dim child As New Form With {.MdiParent = app}
      Dim outer As New Panel()
      Dim play As New Panel With {.Name = "panelPlay"}
      outer.Controls.Add(play)
      child.Controls.Add(outer)
      child.Show()
      Assert.Same(play, element.FindPanelPlay())
      child.Controls.Add(New Panel With {.Name = "panelPlay"})
      Assert.Null(element.FindPanelPlay())
    Finally
      app.Close()
    End Try
  End Sub
End Class
