' Wraps the generated audit region master collection in a serializable subclass whose constructors
' all pass their arguments straight to the base. It also supplies the factory that builds one
' region master from four strings. Callers create masters through CreateAuditRegionMaster, which
' gets a new item from the inherited AddNew and then sets its fields.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SettingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo


#Region "Implementation"

    ''' <summary>
    ''' The Serializable attribute goes with the SerializationInfo constructor below, which a
    ''' runtime formatter calls when it rebuilds an instance.
    ''' </summary>
    <Serializable()> _
    Public Class SubscriptionAuditRegionMasters
        Inherits CALNENIX.API.Generated.SubscriptionInfo.SubscriptionAuditRegionMasters

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Passes the organisation and unit identifiers to the base as given, without checking
        ''' them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

        ''' <summary>
        ''' Adds a new master to this collection through AddNew before its fields are set. The
        ''' agency is set as a code, and the region, description and break code as plain values.
        ''' </summary>
        Public Overrides Function CreateAuditRegionMaster(ByVal AgencyCode As String, ByVal RegionCode As String, ByVal Description As String, ByVal RegionBreakCode As String) As ISubscriptionAuditRegionMaster

            Dim SubscriptionAuditRegionMaster As ISubscriptionAuditRegionMaster

            SubscriptionAuditRegionMaster = AddNew()
            With SubscriptionAuditRegionMaster
                .AuditAgencyCode.Code = AgencyCode
                .AuditRegionCode = RegionCode
                .Description = Description
                .AuditRegionBreakCode = RegionBreakCode
            End With

            ' Hands back the item got from AddNew once all four values have been assigned.
            Return SubscriptionAuditRegionMaster

        End Function
    End Class

#End Region
End Namespace
