' Extends the generated volunteer event with derived defaults, validation and a guarded delete.
' Setting the product id copies product details, and building a new row fills the country code
' from the organization. Validate checks the event dates and contacts, then revalidates each job
' when either event date has changed. DeleteEvent refuses while any job has assignments; otherwise
' it removes the jobs and then the event from its container.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.VolunteerInfo

Namespace VolunteerInfo

    <Global.System.Serializable()> _
    Partial Public Class VolunteerEvent
        Inherits CALNENIX.API.Generated.VolunteerInfo.VolunteerEvent

#Region "Standard Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        Public Overrides Property EventProductId() As Long
            Get
                Return MyBase.EventProductId
            End Get
            Set(ByVal Value As Long)
                MyBase.EventProductId = Value
                ' With no matching product info, both derived fields are reset to empty strings,
                ' so values from an earlier product do not linger.
                If Not EventProductInfo Is Nothing Then
                    EventParentProduct = EventProductInfo.ParentProduct
                    EventProductCode = EventProductInfo.ProductCode
                Else
                    EventParentProduct = ""
                    EventProductCode = ""

                End If
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            EventCountryCode = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).DefaultCountryCode
        End Sub

        Public Overrides Sub Validate()

            MyBase.Validate()
            ' A MinValue end date means no end date, which skips the ordering check. The 1 or 0
            ' converts to True or False for the Boolean parameter.
            InvalidStartDateIssue.Assert(If((EventEndDate <> Date.MinValue AndAlso EventStartDate > EventEndDate), 1, 0), Me)
            If PrimaryContactMasterCustomer.Length > 0 Then
                CustomerValidator.Assert(Me, "PrimaryContactMasterCustomer", "PrimaryContactSubCustomer", "", "", True)
            End If

            If EventCommitteeMasterCustomer.Length > 0 Then
                CustomerValidator.Assert(Me, "EventCommitteeMasterCustomer", "EventCommitteeSubCustomer", "T", "", True)
            End If

            ' Job date checks depend on the event's dates, so the jobs are rechecked only when a
            ' date differs from its original value.
            If (Me.GetOriginalPropertyValue("EventStartDate") <> EventStartDate OrElse Me.GetOriginalPropertyValue("EventEndDate") <> EventEndDate) Then
                'Do the revalidation of VolunteerEventJob object

                For Each obj As VolunteerEventJob In VolEventJobs
                    obj.Validate()
                Next obj
            End If
        End Sub

        Public Overrides Function DeleteEvent() As Boolean
            Dim blnMustStop As Boolean
            For Each oVolEventJob As CALNENIX.API.VolunteerInfo.IVolunteerEventJob In VolEventJobs
                ' The loop exits at the first job with assignments, so the flag ends True if any
                ' job has one, and False when there are no jobs.
                blnMustStop = oVolEventJob.JobAssignments.Count > 0
                If blnMustStop Then
                    Exit For
                End If
            Next
            CanNotDeleteEventIssue.Assert(blnMustStop, Me)
            If Not blnMustStop Then

                DirectCast(Me.Children("VolEventJobs"), CALNENIX.API.VolunteerInfo.IVolunteerEventJobs).RemoveAll()
                Me.Container.Remove(Me)
            End If
            Return Not blnMustStop
        End Function
    End Class

End Namespace
