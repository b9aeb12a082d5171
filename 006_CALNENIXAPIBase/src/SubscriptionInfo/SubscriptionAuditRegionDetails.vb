' Keeps the audit region detail collection ordered by SortOrder and provides a factory for new
' entries. Fill and Validate both call SortCollection, so loaded entries and entries being
' validated are in ascending SortOrder. CreateAuditRegionDetail appends an entry and sets its
' codes and description.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.SettingInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo


#Region "Implementation"

    <Serializable()> _
    Public Class SubscriptionAuditRegionDetails
        Inherits CALNENIX.API.Generated.SubscriptionInfo.SubscriptionAuditRegionDetails

#Region "Generated Code"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
#End Region

        ''' <summary>
        ''' Agency, country and state are set through each code object's Code; region code and
        ''' description are plain values. The new entry is not re-sorted until the next Fill or
        ''' Validate.
        ''' </summary>
        Public Overrides Function CreateAuditRegionDetail(ByVal AgencyCode As String, ByVal RegionCode As String, ByVal CountryCode As String, ByVal StateCode As String, ByVal Description As String) As ISubscriptionAuditRegionDetail
            Dim SubscriptionAuditRegionDetail As ISubscriptionAuditRegionDetail

            SubscriptionAuditRegionDetail = AddNew()
            With SubscriptionAuditRegionDetail
                .AuditAgencyCode.Code = AgencyCode
                .AuditRegionCode = RegionCode
                .Description = Description
                .CountryCode.Code = CountryCode
                .StateCode.Code = StateCode
            End With

            Return SubscriptionAuditRegionDetail
        End Function

        'for dropdowns
        Public Overrides Sub Fill()
            ' Sorting follows the load, so entries read for dropdowns come out in SortOrder order.
            MyBase.Fill()
            SortCollection()
        End Sub

        Protected Overrides Function Validate() As Boolean
            ' Sorts before base validation, so the base sees the collection in SortOrder order;
            ' the base result is returned unchanged.
            SortCollection()
            Return MyBase.Validate
        End Function

        'sort by sort order
        Private Sub SortCollection()
            ' Sorts this collection on the single SortOrder key, ascending.
            Me.Sort(New ISortPropertyInfo() {New SortPropertyInfo("SortOrder", CALNENIX.Enumerations.SortDirection.Ascending)})
        End Sub

    End Class

#End Region

End Namespace
