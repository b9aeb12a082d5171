' Loads a quick-pick collection that, unless told otherwise, holds only the logged-in user's
' entries; construction and the rest of loading are handed to the generated base collection.
Imports Milerel.DataServices.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Rules
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.FulfillmentInfo
Imports CALNENIX.API.Base.OrderInfo

Namespace ProductInfo
    <Serializable()> _
Public Class ProductQuickPicks
    Inherits CALNENIX.API.Generated.ProductInfo.ProductQuickPicks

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

#Region "Override Fill with default filter on the logged in user"
    Public Overrides Sub Fill()

        ' The UserId filter is added only when the caller has set no filter keys, so any explicit
        ' filter, even one on another field, replaces the user default completely.
        If (Me.Filter.Count = 0) Then

            Me.Filter.Add("UserId", App.Context.UserId)

        End If
        MyBase.Fill()
    End Sub
#End Region

End Class
End Namespace
