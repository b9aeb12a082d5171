' Concrete collection over the generated MarketingMailDetails base whose four constructors add no
' behaviour. They pass deserialization data, nothing, an organization and unit pair, or a name and
' parent object straight to the base.
Imports System.Runtime.Serialization

Namespace MarketingInfo
    <Serializable()> _
    Public Class MarketingMailDetails
        Inherits Generated.MarketingInfo.MarketingMailDetails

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
