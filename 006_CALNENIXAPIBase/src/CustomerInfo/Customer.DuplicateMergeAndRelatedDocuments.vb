' Extends the generated customer object with duplicate-customer merging, relationship and
' related-document upkeep, credit-card-of-record setup and volunteer record toggling. A merge runs
' one stored procedure with this customer as the retained record and turns a failed run into a
' validation issue. On success it reads the duplicate's file rows through a table function, cleans
' the award attachment rows and hands them to the file-merge routine, and
' MergeCustomerMakeNewAddressPrimary wraps that path to re-select the duplicate's primary address
' afterwards. Related-document deletions are queued in the shared fileNameToDelete and
' fileDocTypeToDelete arrays by DeleteRelatedDocument, and the files are removed from storage only
' when DeleteServerSideRelatedDocument runs later.
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Text
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.Server.BusinessMessages
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports System.Collections.Specialized
Imports System.Data
Imports System.Web.UI.WebControls
Imports System.Collections.Generic
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Base.CreditCardInfo

Namespace CustomerInfo
Partial Public Class Customer
    Inherits CALNENIX.API.Generated.CustomerInfo.Customer

#Region " Customer records for Dup Merge "
    ''' <summary>
    ''' Merges the given duplicate into this customer, which is always the retained side. It returns
    ''' False with a validation issue added when the procedure fails, and True otherwise, whether or
    ''' not any file rows needed moving.
    ''' </summary>
    Public Overrides Function MergeDuplicateCustomer(DuplicateMasterCustomerId As String, DuplicateSubCustomerId As Integer, DuplicateCustomerName As String, CalledFrom As String) As Boolean

        Dim i As Integer
        Dim dt As DataTable = Nothing
        Dim vObjRequest As CALNENIX.SqlObjects.IQueryRequest
        Dim objResult As CALNENIX.SqlObjects.IQueryResult
        Dim vObjStoredProcedureRequest As CALNENIX.SqlObjects.IStoredProcedureRequest
        Dim MessageInString As System.Text.StringBuilder
        Dim log_path As String = String.Empty
        ' The retained customer's ids and LastFirstName come from this object; the duplicate's ids
        ' and name come from the arguments.
        vObjStoredProcedureRequest = New CALNENIX.SqlObjects.StoredProcedureRequest("cus595_UpdateDupCustomer_sp")

        With vObjStoredProcedureRequest.InvocationParameters
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_Called_From", CalledFrom, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_RetainedMastCus", MasterCustomerId, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_RetainedSubCus", SubCustomerId, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_DuplMastCus", DuplicateMasterCustomerId, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_DuplSubCus", DuplicateSubCustomerId, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_RetainedCusName", LastFirstName, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_DuplCusName", DuplicateCustomerName, ParameterDirection.Input))
            ' The group, record-count and job parameters are always sent as 0, so each call is a
            ' single stand-alone merge.
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_GroupId", 0, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_TotalRecords", 0, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_CurrentRecord", 0, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_TrsJobID", 0, ParameterDirection.Input))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("op_ErrorNo", "", ParameterDirection.Output))
            .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))
        End With
        vObjRequest = New CALNENIX.SqlObjects.QueryRequest(vObjStoredProcedureRequest, Nothing)
        ' Success is judged only from objResult.Success; the op_ErrorNo and op_ErrorMessage output
        ' values are not read back here.
        objResult = App.Execute(vObjRequest)

        If objResult.Success = False Then
            MessageInString = New System.Text.StringBuilder()
            ' Joins every validation message, one per line, so the key-violation text can be
            ' searched as a single string.
            For i = 0 To objResult.ValidationMessages.Count - 1 Step 1
                MessageInString.Append(objResult.ValidationMessages(i))
                MessageInString.Append(System.Environment.NewLine)
            Next


            Dim errorMessage As String = MessageInString.ToString()

            ' The table name sits between "'dbo." and the last "'.". For text like "... duplicate
            ' key in object 'dbo.CUS_X'." startIndex points at the quote, startIndex + 5 skips the
            ' five characters "'dbo.", and the substring yields CUS_X.
            Dim startIndex As Integer = MessageInString.ToString().IndexOf("'dbo.")
            Dim endIndex As Integer = MessageInString.ToString().LastIndexOf("'.")


            ' The message is rewritten only when both markers are found in order, the text
            ' contains "duplicate", and it names a UNIQUE KEY or PRIMARY KEY; otherwise the raw
            ' joined text stays in errorMessage.
            If (startIndex > -1 AndAlso endIndex > -1 AndAlso endIndex > startIndex + 5 AndAlso MessageInString.ToString().IndexOf("duplicate") > 0) Then
                If (MessageInString.ToString().IndexOf("UNIQUE KEY") > 0 OrElse MessageInString.ToString().IndexOf("PRIMARY KEY") > 0) Then
                    errorMessage = "Duplicate Key Error Occurred While Updating " & (MessageInString.ToString().Substring(startIndex + 5, endIndex - (startIndex + 5)))
                End If
            End If

            If errorMessage.IndexOf("Duplicate Key Error Occurred While Updating ") > -1 Then

                Dim length As Integer = "Duplicate Key Error Occurred While Updating ".Length
                ' The prefix is 44 characters long, so Substring(43) keeps its trailing space and
                ' gives " CUS_X". That space is what separates the words in "table{0}" when the
                ' message is formatted.
                Dim tableName As String = errorMessage.Substring(length - 1)

                If tableName.Length > 0 Then
                    Dim message As StringBuilder = New StringBuilder()
                    ' {0} is filled from the single argument, tableName, passed to the issue
                    ' below.
                    message.Append("Duplicate records are found for table{0}. Please follow the steps mentioned below.")
                    message.Append(System.Environment.NewLine)
                    message.Append("Step 1: Records exists for Retained customer and Merged customer. Verify the records.")
                    message.Append(System.Environment.NewLine)
                    message.Append("Step 2: Go to the duplicate customer setup. Update the 'Merge Fail' Columns in 'Tables to be Merged Tab' to 'DELETE'. Re-run the Dup Merge.")
                    message.Append(System.Environment.NewLine)
                    message.Append("Step 3: Restore the 'Merge Fail' Column to 'MERGE' for future processing.")

                    Me.ValidationIssues.Add(New StoredProcedureExecutionError(Me, "cus595_UpdateDupCustomer_sp", Nothing, message.ToString(), "Duplicate Customer not merged.", {tableName}))
                Else
                    ' Falls back to the generic merge failure, with arguments {0}-{1} for the
                    ' retained customer and {2}-{3} for the duplicate.
                    Me.ValidationIssues.Add(New StoredProcedureExecutionError(Me, "cus595_UpdateDupCustomer_sp", Nothing, "Unable to Merge Customer {0}-{1} to {2}-{3} Successfully.", "Unable to Merge Customers Successfully", {MasterCustomerId, SubCustomerId.ToString, DuplicateMasterCustomerId, DuplicateSubCustomerId.ToString}))

                End If

            Else
                ' For any error that is not a key violation, {4} carries the full joined procedure
                ' text so the user sees the original cause.
                Dim message As StringBuilder = New StringBuilder()
                message.Append("Unable to Merge Customer {0}-{1} to {2}-{3} Successfully.")
                message.Append(System.Environment.NewLine)
                message.Append("Error : {4}")
                message.Append(System.Environment.NewLine)
                message.Append(" ")
                message.Append(System.Environment.NewLine)

                Me.ValidationIssues.Add(New StoredProcedureExecutionError(Me, "cus595_UpdateDupCustomer_sp", Nothing, message.ToString(), "Unable to Merge Customers Successfully", {MasterCustomerId, SubCustomerId.ToString, DuplicateMasterCustomerId, DuplicateSubCustomerId.ToString, errorMessage}))

            End If

            Return False
        Else

            If objResult.Success Then

                ' Runs only after the procedure succeeds, because the table function pairs the
                ' duplicate's ids with this customer's ids.
                dt = GetDuplicateCustomerRecordsToTransfer(DuplicateMasterCustomerId, DuplicateSubCustomerId)
                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then

                        ' Must run before MergeResources: it rewrites the folder columns and drops
                        ' three columns from dt in place.
                        RemoveSpecialCharacter(dt)
                        ' log_path is passed as an empty string.
                        dt = ThirdPartyInterfaces.FileOperation.MergeResources(dt, log_path)
                    End If
                End If

            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rewrites award nominee attachment rows so their ids and names pass through
    ''' AwardCommon.RemoveSpecialCharacters, then builds both folder names from the cleaned values.
    ''' Rows with any other UPLOAD_ROOT are left as they are.
    ''' </summary>
    Private Sub RemoveSpecialCharacter(odt As DataTable)

        For vCount As Integer = 0 To odt.Rows.Count - 1

            ' The comparison ignores case because UPLOAD_ROOT is lower-cased first.
            If odt.Rows(vCount)("UPLOAD_ROOT").ToString().ToLower() = "awardnomineeattachments" Then
                odt.Rows(vCount)("AWARD_CODE") = Base.AwardInfo.AwardCommon.RemoveSpecialCharacters(odt.Rows(vCount)("AWARD_CODE"))
                odt.Rows(vCount)("DUPLICATE_MASTER_CUSTOMER_ID") = Base.AwardInfo.AwardCommon.RemoveSpecialCharacters(odt.Rows(vCount)("DUPLICATE_MASTER_CUSTOMER_ID"))
                odt.Rows(vCount)("DUPCUS_LAST_FIRST_NAME") = Base.AwardInfo.AwardCommon.RemoveSpecialCharacters(odt.Rows(vCount)("DUPCUS_LAST_FIRST_NAME"))
                odt.Rows(vCount)("RETCUS_LAST_FIRST_NAME") = Base.AwardInfo.AwardCommon.RemoveSpecialCharacters(odt.Rows(vCount)("RETCUS_LAST_FIRST_NAME"))
                odt.Rows(vCount)("RETAINED_MASTER_CUSTOMER_ID") = Base.AwardInfo.AwardCommon.RemoveSpecialCharacters(odt.Rows(vCount)("RETAINED_MASTER_CUSTOMER_ID"))
                ' Folder names are AWARD_CODE_ID_NAME; for example, award "A1", id "000123" and
                ' name "SMITHJOHN" give "A1_000123_SMITHJOHN". The cleaned id columns also stay
                ' changed in the table that is handed on.
                odt.Rows(vCount)("DUPLICATE_CUSTOMER_FOLDER") = odt.Rows(vCount)("AWARD_CODE") + "_" + odt.Rows(vCount)("DUPLICATE_MASTER_CUSTOMER_ID") + "_" + odt.Rows(vCount)("DUPCUS_LAST_FIRST_NAME")
                odt.Rows(vCount)("RETAIN_CUSTOMER_FOLDER") = odt.Rows(vCount)("AWARD_CODE") + "_" + odt.Rows(vCount)("RETAINED_MASTER_CUSTOMER_ID") + "_" + odt.Rows(vCount)("RETCUS_LAST_FIRST_NAME")
            End If
        Next


        ' The helper columns are dropped for every row after all folder names are built.
        ' DataColumnCollection.Remove throws ArgumentException if any of these columns is missing
        ' from the result set.
        odt.Columns.Remove("AWARD_CODE")
        odt.Columns.Remove("DUPCUS_LAST_FIRST_NAME")
        odt.Columns.Remove("RETCUS_LAST_FIRST_NAME")


    End Sub

    ''' <summary>
    ''' Returns the file rows linking the given duplicate to this customer, or Nothing when the
    ''' query gives no table or no rows.
    ''' </summary>
    Public Function GetDuplicateCustomerRecordsToTransfer(DuplicateMasterCustomerId As String, DuplicateSubCustomerId As Integer) As DataTable


        ' The master ids are quoted text and the sub ids are bare integers, matching the {0}-{3}
        ' order of String.Format below.
        Dim lp As String = "SELECT * FROM DBO.UDF_GETCUS595_FILES_DATA() WHERE DUPLICATE_MASTER_CUSTOMER_ID = '{0}' And DUPLICATE_SUB_CUSTOMER_ID = {1} AND RETAINED_MASTER_CUSTOMER_ID = '{2}' AND RETAINED_SUB_CUSTOMER_ID = {3}"
        Dim rs As RequestSet = New RequestSet()
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Try
            ' A Nothing master id becomes an empty string, and single quotes are doubled, so
            ' "O'NEIL" is sent as 'O''NEIL' inside the literal.
            lp = String.Format(lp, If(DuplicateMasterCustomerId, "").Replace("'", "''"), DuplicateSubCustomerId, If(MasterCustomerId, "").Replace("'", "''"), SubCustomerId)
            Dim rq As SimpleRequest = New SimpleRequest("CUS595_FILES", lp, Nothing)

            ' Marks the request as a table-valued function call, which the data layer needs for
            ' this SELECT.
            rq.IsUdfRequest = True
            rs.Add(rq)

            ' No table or no rows return Nothing. Any exception is passed on to the caller, so an
            ' error is not mistaken for an empty result.
            ds = [Global].GetDataSet(rs)


            ' Only the first table is used, and only when it has at least one row.
            If ds IsNot Nothing Then
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        dt = ds.Tables(0)
                    End If
                End If

            End If
        Catch ex As Exception
            ' Rethrows with the original stack so callers see the real failure.
            Throw
        Finally

        End Try


        Return dt

    End Function

    ''' <summary>
    ''' Merges the duplicate and then makes the address that was the duplicate's primary address the
    ''' primary address of this customer. It returns True only when that address is found after the
    ''' merge and the save raises no validation responses.
    ''' </summary>
    Public Overrides Function MergeCustomerMakeNewAddressPrimary(DuplicateMasterCustomerId As String, DuplicateSubCustomerId As Integer, DuplicateCustomerName As String, CalledFrom As String) As Boolean

        Dim result As Boolean = False
        Dim iCustoreAdderessID As Long
        Dim vIcustomers As CALNENIX.API.CustomerInfo.ICustomers
        vIcustomers = GetCollection(Enumerations.NamespaceEnum.CustomerInfo, "Customers")
        ' Loads the duplicate before the merge, while its primary address still belongs to it.
        vIcustomers.Fill(DuplicateMasterCustomerId, DuplicateSubCustomerId)

        If Not (vIcustomers Is Nothing) Then

            ' The address id is taken only when exactly one customer matches; otherwise it stays
            ' 0.
            If vIcustomers.Count = 1 Then

                If Not (vIcustomers(0).PrimaryAddress Is Nothing) Then
                    iCustoreAdderessID = vIcustomers(0).PrimaryAddress.CustomerAddressId

                End If

            End If

        End If
        If MergeDuplicateCustomer(DuplicateMasterCustomerId, DuplicateSubCustomerId, DuplicateCustomerName, CalledFrom) Then
            ' Reloads this customer's addresses so that rows moved by the procedure are visible to
            ' FindObject.
            AddressDetails.Fill(True, True, False)
            'get Customer address detail based on CustomerAddressId
            Dim customerAddress As CALNENIX.API.CustomerInfo.ICustomerAddressDetail = CType(AddressDetails.FindObject("CustomerAddressId", iCustoreAdderessID), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            ' When the id is 0 or the address did not arrive, nothing is saved and the result
            ' stays False even though the merge itself succeeded.
            If (Not (customerAddress) Is Nothing) Then

                customerAddress.MakeAddressPrimary()
                Container.Save()
                ' Container.Save persists the whole object graph; any issue response makes the
                ' call report failure.
                result = (Container.ValidationIssueResponses.Count = 0)
            End If
        End If
        Return result
    End Function

#End Region

    'GS-3929 - Change for retrieving related subscription to merge the address when dup cust is merged.
    Public Overrides Sub GetSubscriptionFulfillmentIssuesForSubID(OrderNumber As String, SubIssueFulfillmentId As Long)
        ' Narrows the fulfillment issues to one order and one issue-fulfillment id, then loads
        ' them. The filter values are passed as strings.
        Try

            With SubscriptionIssuesFulfillment

                .Filter.Add("OrderNumber", OrderNumber)
                .Filter.Add("SubIssueFulfillmentId", CStr(SubIssueFulfillmentId))
                .Fill(True, True, False)
            End With
        Finally

        End Try
    End Sub
    'EventOrder - Sub Fulfillment added to Order ship tab
    Public Overrides Sub GetSubscriptionFulfillmentOrder(OrderNumber As String)
        ' Loads orders for the given order number into whichever collection the
        ' SubscriptionFulfillmentOrder property resolves to.
        With SubscriptionFulfillmentOrder

            .Filter.Add("OrderNumber", OrderNumber)
            .Fill(True, True, False)
        End With
    End Sub
    ''' <summary>
    ''' Until a collection has been assigned, reads fall back to ShipToOrders, so filters and fills
    ''' done through this property go to that collection.
    ''' </summary>
    Public Overrides Property SubscriptionFulfillmentOrder() As CALNENIX.API.OrderInfo.IOrderMasters
        Get
            If MyBase.SubscriptionFulfillmentOrder Is Nothing Then
                Return MyBase.ShipToOrders
            Else
                Return MyBase.SubscriptionFulfillmentOrder
            End If

        End Get
        Set(value As CALNENIX.API.OrderInfo.IOrderMasters)
            MyBase.SubscriptionFulfillmentOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Adds one manual relationship to this customer. It returns Nothing and records at most one
    ''' CreateRelationshipIssue per customer when any required code or id is empty. All string
    ''' arguments must be non-Nothing, since their Length is read directly.
    ''' </summary>
    Public Overrides Function CreateRelationship(ByVal RelatedMasterCustomerId As String, ByVal RelatedSubCustomerId As Integer, ByVal RelationshipType As String, ByVal RelationshipCode As String, ByVal ReciprocalCode As String, Optional ByVal BeginDate As Date = Nothing, Optional ByVal IsNewCustomer As Boolean = False) As CALNENIX.API.CustomerInfo.ICustomerRelationship
        Dim returnValue As CALNENIX.API.CustomerInfo.ICustomerRelationship = Nothing
        If RelatedMasterCustomerId.Length <= 0 OrElse RelationshipType.Length <= 0 OrElse RelationshipCode.Length <= 0 OrElse ReciprocalCode.Length <= 0 Then
            Dim key As String = CreateRelationshipIssue.GetKey(Me)
            ' The issue key is derived from this customer, so repeated failed calls do not stack
            ' duplicate issues.
            If Not Me.ValidationIssues.Contains(key) Then
                Me.ValidationIssues.Add(New CreateRelationshipIssue(Me, key, Me.LabelName))
            End If
        Else
            returnValue = Me.Relationships.AddNew()
            With returnValue
                .IsEntryAutoCreated = False 'If relationship created manually, prevent the system from deleting it.
                .RelatedMasterCustomerId = RelatedMasterCustomerId
                .RelatedSubCustomerId = RelatedSubCustomerId

                ' Each plain code is turned into a code object through the property's own code
                ' list before it is assigned.
                .RelationshipType = .RelationshipType.List(RelationshipType).ToCodeObject
                .RelationshipCode = .RelationshipCode.List(RelationshipCode).ToCodeObject
                .ReciprocalCode = .ReciprocalCode.List(ReciprocalCode).ToCodeObject

                ' Only a new customer with the exact, case-sensitive type "Employment" gets the
                ' primary-employer flag.
                If IsNewCustomer AndAlso RelationshipType = "Employment" Then
                    .PrimaryEmployerFlag = True
                End If
                ' An omitted BeginDate arrives as the default Date value and is replaced with the
                ' server's current date.
                If BeginDate = Nothing Then
                    .BeginDate = App.ServerDateTime.Date
                Else
                    .BeginDate = BeginDate
                End If

            End With
        End If
        Return returnValue 'if failed, return Nothing
    End Function

    'GS-5295 | Added Code to create FamilyRelatioship
    Public Overrides Function CreateFamilyRelationship(ByVal FamilyMasterCustomerId As String, ByVal FamilySubCustomerId As Integer, ByVal MemberIds As String) As Boolean
        ' MemberIds holds comma-separated "master|sub" pairs; for example, "000123|0,000456|1"
        ' creates two Family relationships. Empty entries, such as one left by a trailing comma,
        ' are skipped.
        If Not String.IsNullOrEmpty(FamilyMasterCustomerId) AndAlso Not String.IsNullOrEmpty(FamilySubCustomerId.ToString()) AndAlso Not String.IsNullOrEmpty(MemberIds) Then
            Dim FamilyMembers() As String = Split(MemberIds, ",")
            Dim RelatedCustomerMasterId As String
            Dim RelatedCustomerSubId As Integer

            Dim substring As String = ""
            Dim RelatedCustomer() As String
            For Each substring In FamilyMembers
                If substring <> "" Then
                    RelatedCustomer = Split(substring, "|")
                    RelatedCustomerMasterId = RelatedCustomer(0)
                    ' The sub id text is converted implicitly to Integer, so a non-numeric value
                    ' raises InvalidCastException, and an entry without "|" fails on the index.
                    RelatedCustomerSubId = RelatedCustomer(1)

                    ' Every member gets type "Family", code "Family", reciprocal "Family Member"
                    ' and today's server date, and is not treated as a new customer.
                    CreateRelationship(RelatedCustomerMasterId, RelatedCustomerSubId, "Family", "Family", "Family Member", App.ServerDateTime.Date, False)
                End If
            Next

            ' Returns True once the list has been walked, even if some CreateRelationship calls
            ' returned Nothing.
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Produces the one-up label report for this customer's primary address in the current
    ''' organization and unit, so PrimaryAddress must be set.
    ''' </summary>
    Public Overrides Function PrintCustomerLabel() As String
        Dim collExtendParameters As NameValueCollection = New NameValueCollection
        With collExtendParameters
            .Add("MASTER_CUSTOMER_ID", MasterCustomerId)
            .Add("SUB_CUSTOMER_ID", SubCustomerId)
            ' The numeric ids are converted to strings as they are added to the
            ' NameValueCollection.
            .Add("CUS_ADDRESS_ID", PrimaryAddress.CustomerAddressId)
            .Add("ADDRESS_TYPE_CODE", PrimaryAddress.AddressTypeCodeString)
        End With

        Return ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, "cus500_1up", collExtendParameters, False, "", "", "", "", "", Nothing)
    End Function
    ''' <summary>
    ''' Returns the document that matches both code and description, or adds a new one dated today.
    ''' Either way the document is marked as needing a file upload.
    ''' </summary>
    Public Overrides Function CreateRelatedDocument(ByVal DocumentCode As String, ByVal DocumentPath As String, ByVal DocumentName As String) As CALNENIX.API.CustomerInfo.ICustomerRelatedDocument
        Dim pSearchTerms As ListDictionary = New ListDictionary
        Dim relatedDocument As CALNENIX.API.CustomerInfo.ICustomerRelatedDocument = Nothing
        pSearchTerms.Add("RelatedDocumentCode", DocumentCode)
        pSearchTerms.Add("RelatedDocumentDescription", DocumentName)
        ' Matching uses the code and description together, so the same name under another code
        ' creates a new entry.
        relatedDocument = CType(RelatedDocuments.FindObject(pSearchTerms), CALNENIX.API.CustomerInfo.ICustomerRelatedDocument)
        If relatedDocument Is Nothing Then
            relatedDocument = RelatedDocuments.AddNew()
            With relatedDocument
                .RelatedDocumentCode = .RelatedDocumentCode.List(DocumentCode).ToCodeObject
                .RelatedDocumentDate = App.ServerDateTime.Date
                .RelatedDocumentYear = App.ServerDateTime.Date.Year
                .RelatedDocumentPath = DocumentPath
                .RelatedDocumentDescription = DocumentName
            End With
        End If
        ' Set on found documents too; their stored path is not replaced by DocumentPath.
        relatedDocument.IsFileUploadRequired = True

        Return relatedDocument
    End Function
    ''' <summary>
    ''' Removes the document from the collection and returns True when its id is found. The stored
    ''' file is only queued here; DeleteServerSideRelatedDocument removes it later.
    ''' </summary>
    Public Overrides Function DeleteRelatedDocument(ByVal CustomerRelatedDocId As Long) As Boolean
        Dim relatedDocument As CALNENIX.API.CustomerInfo.ICustomerRelatedDocument = Nothing
        Dim retVal As Boolean = False
        relatedDocument = CType(RelatedDocuments.FindObject("CustomerRelatedDocumentId", CustomerRelatedDocId), CALNENIX.API.CustomerInfo.ICustomerRelatedDocument)
        If relatedDocument IsNot Nothing Then
            ' Files are queued only for a customer already loaded for editing, since a customer in
            ' a new state has nothing stored on the server yet.
            If ObjectState = BusinessObjectState.Edit OrElse ObjectState = BusinessObjectState.Modified Then
                Dim nextAvailableIndex As Integer
                nextAvailableIndex = GetNextAvailableIndex()
                ' Name and type share one index, so the two arrays stay paired slot by slot.
                fileNameToDelete(nextAvailableIndex) = relatedDocument.RelatedDocumentDescription
                fileDocTypeToDelete(nextAvailableIndex) = relatedDocument.RelatedDocumentCodeString
                _IsRelatedDocumentDeleteRequired = True
            End If
            RelatedDocuments.Remove(relatedDocument)
            retVal = True
        End If
        Return retVal
    End Function
    ''' <summary>
    ''' Removes every queued file from server storage and empties its slot. It returns True if at
    ''' least one slot held a file name, regardless of the status each delete returns.
    ''' </summary>
    Public Overrides Function DeleteServerSideRelatedDocument() As Boolean

        Dim result As Boolean = False
        If Not IsArrayEmpty() Then
            ' The bound is inclusive: the arrays hold maxLengthForRelatedDocs + 1 slots.
            For intDocNameCtr As Integer = 0 To maxLengthForRelatedDocs
                Dim strStatus As String
                If fileNameToDelete(intDocNameCtr) <> String.Empty Then
                    strStatus = String.Empty
                    ' Committee minutes are stored under their own resource type. Both types use
                    ' the folder key "MASTER-SUB", for example "000123-0".
                    If (fileDocTypeToDelete(intDocNameCtr) = "COMMITTEEMINUTES") Then
                        strStatus = CALNENIX.ThirdPartyInterfaces.FileOperation.DeleteFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.CustomerCommitteeMinutes, fileNameToDelete(intDocNameCtr), MasterCustomerId & "-" & SubCustomerId)

                    Else
                        strStatus = CALNENIX.ThirdPartyInterfaces.FileOperation.DeleteFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.CustomerRelatedDocument, fileNameToDelete(intDocNameCtr), MasterCustomerId & "-" & SubCustomerId)

                    End If
                    ' Slots are cleared even when the delete reports a problem, so a file is
                    ' attempted only once. _IsRelatedDocumentDeleteRequired is left unchanged
                    ' here.
                    fileNameToDelete(intDocNameCtr) = String.Empty
                    fileDocTypeToDelete(intDocNameCtr) = String.Empty
                    result = True
                End If
            Next
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns the first free slot in the delete queue, growing both arrays by one when every slot
    ''' is in use.
    ''' </summary>
    Private Function GetNextAvailableIndex() As Integer
        Dim result As Integer = -1
        For intDocNameCtr As Integer = 0 To maxLengthForRelatedDocs
            ' With the VB string "=" operator, a slot holding Nothing also counts as String.Empty,
            ' so slots never written to are free.
            If fileNameToDelete(intDocNameCtr) = String.Empty Then
                result = intDocNameCtr
                Exit For
            End If
        Next
        ' For example, with maxLengthForRelatedDocs at 4 and slots 0-4 full, both arrays are
        ' resized to upper bound 5, slot 5 is returned, and the bound becomes 5.
        If result = -1 Then
            ReDim Preserve fileNameToDelete(maxLengthForRelatedDocs + 1)
            ReDim Preserve fileDocTypeToDelete(maxLengthForRelatedDocs + 1)
            result = maxLengthForRelatedDocs + 1
            maxLengthForRelatedDocs = maxLengthForRelatedDocs + 1
        End If
        Return result
    End Function

    ''' <summary>
    ''' True when no slot in the delete queue holds a file name.
    ''' </summary>
    Private Function IsArrayEmpty() As Boolean
        Dim result As Boolean = True
        For intDocNameCtr As Integer = 0 To maxLengthForRelatedDocs
            If (fileNameToDelete(intDocNameCtr) <> String.Empty) Then
                result = False
                Exit For
            End If
        Next
        IsArrayEmpty = result
    End Function
    ''' <summary>
    ''' Set by DeleteRelatedDocument when a file has been queued; callers read it to decide whether
    ''' server deletion is needed.
    ''' </summary>
    Public Overrides Property IsRelatedDocumentDeleteRequired() As Boolean
        Get
            Return _IsRelatedDocumentDeleteRequired
        End Get
        Set(ByVal value As Boolean)
            _IsRelatedDocumentDeleteRequired = value
        End Set
    End Property
#Region "CUS520_1"
    ''' <summary>
    ''' Updates the card of record that matches the current organization and unit, the receipt type
    ''' and the masked number, or adds a new one for them. The caller must save the result.
    ''' </summary>
    Public Overrides Function CreateCreditCardOfRecord(ByVal ReceiptTypeCode As String, ByVal CreditCardNumber As String, ByVal ExpirationDate As DateTime, ByVal Name As String, Optional ByVal Address1 As String = Nothing, Optional ByVal City As String = Nothing, Optional ByVal State As String = Nothing, Optional ByVal PostalCode As String = Nothing, Optional ByVal CountryCode As String = Nothing, Optional ByVal StartDate As DateTime = Nothing, Optional ByVal IssuerNumber As Integer = 0) As CALNENIX.API.CustomerInfo.ICustomerCreditCard

        Dim creditCard As CALNENIX.API.CustomerInfo.ICustomerCreditCard = Nothing
        Dim isRecordFound As Boolean = False
        For Each creditCard In CreditCards
            With creditCard
                ' The incoming number is masked before comparing, because CCReference holds the
                ' masked form.
                If .OrganizationId = Me.BusinessContext.OrgId AndAlso _
                    .OrganizationUnitId = Me.BusinessContext.OrgUnitId AndAlso _
                    .ReceiptTypeCodeString = ReceiptTypeCode AndAlso _
                    .CCReference = CALNENIX.Common.Functions.GetMaskedCreditCardNo(CreditCardNumber) Then
                    isRecordFound = True
                    Exit For
                End If
            End With
        Next
        ' Only new cards get their organization ids set; a matched card keeps its own.
        If Not isRecordFound Then
            creditCard = CreditCards.AddNew
            creditCard.OrganizationId = Me.BusinessContext.OrgId
            creditCard.OrganizationUnitId = Me.BusinessContext.OrgUnitId
        End If
        With creditCard
            ' ReceiptTypeCode is read-only on update, so the lock is lifted just long enough to
            ' set it and is then restored.
            .Schema("ReceiptTypeCode").IsReadOnly.OnUpdate = False
            .ReceiptTypeCode = .ReceiptTypeCode.List(ReceiptTypeCode).ToCodeObject
            .Schema("ReceiptTypeCode").IsReadOnly.OnUpdate = True
            .CCReferenceDecrypted = CreditCardNumber
            .CCExpirationDate = ExpirationDate
            .CCName = Name
            ' Optional address parts are written only when supplied, so a matched card keeps its
            ' existing values for omitted ones.
            If Address1 IsNot Nothing Then .CCAddress1 = Address1
            If City IsNot Nothing Then .CCCity = City
            If State IsNot Nothing Then .CCState = State
            If PostalCode IsNot Nothing Then .CCPostalCode = PostalCode
            If CountryCode IsNot Nothing Then .CCCountryCode = CountryCode
            ' Start date and issuer number are always overwritten; omitted values become the
            ' default Date and 0.
            .CCStartDate = StartDate
            .CCIssuerNumber = IssuerNumber
            'Default profile id for newly entered credit card
            If Not (.CustomerCreditCardProfiles Is Nothing) Then
                ' A single profile is adopted directly, more than one triggers
                ' CreateCustomerProfile, and none leaves the profile id as it is.
                If .CustomerCreditCardProfiles.Count = 1 Then
                    .CustomerCreditCardProfileId = .CustomerCreditCardProfiles.Item(0).CustomerCreditCardProfileId
                ElseIf .CustomerCreditCardProfiles.Count > 1 Then
                    .CreateCustomerProfile()
                End If
            End If

        End With

        Return creditCard
    End Function

    ''' <summary>
    ''' Removes the volunteer record only when the flag is set and no service history exists, then
    ''' clears the flag and returns True.
    ''' </summary>
    Public Overrides Function DeleteVolunteerRecord() As Boolean


        If VolunteerFlag Then
            ' The history check is passed to CannotDeleteVolunteerIssue.Assert, and the same value
            ' decides whether the removal goes ahead.
            Dim blnHasServiceHistory As Boolean = Volunteers.ServiceHistories.Count > 0
            CannotDeleteVolunteerIssue.Assert(blnHasServiceHistory, Me)
            If Not blnHasServiceHistory Then
                ' The removal goes through the "Volunteers" child collection, which owns the
                ' record.
                CType(Children.Item("Volunteers"), CALNENIX.API.CustomerInfo.ICustomerVolunteers).Remove(Volunteers)
                VolunteerFlag = False
                Return True
            End If
        End If
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Adds a volunteer record only when none exists, sets the flag and returns True; otherwise it
    ''' passes the existence check to CannotCreateVolunteerIssue.Assert and returns False.
    ''' </summary>
    Public Overrides Function CreateVolunteerRecord() As Boolean


        Dim reult As Boolean = Not Volunteers Is Nothing
        CannotCreateVolunteerIssue.Assert(reult, Me)
        If Not reult Then
            CType(Children.Item("Volunteers"), CALNENIX.API.CustomerInfo.ICustomerVolunteers).AddNew()
            VolunteerFlag = True
            Return True
        End If
        Return False
    End Function

End Class
End Namespace
