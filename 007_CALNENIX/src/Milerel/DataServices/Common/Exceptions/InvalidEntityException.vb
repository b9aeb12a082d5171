Namespace Global.Milerel.DataServices.Common.Exceptions

  ''' <summary>
  ''' The data model has no entity of the given name.
  ''' </summary>
  <Serializable()>
  Public Class InvalidEntityException
    Inherits ApplicationException

    Public Sub New(ByVal EntityName As String)
      MyBase.New(String.Format("There is no entity named {0}.", EntityName))
    End Sub

    Public Sub New(ByVal EntityName As String, ByVal DataModelNameSpace As String)
      MyBase.New(String.Format("The data model {1} has no entity named {0}.", EntityName, DataModelNameSpace))
    End Sub
  End Class

End Namespace
