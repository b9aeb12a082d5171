Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' A new entity with its defaults, the collection holding its new business object, and the GUID
  ''' that names both.
  ''' </summary>
  Public Class CreateEntityReturnType
    Public ReadOnly Property Entity As Interfaces.BusinessEntity
    Public ReadOnly Property BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection
    Public ReadOnly Property EntityGUID As String

    Public Sub New(ByVal Entity As Interfaces.BusinessEntity, ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection, ByVal EntityGUID As String)
      Me.Entity = Entity
      Me.BusinessObjectCollection = BusinessObjectCollection
      Me.EntityGUID = EntityGUID
    End Sub
  End Class

End Namespace
