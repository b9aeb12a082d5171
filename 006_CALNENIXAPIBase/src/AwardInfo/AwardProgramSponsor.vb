' Adds lazily loaded sponsor names and validation to the generated award program sponsor row. The
' two name fields start as Nothing and are filled together by one GetCustomerInfo call on the
' first read of either name property. Changing MasterCustomerId or SubCustomerId clears them, so
' the next read loads the new customer. Validate checks both the sponsor and contact customer ids.
' It also rejects a second sponsor row for the same award and customer, looking first in the
' containing collection and then in AWD_PROGRAM_SPONSOR.
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.API.Base.CustomerInfo

Namespace AwardInfo
    <Serializable()> Public Class AwardProgramSponsor
        Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramSponsor


#Region " Constructors "
        Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Nothing means not loaded yet; an empty string means the lookup found nothing.
        ''' </summary>
        Private _LastFirstName As String
        Private _LabelName As String

#Region "Overridden Properties"
        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                ' The comparison uses the old id, so an unchanged value keeps the cached names.
                If MyBase.MasterCustomerId <> value Then
                    _LabelName = Nothing
                    _LastFirstName = Nothing
                End If
                MyBase.MasterCustomerId = value
            End Set
        End Property

        Public Overrides Property SubCustomerId As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(value As Integer)
                If MyBase.SubCustomerId <> value Then
                    _LabelName = Nothing
                    _LastFirstName = Nothing
                End If
                MyBase.SubCustomerId = value
            End Set
        End Property

        Public Overrides ReadOnly Property SponsorLastFirstName As String
            Get
                If _LastFirstName Is Nothing Then
                    ' Loads both names at once, so this read also fills SponsorLabelName.
                    GetCustomerNames()
                End If
                Return _LastFirstName
            End Get
        End Property

        Public Overrides ReadOnly Property SponsorLabelName As String
            Get
                If _LabelName Is Nothing Then
                    GetCustomerNames()
                End If
                Return _LabelName
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Sponsor and contact id pairs are checked separately, each reported under its own
            ' label.
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "Sponsor", IsNewObjectFlag)
            CustomerValidator.Assert(Me, "ContactMasterCustomerId", "ContactSubCustomerId", "", "Contact", IsNewObjectFlag)
            DuplicateRecordIssue.Assert(IsDuplicateRecord, Me, "Sponsor")
        End Sub
#End Region

        Private Sub GetCustomerNames()
            Dim attributeNames As New List(Of String)
            attributeNames.Add("LAST_FIRST_NAME")
            attributeNames.Add("LABEL_NAME")

            ' Values come back in attributeNames order, so index 0 is the last-first name and 1
            ' the label name. A Nothing result leaves both as empty strings, so later reads do not
            ' query again.
            Dim customerNames As List(Of String) = AwardCommon.GetCustomerInfo(MasterCustomerId, SubCustomerId, attributeNames)
            If customerNames IsNot Nothing Then
                _LastFirstName = customerNames(0)
                _LabelName = customerNames(1)
            Else
                _LastFirstName = String.Empty
                _LabelName = String.Empty
            End If
        End Sub

        Private Function IsDuplicateRecord() As Boolean
            ' Skipped when no customer is set, and for saved rows whose customer ids did not
            ' change.
            If Not String.IsNullOrEmpty(MasterCustomerId) AndAlso
               (IsNewObjectFlag OrElse (IsPropertyValueChanged("MasterCustomerId") OrElse IsPropertyValueChanged("SubCustomerId"))) Then

                'Check in Collection
                If Container IsNot Nothing AndAlso Container.Count > 1 Then
                    Dim sponsorCollection As API.AwardInfo.IAwardProgramSponsors = DirectCast(Container, API.AwardInfo.IAwardProgramSponsors)
                    Dim filterCriteria As New Specialized.ListDictionary
                    filterCriteria.Add("AwardId", AwardId)
                    filterCriteria.Add("MasterCustomerId", MasterCustomerId)
                    filterCriteria.Add("SubCustomerId", SubCustomerId)
                    ' The count includes this sponsor, so a result above 1 means another row in
                    ' the collection has the same award and customer.
                    If sponsorCollection.FindAll(filterCriteria).Length > 1 Then
                        Return True
                    End If
                End If

                'Check in DB
                Dim keyFields As New Hashtable
                ' Unlike the reviewer check, the key has no review stage, so one customer can
                ' appear only once per award.
                keyFields.Add("AWARD_ID", AwardId)
                keyFields.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
                keyFields.Add("SUB_CUSTOMER_ID", SubCustomerId)
                Return AwardCommon.IsRecordExist("AWD_PROGRAM_SPONSOR", keyFields, Nothing)
            End If
            Return False
        End Function

    End Class


End Namespace
