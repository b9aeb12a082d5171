' Adds lazily loaded contact details, a deletion guard and duplicate checks to the generated award
' program reviewer row. The four detail fields start as Nothing. The first read of any detail
' property fills all four through one GetCustomerInfo call. Changing MasterCustomerId or
' SubCustomerId resets them, so the next read loads the new customer. CanDelete refuses deletion
' while nominee-reviewer rows reference the reviewer. Validate checks the customer ids and rejects
' a second reviewer for the same award, review stage and customer.
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.API.Base.CustomerInfo

Namespace AwardInfo
    <Serializable()> Public Class AwardProgramReviewer
        Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramReviewer

        ''' <summary>
        ''' Cached customer attributes: Nothing means not loaded yet, and an empty string means the
        ''' lookup returned no result.
        ''' </summary>
        Private _ReviewerLastFirstName As String
        Private _ReviewerLabelName As String
        Private _ReviewerPrimaryEmail As String
        Private _ReviewerPrimaryPhone As String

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

#Region "Overridden Properties"
        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                ' The comparison uses the old value, so the cache is cleared before the new id is
                ' stored; setting the same id keeps the cached details.
                If MyBase.MasterCustomerId <> value Then
                    _ReviewerLabelName = Nothing
                    _ReviewerLastFirstName = Nothing
                    _ReviewerPrimaryEmail = Nothing
                    _ReviewerPrimaryPhone = Nothing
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
                    _ReviewerLabelName = Nothing
                    _ReviewerLastFirstName = Nothing
                    _ReviewerPrimaryEmail = Nothing
                    _ReviewerPrimaryPhone = Nothing
                End If
                MyBase.SubCustomerId = value
            End Set
        End Property

        Public Overrides ReadOnly Property ReviewerPrimaryEmail As String
            Get
                If _ReviewerPrimaryEmail Is Nothing Then
                    ' GetCustomerNames fills all four fields, so reading one detail property also
                    ' loads the other three.
                    GetCustomerNames()
                End If
                Return _ReviewerPrimaryEmail
            End Get
        End Property

        Public Overrides ReadOnly Property ReviewerPrimaryPhone As String
            Get
                If _ReviewerPrimaryPhone Is Nothing Then
                    GetCustomerNames()
                End If
                Return _ReviewerPrimaryPhone
            End Get
        End Property

        Public Overrides ReadOnly Property ReviewerLastFirstName As String
            Get
                If _ReviewerLastFirstName Is Nothing Then
                    GetCustomerNames()
                End If
                Return _ReviewerLastFirstName
            End Get
        End Property
        Public Overrides ReadOnly Property ReviewerLabelName As String
            Get
                If _ReviewerLabelName Is Nothing Then
                    GetCustomerNames()
                End If
                Return _ReviewerLabelName
            End Get
        End Property
        Public Overrides ReadOnly Property PrimaryEmployerName As String
            Get
                ' Returns an empty string, not Nothing, when no customer id is set, the Reviewer
                ' is missing or it has no primary employer.
                If Not String.IsNullOrEmpty(MasterCustomerId) AndAlso Reviewer IsNot Nothing AndAlso Reviewer.PrimaryEmployer IsNot Nothing Then
                    Return Reviewer.PrimaryEmployer.LabelName
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                ' Looks in AWD_NOMINEE_REVIEWER for rows whose AWARD_REVIEWER_ID matches this
                ' reviewer. A match raises the issue and blocks deletion; no match clears an
                ' earlier issue.
                Dim isExists As Boolean = AwardCommon.IsRecordExist(OrganizationId, OrganizationUnitId, "AWD_NOMINEE_REVIEWER", "AWARD_REVIEWER_ID", AwardReviewerId.ToString, True)
                DeleteAwardObjectIssue.Assert(isExists, Me, "Award Program Reviewer", "Nominations exist, cannot delete this record.")

                If Not MyBase.CanDelete OrElse isExists Then
                    Return False
                End If

                Return True
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The customer ids are checked first, then the reviewer is checked against others with
            ' the same award and review stage.
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "Reviewer", IsNewObjectFlag)
            DuplicateRecordIssue.Assert(IsDuplicateRecord, Me, "Reviewer")
        End Sub
#End Region

        Private Sub GetCustomerNames()
            Dim attributeNames As New List(Of String)
            attributeNames.Add("LAST_FIRST_NAME")
            attributeNames.Add("LABEL_NAME")
            attributeNames.Add("PRIMARY_EMAIL_ADDRESS")
            attributeNames.Add("PRIMARY_PHONE")

            ' Values are read by position, so they must follow the attributeNames order:
            ' last-first name, label name, email, phone. A Nothing result sets all four to empty
            ' strings, which stops later reads from querying again.
            Dim customerNames As List(Of String) = AwardCommon.GetCustomerInfo(MasterCustomerId, SubCustomerId, attributeNames)
            If customerNames IsNot Nothing Then
                _ReviewerLastFirstName = customerNames(0)
                _ReviewerLabelName = customerNames(1)
                _ReviewerPrimaryEmail = customerNames(2)
                _ReviewerPrimaryPhone = customerNames(3)
            Else
                _ReviewerLastFirstName = String.Empty
                _ReviewerLabelName = String.Empty
                _ReviewerPrimaryEmail = String.Empty
                _ReviewerPrimaryPhone = String.Empty
            End If
        End Sub

        Private Function IsDuplicateRecord() As Boolean
            ' Runs only when a customer is set and the row is new or its customer ids changed, so
            ' an unchanged saved row is never compared with its own database record.
            If Not String.IsNullOrEmpty(MasterCustomerId) AndAlso
               (IsNewObjectFlag OrElse (IsPropertyValueChanged("MasterCustomerId") OrElse IsPropertyValueChanged("SubCustomerId"))) Then

                'Check in Collection
                If Container IsNot Nothing AndAlso Container.Count > 1 Then
                    Dim reviewerCollection As API.AwardInfo.IAwardProgramReviewers = DirectCast(Container, API.AwardInfo.IAwardProgramReviewers)
                    Dim filterCriteria As New Specialized.ListDictionary
                    filterCriteria.Add("AwardId", AwardId)
                    filterCriteria.Add("ReviewStageCode", ReviewStageCodeString)
                    filterCriteria.Add("MasterCustomerId", MasterCustomerId)
                    filterCriteria.Add("SubCustomerId", SubCustomerId)
                    ' The collection includes this reviewer, so more than one match means a
                    ' duplicate. For example, two new rows for customer 100 / 0 in the same award
                    ' and stage give 2 and return True.
                    If reviewerCollection.FindAll(filterCriteria).Length > 1 Then
                        Return True
                    End If
                End If

                'Check in DB
                Dim keyFields As New Hashtable
                ' With no duplicate in the collection, the saved table is checked with the same
                ' four keys.
                keyFields.Add("AWARD_ID", AwardId)
                keyFields.Add("REVIEW_STAGE_CODE", ReviewStageCodeString)
                keyFields.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
                keyFields.Add("SUB_CUSTOMER_ID", SubCustomerId)
                Return AwardCommon.IsRecordExist("AWD_PROGRAM_REVIEWER", keyFields, Nothing)
            End If
            Return False
        End Function
    End Class
End Namespace
