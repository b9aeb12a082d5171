' Wraps the generated FacilityRoomScheduleFoods type and forwards each constructor to it. The
' constructors take serialization data, nothing, an organization and unit id pair, or a name with
' the owning business object. Validate runs the base validation.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.IssueTypes
Imports CALNENIX.API.Base.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.Core.ValueTypes

Namespace FacilityInfo
    <Serializable()> _
    Public Class FacilityRoomScheduleFoods
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityRoomScheduleFoods


        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, _
                       ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Protected Overrides Function Validate() As Boolean

            MyBase.Validate()

            Dim Result As Boolean

            Return Result

        End Function

    End Class
End Namespace
