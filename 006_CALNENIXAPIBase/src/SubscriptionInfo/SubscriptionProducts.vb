' Adds no behaviour of its own. Each constructor forwards its arguments unchanged to the generated
' base collection, covering deserialization, the default form, an organization and unit pair, and
' a name with a parent object.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace SubscriptionInfo
    <Serializable()> _
    Public Class SubscriptionProducts
        Inherits Generated.SubscriptionInfo.SubscriptionProducts

#Region "Constructors"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

#End Region

    End Class
End Namespace
