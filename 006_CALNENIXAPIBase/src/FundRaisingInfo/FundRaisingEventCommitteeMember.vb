Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingEventCommitteeMember
    Inherits Generated.FundRaisingInfo.FundRaisingEventCommitteeMember

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Public Overrides Property MasterCustomerId As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(ByVal value As String)
            MyBase.MasterCustomerId = value
            'By default select the latest primary address for the customer.
            'This reduces the effort of refreshing the page and also helps
            'the user to load the expected latest primary address.
            'As other business code is reliant on the ordering of the
            'master/sub customer id property we use the default behaviour
            'here to set the primary address.
            DefaultPrimaryAddressForTheCommitteeMember()
            ' The stored label name is refreshed whenever either customer id changes, so it
            ' follows the chosen customer.
            Me.CalculatedLabelName = Me.MemberCustomer.LabelName
        End Set
    End Property

    Public Overrides Property SubCustomerId As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(ByVal value As Integer)
            MyBase.SubCustomerId = value
            'By default select the latest primary address for the customer.
            'This reduces the effort of refreshing the page and also helps
            'the user to load the expected latest primary address.
            'As other business code is reliant on the ordering of the
            'master/sub customer id property we use the default behaviour
            'here to set the primary address.
            DefaultPrimaryAddressForTheCommitteeMember()
            Me.CalculatedLabelName = Me.MemberCustomer.LabelName
        End Set
    End Property

    ''' <summary>
    ''' Deletable only when the base allows it and no event tasks refer to the member. Otherwise the
    ''' getter ends without a Return and yields False.
    ''' </summary>
    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            If (MyBase.CanDelete) Then
                Return Me.EventTasks.Count <= 0
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ParticipationStatusCodeList() As Core.ICodeList
        Get
            Return Me.ParticipationStatusCode.List
        End Get
    End Property

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' Stamps new rows with the server's date, with the time part dropped, rather than the
        ' client clock.
        Me.ParticipationStatusDate = [Global].App.ServerDateTime.Date
    End Sub

    ''' <summary>
    ''' The address is replaced only when a master customer id is set and that customer has a
    ''' primary address. Otherwise the current address is kept.
    ''' </summary>
    Private Sub DefaultPrimaryAddressForTheCommitteeMember()
        If (Me.MasterCustomerId.Length > 0 AndAlso _
            Me.MemberCustomer.PrimaryAddress IsNot Nothing) Then
            Me.MemberAddressId = Me.MemberCustomer.PrimaryAddress.CustomerAddressId
            Me.MemberAddressTypeCode.Code = Me.MemberCustomer.PrimaryAddress.AddressTypeCode.Code
        End If
    End Sub


    ''' <summary>
    ''' Checks the database for a member row with the same committee, master customer id and sub
    ''' customer id.
    ''' </summary>
    Private Function IsCommitteeMemberAlreadyExist() As Boolean
        Dim _Conditions As New Hashtable
        _Conditions.Add("FND_EVENT_COMMITTEE_ID", Me.FundRaisingEventCommitteeId)
        _Conditions.Add("MASTER_CUSTOMER_ID", Me.MasterCustomerId)
        _Conditions.Add("SUB_CUSTOMER_ID", Me.SubCustomerId)

        Return FundRaisingCommon.IsRecordExist("FND_EVENT_COMMITTEE_MEMBER", _Conditions, Nothing)

    End Function

    Public Overrides Sub Validate()
        MyBase.Validate()

        CustomerInfo.CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)

        ' The duplicate check runs only for Added objects. For any other state the duplicate
        ' issue is cleared.
        If (Me.ObjectState = Enumerations.BusinessObjectState.Added AndAlso _
            Me.IsCommitteeMemberAlreadyExist()) Then

            ' Avoids raising the same issue twice when Validate runs more than once.
            If (Not Me.ValidationIssues.Contains(DuplicateCommitteeMemberIssue.GetKey(Me))) Then
                DuplicateCommitteeMemberIssue.Assert(True, Me)
            End If
        Else
            DuplicateCommitteeMemberIssue.Assert(False, Me)
        End If
    End Sub

    Public Overrides ReadOnly Property MemberName As String
        Get
            Return Me.MemberCustomer.LabelName
        End Get
    End Property


    ''' <summary>
    ''' Counts the stored member rows for this committee. Returns 0 when the query does not succeed.
    ''' </summary>
    Public Overrides ReadOnly Property NumOfMembers As Long
        Get
            Dim _RowCount As Long
            Dim _Request As New CALNENIX.SqlObjects.RowCountRequest("FND_EVENT_COMMITTEE_MEMBER")
            _Request.Tables.Add("FND_EVENT_COMMITTEE_MEMBER", "FND_EVENT_COMMITTEE_MEMBER")
            _Request.QueryParameters.Add("FND_EVENT_COMMITTEE_MEMBER", "FND_EVENT_COMMITTEE_ID", "FND_EVENT_COMMITTEE_ID", Me.FundRaisingEventCommitteeId)
            Dim _Result As CALNENIX.SqlObjects.IQueryResult = [Global].App.Execute(_Request)
            If _Result.Success Then
                Return CLng(_Result.DataSet.Tables(0).Rows(0).Item(0))
            Else
                Return _RowCount
            End If
        End Get
    End Property

    ''' <summary>
    ''' True when at least one member row is stored for this committee.
    ''' </summary>
    Public Overrides ReadOnly Property IsMemberExists As Boolean
        Get
            Return FundRaisingCommon.IsRecordExist(Me.BusinessContext.OrgId, _
            Me.BusinessContext.OrgUnitId, "FND_EVENT_COMMITTEE_MEMBER", _
            "FND_EVENT_COMMITTEE_ID", CStr(Me.FundRaisingEventCommitteeId), False)
        End Get
    End Property

End Class

End Namespace
