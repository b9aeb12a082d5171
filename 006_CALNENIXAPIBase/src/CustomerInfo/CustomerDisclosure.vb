' Maintains a customer disclosure record, keeping derived and locked fields in step with the
' values they depend on. Changing the related customer refreshes the related customer name. An end
' date controls whether the ended-disclosure flag may be edited. The original disclosure date is
' copied into a verification date that is otherwise read-only. BuildRow and OnFillComplete reapply
' these locks to new and loaded records. Validate checks both customer references and the
' consistency of the dates.
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.BusinessObjects.Validations


Namespace CustomerInfo
<Serializable()> Public Class CustomerDisclosure
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerDisclosure


#Region " Constructors "
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' Both parts of the related customer key call SetRelatedCustomerName, so the displayed name
    ''' follows whichever part changes.
    ''' </summary>
    Public Overrides Property RelatedMasterCustomerId() As String
        Get
            Return MyBase.RelatedMasterCustomerId
        End Get
        Set(ByVal value As String)
            MyBase.RelatedMasterCustomerId = value
            SetRelatedCustomerName()
        End Set
    End Property

    Public Overrides Property RelatedSubCustomerId() As Integer
        Get
            Return MyBase.RelatedSubCustomerId
        End Get
        Set(ByVal value As Integer)
            MyBase.RelatedSubCustomerId = value
            SetRelatedCustomerName()
        End Set
    End Property

    Public Overrides Property EndDate() As DateTime
        Get
            Return MyBase.EndDate
        End Get
        Set(ByVal value As DateTime)
            MyBase.EndDate = value
            ' The ended-disclosure flag is locked while no end date is set (DateTime.MinValue) and
            ' becomes editable once an end date exists.
            Me.[ReadOnly]("IncludeEndedDisclosureFlag") = (Me.EndDate = DateTime.MinValue)
        End Set
    End Property

    Public Overrides Property OriginalDisclosureDate() As DateTime
        Get
            Return MyBase.OriginalDisclosureDate
        End Get
        Set(ByVal value As DateTime)
            ' LastDisclosureVerificationDate is kept read-only, so the lock is lifted just long
            ' enough to copy the new date in and is then restored.
            MyBase.OriginalDisclosureDate = value
            Me.[ReadOnly]("LastDisclosureVerificationDate") = False
            Me.LastDisclosureVerificationDate = Me.OriginalDisclosureDate
            Me.[ReadOnly]("LastDisclosureVerificationDate") = True
        End Set
    End Property
#End Region

#Region " Methods "
    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        ' The related name is locked whenever a related master customer id is present, because it
        ' is then derived from that customer.
        Me.[ReadOnly]("RelatedCustomerName") = (Me.RelatedMasterCustomerId.Length > 0)

        Me.[ReadOnly]("IncludeEndedDisclosureFlag") = (Me.EndDate = DateTime.MinValue)
        Me.[ReadOnly]("LastDisclosureVerificationDate") = True

    End Sub

    Public Overrides Sub OnFillComplete()
        ' Property-change notifications are switched off while locks are reapplied to a freshly
        ' loaded record, and switched back on at the end.
        Me.DisableNotifyPropertyChange = True

        MyBase.OnFillComplete()

        Me.[ReadOnly]("RelatedCustomerName") = (Me.RelatedMasterCustomerId.Length > 0)

        Me.[ReadOnly]("IncludeEndedDisclosureFlag") = (Me.EndDate = DateTime.MinValue)


        Me.DisableNotifyPropertyChange = False
    End Sub

    Public Overrides Sub Validate()
        MyBase.Validate()

        CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)

        CustomerValidator.Assert(Me, "RelatedMasterCustomerId", "RelatedSubCustomerId", "", "", True)

        ' The condition reduces to "no end date and the flag is set". In other words, the
        ' ended-disclosure flag may only be on when an end date exists.
        IncludeEndedDisclosureFlagIssue.Assert(Not ( _
            Me.EndDate <> DateTime.MinValue OrElse _
            Me.IncludeEndedDisclosureFlag = False), _
            Me)

        ' The condition is true only when an end date exists and falls before BeginDate. For
        ' example, a begin date later than its end date raises the issue, while a missing end date
        ' never does.
        InvalidDisclosureDatesIssue.Assert(Not ( _
            Me.EndDate = DateTime.MinValue OrElse _
            Me.EndDate >= Me.BeginDate), _
            Me)

    End Sub

    ''' <summary>
    ''' The lock must be lifted before assigning, because the field may currently be read-only. With
    ''' no related customer found, the name becomes empty. The final lock depends only on whether a
    ''' related master id is present.
    ''' </summary>
    Private Sub SetRelatedCustomerName()
        Me.[ReadOnly]("RelatedCustomerName") = False
        If Me.RelatedCustomerInfo IsNot Nothing Then
            Me.RelatedCustomerName = Me.RelatedCustomerInfo.LabelName
        Else
            Me.RelatedCustomerName = ""
        End If
        Me.[ReadOnly]("RelatedCustomerName") = (Me.RelatedMasterCustomerId.Length > 0)

    End Sub

#End Region
End Class

End Namespace
