' Wraps the generated customer segment control record with business rules. Changing the segment
' rule code resets the qualifiers and can widen the organization to "[ALL]". The web flag drives
' both the six permission flags and whether they are read-only, and a qualifier label is looked up
' lazily from the customer table. New rows start with the web flag off, which clears the
' permissions through the setter, and loaded rows have their read-only state recomputed once
' filling finishes. Validation checks the date range and requires at least one of the organization
' unit, user or master customer keys.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common
Imports System.ComponentModel

Namespace CustomerInfo

    <Serializable()>
    Public Class CustomerSegmentControl
        Inherits Generated.CustomerInfo.CustomerSegmentControl

        Private _QualifierDescription As String = String.Empty

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
            ' A control created inside a collection starts in the caller's current organization
            ' and unit; choosing an EMPLOYEE or GEOGRAPHY rule code later overwrites both with
            ' "[ALL]".
            Me.OrganizationId = BusinessContext.OrgId
            Me.OrganizationUnitId = BusinessContext.OrgUnitId
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property SegmentRuleCode As ICode
            Get
                Return MyBase.SegmentRuleCode
            End Get
            Set(ByVal value As ICode)
                ' The qualifiers and cached description are cleared whenever the code changes,
                ' ignoring case. For example, going from "COMMITTEE" to "EMPLOYEE" clears them,
                ' while reassigning the same code keeps them.
                If (String.Compare(SegmentRuleCodeString, value.Code, True) <> 0) Then
                    SegmentQualifier1 = String.Empty
                    SegmentQualifier2 = String.Empty
                    _QualifierDescription = String.Empty
                End If
                ' value is dereferenced above, so Nothing cannot be assigned. The comparison above
                ' reads SegmentRuleCodeString while it still holds the old code, and the
                ' EMPLOYEE/GEOGRAPHY test below reads it after this assignment, when it holds the
                ' new one.
                MyBase.SegmentRuleCode = value
                If (SegmentRuleCodeString = "EMPLOYEE") OrElse (SegmentRuleCodeString = "GEOGRAPHY") Then
                    Me.OrganizationId = "[ALL]"
                    Me.OrganizationUnitId = "[ALL]"
                End If
            End Set
        End Property

        Public Overrides Property CanEditIndividualProfileFlag As Boolean
            Get
                ' The profile-edit permission is not stored separately: it is the inverse of
                ' ReadOnlyFlag, so setting it True writes ReadOnlyFlag False and the reverse.
                Return Not ReadOnlyFlag
            End Get
            Set(ByVal value As Boolean)
                ReadOnlyFlag = Not value
            End Set
        End Property

        Public Overrides ReadOnly Property QualifierDescription As String
            Get
                ' The description is fetched on first read and cached; the cache is emptied when
                ' the rule code changes, so the next read queries again for the new qualifiers.
                PopulateQualifierDescription()
                Return _QualifierDescription
            End Get
        End Property

        Public Overrides Property WebSegmentControlFlag As Boolean
            Get
                Return MyBase.WebSegmentControlFlag
            End Get
            Set(ByVal value As Boolean)
                MyBase.WebSegmentControlFlag = value

                ' Turning web control off resets all six permission flags to False, while turning
                ' it on leaves their values as they were; in both cases the read-only state is
                ' recomputed afterwards.
                If Not value Then
                    ClearPersmissions()
                End If

                SetReadOnlyPersmissions()
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' New rows start with web control off, which through the setter clears the permissions
            ' and marks all six fields read-only.
            Me.WebSegmentControlFlag = False
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Recomputes read-only state for rows loaded from storage so it matches their web flag
            ' and rule code.
            SetReadOnlyPersmissions()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true only when the end date is a real date (neither MinValue nor
            ' MaxValue) that falls before the begin date; an unset end date counts as open-ended
            ' and passes.
            Me.ValidationIssues.Assert(Not (Me.EndDate = DateTime.MinValue OrElse
                                       Me.EndDate = DateTime.MaxValue OrElse
                                       Me.EndDate >= Me.BeginDate), New InvalidEndDateIssue(Me))

            ' The condition is true only when the organization unit, user and master customer ids
            ' are all empty, e.g. lengths 0 + 0 + 0 = 0; any one key being set satisfies the rule.
            Me.ValidationIssues.Assert(Me.OrganizationUnitId.Length + Me.UserId.Length + Me.MasterCustomerId.Length = 0, New SegmentControKeysAreEmptyIssue(Me))
        End Sub

        Private Sub SetReadOnlyPersmissions()
            Dim lUseWebFlag As Boolean = Not WebSegmentControlFlag
            ' Since lUseWebFlag is Not WebSegmentControlFlag, this reduces to read-only when web
            ' control is off or the code is exactly "SUBGROUP" (case-sensitive). For example, web
            ' on with "EMPLOYEE" leaves add and remove editable, while web on with "SUBGROUP"
            ' locks them. The other four fields depend only on the web flag.
            Me.ReadOnly("CanAddMemberFlag") = Not (Not lUseWebFlag AndAlso Not String.Equals(SegmentRuleCodeString, "SUBGROUP"))
            Me.ReadOnly("CanAssignGroupManager") = lUseWebFlag
            Me.ReadOnly("CanEditIndividualProfileFlag") = lUseWebFlag
            Me.ReadOnly("CanEditSegmentOwnerFlag") = lUseWebFlag
            Me.ReadOnly("CanPlaceOrderFlag") = lUseWebFlag
            Me.ReadOnly("CanRemoveMemberFlag") = Not (Not lUseWebFlag AndAlso Not String.Equals(SegmentRuleCodeString, "SUBGROUP"))
        End Sub

        Private Sub ClearPersmissions()
            Me.CanAddMemberFlag = False
            Me.CanAssignGroupManager = False
            Me.CanEditIndividualProfileFlag = False
            Me.CanEditSegmentOwnerFlag = False
            Me.CanPlaceOrderFlag = False
            Me.CanRemoveMemberFlag = False
        End Sub

        Private Sub PopulateQualifierDescription()
            If (String.Equals(SegmentRuleCodeString, "EMPLOYEE") OrElse
                String.Equals(SegmentRuleCodeString, "COMMITTEE") OrElse
                String.Equals(SegmentRuleCodeString, "SUBGROUP")) Then

                ' The lookup needs both qualifiers and runs only while nothing is cached;
                ' qualifier 1 serves as the master customer id and qualifier 2 as the sub customer
                ' id.
                If Not String.IsNullOrEmpty(Me.SegmentQualifier1) AndAlso
                   Not String.IsNullOrEmpty(Me.SegmentQualifier2) AndAlso
                   String.IsNullOrEmpty(_QualifierDescription) Then
                    Dim req As ISelectRequest = New SelectRequest("CustomerRequest")
                    Dim cust As ISelectTable = New SelectTable("customer")
                    req.Tables.Add(cust)
                    cust.ResultColumns.Add("label_name", CShort(0))
                    req.Parameters.Add("customer", "master_customer_id", "pmaster_customer_id", Me.SegmentQualifier1)
                    req.Parameters.Add("customer", "sub_customer_id", "psub_customer_id", Me.SegmentQualifier2)
                    Dim result As IQueryResult = App.Execute(req)
                    ' If the query fails or finds no customer, the cache stays empty, so each
                    ' later read repeats the query; when rows exist only the first row's
                    ' label_name is used.
                    If result.Success Then
                        If result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count > 0 AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then
                            _QualifierDescription = result.DataSet.Tables(0).Rows(0)("label_name").ToString()
                        End If
                    End If
                End If
            End If
        End Sub
    End Class
End Namespace
