' An element as the designer makes one: a subclass of CLMManageObject, handed its wrapper through Init.
Public Class TestElement
  Inherits CLMManageObject

  Public Kernel As New Host.Kernel(Path.GetTempPath(), 960, 600)
  Public Wrapper As New Host.ElementWrapper(Kernel)

  Public Sub New()
    Init(Wrapper)
  End Sub

  Public Sub Write(ByVal fio As KernFileIO.KernFileIO, ByVal value As String)
    WriteString(fio, value)
  End Sub

  Public Function Read(ByVal fio As KernFileIO.KernFileIO) As String
    Return ReadString(fio)
  End Function

  Public Shared ReadOnly Property TabElems As Dictionary(Of String, Object)
    Get
      Return m_tabelems
    End Get
  End Property
End Class
