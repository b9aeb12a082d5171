' Extends the generated FacilityRoomScheduleOptions type with forwarding constructors only: one
' for deserialization, a parameterless one, one taking organization and unit ids, and one taking a
' name with the parent business object. Any behavior comes from the generated base.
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
    Public Class FacilityRoomScheduleOptions
        Inherits CALNENIX.API.Generated.FacilityInfo.FacilityRoomScheduleOptions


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

    End Class
End Namespace
