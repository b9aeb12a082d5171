Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' The rows returned for a query, with the GUID under which the filled collection stays
  ''' available for saves (empty for read-only results).
  ''' </summary>
  <Serializable()>
  Public Class APIReturnCollection
    Inherits List(Of APIReturnValues)

    Public Property EntityGUID As String

    <NonSerialized(), Xml.Serialization.XmlIgnore()>
    Private _BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection

    Public Sub New()
    End Sub

    Public Sub New(ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection, ByVal EntityGUID As String)
      _BusinessObjectCollection = BusinessObjectCollection
      Me.EntityGUID = EntityGUID
    End Sub

    <Xml.Serialization.XmlIgnore()>
    Public ReadOnly Property BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection
      Get
        Return _BusinessObjectCollection
      End Get
    End Property
  End Class

End Namespace
