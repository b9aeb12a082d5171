' Adds no behavior to the generated marketing prospects type; the constructors hand their
' arguments to the base for deserialization, an empty instance, an org id and org unit id, or a
' name with a parent business object.
Imports CALNENIX.API.MarketingInfo
Namespace MarketingInfo
<Serializable()>
Public Class MarketingProspects
  Inherits Generated.MarketingInfo.MarketingProspects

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

  ''' <summary>
  ''' Both ids are forwarded unchanged to the generated base.
  ''' </summary>
  Public Sub New(OrgId As String, OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub
  Public Sub New(Name As String, ParentObject As CALNENIX.API.Core.IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

#End Region

#End Region

End Class
End Namespace
