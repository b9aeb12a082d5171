Imports CALNENIX.Interfaces
Imports CALNENIX.Common

Namespace AdvertisingInfo
<Serializable()>
Public Class AdvertisingCommon

    ''' <summary>
    ''' Checks if the option item exists in an option table.
    ''' </summary>
    ''' <param name="TableName">The option table database name.</param>
    ''' <param name="ColumnNameValues">An array list containing the column names and values
    ''' to query the option table.</param>
    ''' <param name="ColumnOperator">An array list containing special column names and operators
    ''' to query the option table.</param>
    ''' <returns>True if the item is in the option table.  False other wise.</returns>
    ''' <remarks></remarks>
    Public Shared Function IsRecordExist(ByVal TableName As String, ByVal ColumnNameValues As Hashtable, Optional ByVal ColumnOperator As Hashtable = Nothing) As Boolean
        ' Starts as True, so a null table name, null column map or failed query all report that
        ' the record exists. Callers cannot tell "found" from "not checked".
        Dim results As Boolean = True
        If TableName IsNot Nothing AndAlso ColumnNameValues IsNot Nothing Then
            Dim query As New SqlObjects.ExistsRequest(TableName)
            With query
                .Tables.Add(TableName)
                Dim ColumnObject As Object
                Dim PersonifyQueryOperator As SqlObjects.QueryOperatorType
                For Each ColumnObject In ColumnNameValues.Keys
                    If ColumnOperator IsNot Nothing AndAlso ColumnOperator(ColumnObject) IsNot Nothing Then
                        PersonifyQueryOperator = CType(ColumnOperator(ColumnObject), SqlObjects.QueryOperatorType)
                    Else
                        ' A key with no entry in ColumnOperator gets the default (zero) member of
                        ' QueryOperatorType.
                        PersonifyQueryOperator = CType(Nothing, SqlObjects.QueryOperatorType)
                    End If
                    ' Each key is used as both the column name and the parameter name, so keys
                    ' must be column-name strings.
                    .QueryParameters.Add(TableName, CType(ColumnObject, String), CType(ColumnObject, String), ColumnNameValues(ColumnObject), ParameterDirection.Input, PersonifyQueryOperator)
                Next
            End With

            Dim queryResult As SqlObjects.IQueryResult = App.Execute(query)
            If queryResult.Success Then
                ' Only the row count of the first result table matters; any row at all means the
                ' record exists.
                results = queryResult.DataSet.Tables(0).Rows.Count > 0
            End If
        End If

        Return results
    End Function

    ''' <summary>
    ''' Checks if a record with the given column value exists in a table.
    ''' </summary>
    ''' <param name="OrgId">The organization identifier</param>
    ''' <param name="OrgUnitId">The organization unit identifier</param>
    ''' <param name="TableName">Advertising Table Name</param>
    ''' <param name="ColumnName">Distinct Column Name</param>
    ''' <param name="Value">The value to look for</param>
    ''' <param name="AddOrgColumns">Flag indicates add or not add org column and value</param>
    ''' <returns>True if can find the record, otherwise - False.</returns>
    ''' <remarks>Use TableName - AMN_MBR, ColumnName - CRM_MASTER_CUSTOMER_ID value - CustomerId can check if an advertising member profile exists</remarks>
    Public Shared Function IsRecordExist(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal TableName As String, ByVal ColumnName As String, ByVal Value As String, Optional ByVal AddOrgColumns As Boolean = False) As Boolean
        ' As in the other overload, a null argument or a failed query leaves this True.
        Dim results As Boolean = True
        If TableName IsNot Nothing AndAlso ColumnName IsNot Nothing AndAlso Value IsNot Nothing Then
            Dim query As New SqlObjects.ExistsRequest(TableName)
            With query
                .Tables.Add(TableName)
                .QueryParameters.Add(TableName, ColumnName, ColumnName, Value)
                ' When AddOrgColumns is set, ORG_ID and ORG_UNIT_ID are added as extra parameters
                ' alongside the main column.
                If AddOrgColumns Then
                    .QueryParameters.Add(TableName, "ORG_ID", "ORG_ID", OrgId)
                    .QueryParameters.Add(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", OrgUnitId)
                End If
            End With
            Dim queryResult As SqlObjects.IQueryResult = App.Execute(query)
            If queryResult.Success Then
                results = queryResult.DataSet.Tables(0).Rows.Count > 0
            End If
        End If

        Return results
    End Function

    Public Shared Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SelectRequest) As DataSet
        Dim requestSet As New DataAccess.RequestSet
        Dim result As IResultSet = App.GetData(pSelectRequest)
        Return result.Unpack
    End Function

    ''' <summary>
    ''' Gets the command for creating relationship.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="oCustomer">The o customer.</param>
    ''' <param name="RelatedMasterCustomerId">The related master customer identifier.</param>
    ''' <param name="RelatedSubCustomerId">The related sub customer identifier.</param>
    ''' <param name="RelationshipType">Type of the relationship.</param>
    '''<param name="RelationshipCode">The Relationship Code</param>
    ''' <param name="ReciprocalCode">The ReciprocalCode</param>
    '''  <param name="BeginDate">The BeginDate</param>
    ''' <returns>The request set.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCommandForCreateRelationship(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal oCustomer As API.CustomerInfo.ICustomer,
                                     ByVal RelatedMasterCustomerId As String, _
                                     ByVal RelatedSubCustomerId As Integer, _
                                     ByVal RelationshipType As String,
                                     ByVal RelationshipCode As String, ByVal ReciprocalCode As String,
                                     Optional ByVal BeginDate As DateTime = Nothing) As IRequestSet
        Dim requestSet As IRequestSet = Nothing
        If oCustomer IsNot Nothing Then
            Dim RelationshipTypeFromCustomer, RelationshipTypeFromRelatedCustomer As API.CustomerInfo.ICustomerRelationship
            ' A DateTime compared with Nothing tests for its default value, 1/1/0001. Passing that
            ' date counts as no date supplied.
            If BeginDate <> Nothing Then
                RelationshipTypeFromCustomer = oCustomer.CreateRelationship(RelatedMasterCustomerId, RelatedSubCustomerId, RelationshipType, RelationshipCode, ReciprocalCode, BeginDate)
            Else
                RelationshipTypeFromCustomer = oCustomer.CreateRelationship(RelatedMasterCustomerId, RelatedSubCustomerId, RelationshipType, RelationshipCode, ReciprocalCode)
            End If

            If RelationshipTypeFromCustomer IsNot Nothing Then
                RelationshipTypeFromCustomer.IsEntryAutoCreated = True
                ' The reverse row is added to this customer's collection but describes the related
                ' customer. Both rows then come out of the single GetCommands call below.
                RelationshipTypeFromRelatedCustomer = oCustomer.Relationships.AddNew
                With RelationshipTypeFromRelatedCustomer
                    .IsEntryAutoCreated = True
                    .MasterCustomerId = RelatedMasterCustomerId
                    .SubCustomerId = RelatedSubCustomerId
                    .RelatedMasterCustomerId = oCustomer.MasterCustomerId
                    .RelatedSubCustomerId = oCustomer.SubCustomerId
                    .RelationshipType = .RelationshipType.List(RelationshipType).ToCodeObject
                    ' Codes are swapped so the reverse row reads from the other side. With
                    ' RelationshipCode "A" and ReciprocalCode "B", this row gets code "B" and
                    ' reciprocal "A".
                    .RelationshipCode = .RelationshipCode.List(ReciprocalCode).ToCodeObject
                    .ReciprocalCode = .ReciprocalCode.List(RelationshipCode).ToCodeObject
                    If BeginDate = Nothing Then
                        ' This uses the server's date with the time removed. The forward row is
                        ' created without a date in this case and is not given this value.
                        .BeginDate = App.ServerDateTime.Date
                    Else
                        .BeginDate = BeginDate
                    End If
                End With
                ' Each row points at the other through ReciprocalId. This must happen after both
                ' rows exist, since each needs the other's id.
                RelationshipTypeFromCustomer.ReciprocalId = RelationshipTypeFromRelatedCustomer.CustomerRelationshipId
                RelationshipTypeFromRelatedCustomer.ReciprocalId = RelationshipTypeFromCustomer.CustomerRelationshipId
                ' Nothing is saved here. The caller runs the returned commands, which cover every
                ' pending change in this customer's Relationships collection.
                requestSet = oCustomer.Relationships.GetCommands
            End If


        End If
        Return requestSet

    End Function

    ''' <summary>
    ''' Gets the command for creating relationship.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="MasterCustId">Customer's MasterCustomerId</param>
    ''' <param name="SubCustId">Customer's SubCustomerId</param>
    ''' <param name="RelatedMasterCustomerId">Related MasterCustomerId</param>
    ''' <param name="RelatedSubCustomerId">Related SubCustomerId</param>
    ''' <param name="RelationshipType">Is a Member of Organization</param>
    ''' <param name="RelationshipCode">The Relationship Code</param>
    ''' <param name="ReciprocalCode">The ReciprocalCode</param>
    ''' <param name="BeginDate">The BeginDate</param>
    ''' <returns>DataAccess.RequestSet.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCommandForCreateRelationship(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal MasterCustId As String, ByVal SubCustId As Integer,
                                    ByVal RelatedMasterCustomerId As String, _
                                    ByVal RelatedSubCustomerId As Integer,
                                    ByVal RelationshipType As String,
                                    ByVal RelationshipCode As String, ByVal ReciprocalCode As String,
                                    Optional ByVal BeginDate As DateTime = Nothing) As IRequestSet

        ' Loads the customer by master and sub id. The sub id is passed as text because the filter
        ' takes string values.
        Dim oCustomerrs As API.CustomerInfo.ICustomers = GetCollection(OrgId, OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers")
        With oCustomerrs
            .Filter.Add("MasterCustomerId", MasterCustId)
            .Filter.Add("SubCustomerId", CType(SubCustId, String))
            .Fill()
        End With
        ' When no customer matches, Nothing is returned and no relationship commands are built.
        If oCustomerrs.Count > 0 Then
            Dim oCustomer As API.CustomerInfo.ICustomer
            oCustomer = oCustomerrs.Item(0)
            Return GetCommandForCreateRelationship(OrgId, OrgUnitId, oCustomer, RelatedMasterCustomerId, RelatedSubCustomerId,
                                     RelationshipType, RelationshipCode, ReciprocalCode, BeginDate)
        Else
            ' Callers must check for Nothing before adding to or running the result.
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Gets command for creating advertising agency customer
    ''' </summary>
    ''' <param name="oCustomer">The o customer.</param>
    ''' <returns>The request set.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCommandForCreateAdvAgencyCustomer( _
                                           ByVal oCustomer As API.CustomerInfo.ICustomer _
                                           ) As IRequestSet
        Dim requestSet As IRequestSet = Nothing
        Dim oUpdateRequest As DataAccess.UpdateRequest = Nothing

        ' A null customer yields Nothing rather than an empty request set.
        If oCustomer IsNot Nothing Then
            Dim oTargetOrganizations As API.AdvertisingInfo.IAdvertisingAgencyCustomers = CType(oCustomer.Children("AdvertisingAgencyCustomer"), API.AdvertisingInfo.IAdvertisingAgencyCustomers)
            Dim targetOrganization As API.AdvertisingInfo.IAdvertisingAgencyCustomer
            targetOrganization = oTargetOrganizations.AddNew
            ' The agency status date keeps the full server time, not just the date.
            targetOrganization.AgencyStatusDate = App.ServerDateTime
            requestSet = oTargetOrganizations.GetCommands
            oUpdateRequest = New DataAccess.UpdateRequest
            With oUpdateRequest
                .TableName = "Customer"
                .AddColumn("ADVERTISING_AGENCY_FLAG", Functions.QuoteString("Y"))
                ' Single quotes are doubled because the id is embedded in a SQL literal. For
                ' example, AB'C becomes 'AB''C'.
                .AddCondition(String.Format("MASTER_CUSTOMER_ID='{0}'", Replace(oCustomer.MasterCustomerId, "'", "''")))
                ' SUB_CUSTOMER_ID is numeric, so it is written without quotes.
                .AddCondition(String.Format("SUB_CUSTOMER_ID={0}", oCustomer.SubCustomerId.ToString))
            End With
            ' The flag update goes into the same request set as the new child row, so both are
            ' carried out together.
            requestSet.Add(oUpdateRequest)
        End If

        Return requestSet
    End Function

    ''' <summary>
    ''' Gets command for creating advertising customer
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="MasterCustId">The customer's MasterCustomerId</param>
    ''' <param name="SubCustId">The customer's SubCustomerId</param>
    ''' <returns>DataAccess.RequestSet.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCommandForCreateAdvCustomer( _
                                           ByVal OrgId As String, ByVal OrgUnitId As String, ByVal MasterCustId As String, ByVal SubCustId As Integer
                                           ) As IRequestSet
        ' This overload only adds the advertising customer row. Unlike the ICustomer overload, it
        ' does not set ADVERTISER_FLAG on the Customer table.
        Dim oAdvCustomerrs As API.AdvertisingInfo.IAdvertisingCustomers = GetCollection(OrgId, OrgUnitId, CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "AdvertisingCustomers")
        Dim oAdvCustomer As API.AdvertisingInfo.IAdvertisingCustomer = oAdvCustomerrs.AddNew
        With oAdvCustomer
            .MasterCustomerId = MasterCustId
            .SubCustomerId = SubCustId
        End With
        ' The ids are assigned directly, with no check for an existing advertising record. Use
        ' IsRecordExist first to avoid a duplicate.
        Dim requestSet As IRequestSet = oAdvCustomerrs.GetCommands
        Return requestSet
    End Function

    ''' <summary>
    ''' Gets command for creating advertising customer
    ''' </summary>
    ''' <param name="oCustomer">The o customer.</param>
    ''' <returns>The request set.</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCommandForCreateAdvCustomer( _
                                           ByVal oCustomer As API.CustomerInfo.ICustomer _
                                           ) As IRequestSet
        Dim requestSet As IRequestSet = Nothing
        Dim oUpdateRequest As DataAccess.UpdateRequest = Nothing

        If oCustomer IsNot Nothing Then
            Dim oTargetOrganizations As API.AdvertisingInfo.IAdvertisingCustomers = CType(oCustomer.Children("AdvertisingCustomer"), API.AdvertisingInfo.IAdvertisingCustomers)
            ' The new child row is added with no values set here.
            oTargetOrganizations.AddNew()
            requestSet = oTargetOrganizations.GetCommands
            oUpdateRequest = New DataAccess.UpdateRequest
            With oUpdateRequest
                .TableName = "Customer"
                .AddColumn("ADVERTISER_FLAG", Functions.QuoteString("Y"))
                .AddCondition(String.Format("MASTER_CUSTOMER_ID='{0}'", Replace(oCustomer.MasterCustomerId, "'", "''")))
                .AddCondition(String.Format("SUB_CUSTOMER_ID={0}", oCustomer.SubCustomerId.ToString))
            End With
            ' ADVERTISER_FLAG is set in the same request set as the new advertising row, so the
            ' row and the flag go together.
            requestSet.Add(oUpdateRequest)
        End If

        Return requestSet
    End Function


End Class

End Namespace
