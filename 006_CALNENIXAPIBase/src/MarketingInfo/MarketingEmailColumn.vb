' Adds no behavior to the generated marketing email column object; its constructors only hand
' their arguments to the generated base. They cover rebuilding from serialized data, an empty
' instance, creation inside a business object collection, creation from a data row of that
' collection, and creation from a schema.
Imports CALNENIX.API.MarketingInfo

Namespace MarketingInfo
  <Serializable>
  Public Class MarketingEmailColumn
    Inherits Generated.MarketingInfo.MarketingEmailColumn

#Region " class data "
#End Region

#Region " constructors "

#Region " deserialization "

    ''' <summary>
    ''' Constructor for deserialization
    ''' </summary>
    ''' <param name="info">The SerializationInfo object</param>
    ''' <param name="context">The StreamingContext</param>
    ''' <remarks></remarks>
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
    End Sub
#End Region

#Region " object population "

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#End Region

  End Class
End Namespace
