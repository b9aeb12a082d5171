' Concrete collection over the generated MarketingEmailMessages base that only adds four
' constructors: deserialization, default, organization and unit, and name with parent object. Each
' one forwards its arguments unchanged.
Imports System.Runtime.Serialization

Namespace MarketingInfo
	<Serializable()>
	Public Class MarketingEmailMessages
		Inherits Generated.MarketingInfo.MarketingEmailMessages

		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub
	
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub
	
		Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub
	End Class
End Namespace
