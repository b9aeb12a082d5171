' Extends the generated proposal object. Validation covers the customer fields, the order of the
' review and submission dates, and, for new records only, that the ProposalId is not already used
' in the same organization and unit. SetDefaults fills the submission date from the open financial
' batch when one exists. The uniqueness check runs a direct select through ReturnDataTableQuery
' and always releases the resulting DataSet.
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.Common
Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingProposal
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProposal

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                                   ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection,
                                ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Methods"
        Public Overrides Sub Validate()
            MyBase.Validate()
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True) ' Validate customer related fields
            ' The issue is raised only when both dates are set and the review date is later than
            ' the submission date. Example: a review one day after submission raises it, and an
            ' unset date skips the check.
            InvalidReviewDatelIssue.Assert(ReviewDate <> Date.MinValue AndAlso SubmissionDate <> Date.MinValue AndAlso ReviewDate > SubmissionDate, Me)

            ' Limited to new records, because an existing proposal would find its own row and look
            ' like a duplicate.
            If ObjectState = Enumerations.BusinessObjectState.Add Then
                InvalidProposalIDIssue.Assert(Not (IsProposalIDUnique()), Me)
            End If

        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            ' The submission date comes from the financial batch for the current organization and
            ' unit when one exists. Otherwise it is today's server date, without the time.
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                SubmissionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
            Else
                SubmissionDate = [Global].App.ServerDateTime.Date
            End If
        End Sub

        ''' <summary>
        ''' Selects PROPOSAL_ID rows for this organization, unit and proposal id. Exactly one
        ''' returned row marks the id as taken. No rows, or no result set, leaves it unique.
        ''' </summary>
        Private Function IsProposalIDUnique() As Boolean
            Dim objSelectRequest As New DataAccess.SelectRequest
            Dim dsData As System.Data.DataSet = Nothing

            Dim blnIsUnique As Boolean = True
            ' we should avoid a very long list of return values, ideally only 1 result
            ' a short list is good for performance, created this way in order to avoid a long list if possible
            Try
                With objSelectRequest
                    .AddTable("FND_PROPOSAL", "")
                    .AddColumn("PROPOSAL_ID")
                    .AddCondition("ORG_ID=" & Functions.QuoteString(OrganizationId))
                    .AddCondition("ORG_UNIT_ID=" & Functions.QuoteString(OrganizationUnitId))
                    .AddCondition("PROPOSAL_ID=" & Functions.QuoteString(ProposalId))
                End With
                dsData = ReturnDataTableQuery(objSelectRequest)

                If dsData IsNot Nothing _
                          AndAlso dsData.Tables.Count = 1 _
                          AndAlso dsData.Tables(0).Rows.Count = 1 Then
                    blnIsUnique = False
                End If

            Finally
                ' The Finally block clears and disposes the DataSet whether the query succeeds or
                ' throws.
                If dsData IsNot Nothing Then
                    dsData.Clear()
                    dsData.Dispose()
                End If

                dsData = Nothing
                objSelectRequest = Nothing
            End Try

            Return blnIsUnique

        End Function

        ''' <summary>
        ''' Runs the select through [Global].App.GetData and unpacks the result into a DataSet,
        ''' which the caller then owns and must dispose.
        ''' </summary>
        Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SelectRequest) As System.Data.DataSet
            Dim objRequestSet As DataAccess.RequestSet = Nothing
            Dim objResultSet As CALNENIX.Interfaces.IResultSet = Nothing
            Dim dsData As System.Data.DataSet = Nothing

            Try
                objRequestSet = New DataAccess.RequestSet
                objResultSet = [Global].App.GetData(pSelectRequest)
                dsData = objResultSet.Unpack()

            Finally
                If objRequestSet IsNot Nothing Then
                    objRequestSet.Clear()
                    objRequestSet = Nothing
                End If

            End Try

            Return dsData

        End Function

#End Region


    End Class

End Namespace
