' Adds business rules to the generated customer segment membership record. Validation rejects a
' new ORG_UNIT membership when the database already holds a row with the same customer, rule code
' and both qualifiers, except while the owning customer is itself being added. Deleting a saved
' member is refused only when its organization unit is active with segment control switched on and
' the customer has orders billed or shipped under that organization and unit. The order check
' builds a raw SQL condition and runs through ReturnDataTableQuery, which records any exception as
' a validation issue instead of throwing.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.DataAccess
Imports System.Text
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects.Constants
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest

Namespace CustomerInfo

    <Serializable()>
    Public Class CustomerSegmentMember
        Inherits Generated.CustomerInfo.CustomerSegmentMember

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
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

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The duplicate check applies only to unsaved members with the exact rule code
            ' ORG_UNIT and both qualifiers non-empty; the issue's outcome rests on
            ' IsCustomerSegmentationAlreadyExist finding a matching stored row.
            If Me.IsNewObjectFlag AndAlso
               StringsEqual(SegmentRuleCodeString, "ORG_UNIT") AndAlso
               (SegmentQualifier1.Length > 0 AndAlso SegmentQualifier2.Length > 0) Then
                CustomerSegmentationAlreadyExistIssue.Assert(IsCustomerSegmentationAlreadyExist, Me, String.Format("Customer segmentation for segment rule code {0} already exist. ", SegmentRuleCodeString))
            End If
        End Sub

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' A member not yet saved can always be removed. For saved members both checks must
                ' hold to block deletion, and because the org unit flag is checked first, the
                ' orders query runs only for controlled units.
                If Me.ObjectState = BusinessObjectState.AddingState Then
                    Return True
                Else
                    If (IsOrgUnitSegmentControlFlagChecked(SegmentQualifier1, SegmentQualifier2)) Then
                        If (IsOrdersExistSegmentMember()) Then
                            Return False
                        End If
                    End If
                    Return True
                End If
            End Get
        End Property

#Region "Private Methods"
        Private Function IsCustomerSegmentationAlreadyExist() As Boolean
            'This check required when creating the new customer with Org Unit segment control
            If (ParentObject IsNot Nothing) AndAlso
               (TypeOf ParentObject Is CALNENIX.API.CustomerInfo.ICustomer) AndAlso
               ParentObject.ObjectState = BusinessObjectState.AddingState Then
                Return False
            End If

            Dim result As IQueryResult
            ' Counts stored members matching all five keys, and a first-row count above zero means
            ' a duplicate. If the query does not succeed, no Return is reached and the function
            ' yields the Boolean default False.
            Dim countReq As New RowCountRequest("CUS_SEGMENT_MEMBER")
            countReq.Tables.Add("CUS_SEGMENT_MEMBER", "CUS_SEGMENT_MEMBER")
            countReq.QueryParameters.Add("CUS_SEGMENT_MEMBER", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId)
            countReq.QueryParameters.Add("CUS_SEGMENT_MEMBER", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId)
            countReq.QueryParameters.Add("CUS_SEGMENT_MEMBER", "SEGMENT_RULE_CODE", "SEGMENT_RULE_CODE", SegmentRuleCodeString)
            countReq.QueryParameters.Add("CUS_SEGMENT_MEMBER", "SEGMENT_QUALIFIER1", "SEGMENT_QUALIFIER1", SegmentQualifier1)
            countReq.QueryParameters.Add("CUS_SEGMENT_MEMBER", "SEGMENT_QUALIFIER2", "SEGMENT_QUALIFIER2", SegmentQualifier2)

            result = App.Execute(countReq)
            If (result.Success) Then
                If (result.DataSet.Tables(0).Rows.Count > 0 AndAlso result.DataSet.Tables(0).Rows(0)(0) > 0) Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        Private Function IsOrdersExistSegmentMember() As Boolean
            Dim ds As DataSet = Nothing
            Dim selRequest As New DataAccess.SelectRequest
            Dim sbCondition As New StringBuilder
            With sbCondition
                ' The condition joins ORDER_MASTER and ORDER_DETAIL on order number and matches
                ' the customer either as bill-to on the master or as ship-to on the detail. It
                ' then restricts detail lines to the org and org unit held in the two qualifiers.
                .Append(" ( ")
                .AppendLine(" OM.ORDER_NO = OD.ORDER_NO AND  ")
                ' The master customer id goes through Functions.QuoteString, while SubCustomerId
                ' is appended as bare text, so a sub customer of 0 yields BILL_SUB_CUSTOMER_ID=0.
                .Append("((" & " OM.BILL_MASTER_CUSTOMER_ID=" & Functions.QuoteString(MasterCustomerId) & " AND OM.BILL_SUB_CUSTOMER_ID=" & SubCustomerId.ToString & ")")
                .Append(" OR (" & " OD.SHIP_MASTER_CUSTOMER_ID=" & Functions.QuoteString(MasterCustomerId) & " AND OD.SHIP_SUB_CUSTOMER_ID =" & SubCustomerId.ToString & "))")
                .Append(" AND OD.ORG_ID=" & Functions.QuoteString(SegmentQualifier1))
                .Append(" AND OD.ORG_UNIT_ID=" & Functions.QuoteString(SegmentQualifier2))
                .Append(" ) ")
            End With

            With selRequest
                .AddTable("ORDER_MASTER", "OM")
                .AddTable("ORDER_DETAIL", "OD")
                .AddColumn("OD.ORG_ID")
                .AddCondition(sbCondition.ToString)
            End With

            ds = ReturnDataTableQuery(selRequest)

            ' A Nothing dataset, from an error caught in ReturnDataTableQuery, or an empty result
            ' falls through to the default False, so CanDelete then allows deletion.
            If (ds IsNot Nothing AndAlso ds.Tables.Count > 0) Then
                If (ds.Tables(0).Rows.Count > 0) Then
                    Return True
                End If
            End If

        End Function

        Private Function IsOrgUnitSegmentControlFlagChecked(ByVal Organization As String, ByVal OrgUnit As String) As Boolean
            Dim applicationOrganizationUnits As IApplicationOrganizationUnits = Nothing
            Dim applicationOrganizationUnit As IApplicationOrganizationUnit = Nothing

            ' Loads active application organization units matching the organization and unit. Only
            ' the first match's SegmentControlFlag is used, and no match gives False.
            applicationOrganizationUnits = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationOrganizationUnits")
            With applicationOrganizationUnits
                With .Filter
                    .Add("OrganizationId", Organization)
                    .Add("OrganizationUnitId", OrgUnit)
                    .Add("ActiveFlag", "Y")
                End With
                .Fill()
            End With
            If (applicationOrganizationUnits.Count > 0) Then
                applicationOrganizationUnit = applicationOrganizationUnits.Item(0)
                If (applicationOrganizationUnit.SegmentControlFlag) Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function

        Private Function ReturnDataTableQuery(pSelectRequest As DataAccess.SelectRequest) As DataSet
            Dim response As IResultSet = Nothing
            Dim result As DataSet = Nothing
            Try
                ' Any exception from fetching or unpacking is recorded as an SQLValidationIssue on
                ' this member, tagged with the method and type name, and Nothing is returned
                ' instead of rethrowing.
                response = Global.App.GetData(pSelectRequest)
                result = response.Unpack()
            Catch ex As Exception
                ValidationIssues.Add(New SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))
            Finally
                If (pSelectRequest IsNot Nothing) Then
                    pSelectRequest = Nothing
                End If
            End Try
            Return result
        End Function
#End Region

    End Class
End Namespace
