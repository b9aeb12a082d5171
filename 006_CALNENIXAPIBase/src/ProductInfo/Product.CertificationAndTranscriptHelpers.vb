' Extends the partial Product business object with private data helpers and several overridden
' properties. Most helpers build SQL filter text or ad hoc queries from the product id, the
' current business context and optional date windows. They pass that text to collections or to
' App.Execute/App.GetData and return a filled collection, a count or a flag. A pair of helpers
' manages the growable fileNameToDelete array, where an empty slot marks free space and
' maxLengthForProductFiles holds the last usable index. The property overrides keep pricing flags,
' class text, web text ids and multi-group link text in step with the product's child collections.
Imports System.Text
Imports Milerel.DataServices.Common
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Common
Imports CALNENIX.Common.Constants
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.TransactionControl
Imports CALNENIX.Validation
Imports CALNENIX.SqlObjects

Namespace ProductInfo

    Partial Public Class Product
        Inherits CALNENIX.API.Generated.ProductInfo.Product

        ''' <summary>
        ''' Returns the open customer requirement details that a purchase of ProductId could
        ''' satisfy, built as one WHERE fragment and handed to the collection filter. A detail
        ''' qualifies when it is incomplete and matches the product directly or through a
        ''' Product_Education course or exam. It must also belong to a pending requirement and a
        ''' pending certification and use a purchase- or exam-met rule. No matching Crt_Prerequisite
        ''' row may exist, and an active order line for this product must be shipped to the same
        ''' customer. Dates apply only when IsdateRange is set and both Startdate and Enddate are
        ''' non-empty.
        ''' </summary>
        Private Function GetCRTCUSREQDetails(ByVal CertificationCode As String, ByVal ProductId As Long, ByVal IsdateRange As Boolean, ByVal Startdate As String, ByVal Enddate As String, ByVal CECreditDate As String) As API.CertificationInfo.ICertificationCustomerRequirementDetails
            Dim crtCusReqDetail As API.CertificationInfo.ICertificationCustomerRequirementDetails
            Dim sb As System.Text.StringBuilder = New StringBuilder

            ' GetCollection supplies an unfilled CertificationInfo collection; the query only runs
            ' at Fill, after the filter below is attached.
            crtCusReqDetail = GetCollection(NamespaceEnum.CertificationInfo, "CertificationCustomerRequirementDetails")

            sb = New StringBuilder
            With sb

                'Added a condition to check for the Process_Exp_date on Crt_Cus_Certification

                .Append(" Crt_Cus_Requirement_Detail.COMPLETED_FLAG = 'N' ")

                ' An empty code leaves every certification in scope; the argument must not be
                ' Nothing, since its Length is read.
                If CertificationCode.Length > 0 Then
                    .Append(" And	Crt_Cus_Requirement_Detail.CERTIFICATION_CODE  =  ")
                    .Append(Functions.QuoteString(CertificationCode))
                End If

                'Restrict to REQUIREMENT_TYPE_CODE of "PRODUCT","COURSE","EXAM" if the detail Product,Course or Exam is related to the Product Selected
                .Append(" And 	( ")
                ' The three branches are ORed inside one parenthesised group, so the requirement
                ' type decides which link applies: PRODUCT compares the id directly, while COURSE
                ' and EXAM need a Product_Education row pairing that code with the product.
                .Append(" 	(Crt_Cus_Requirement_Detail.REQUIREMENT_TYPE_CODE = 'PRODUCT' ")
                .Append(" 		And PRODUCT_ID in (Select PRODUCT_ID from Product  ")
                .Append(" 			     where PRODUCT_ID =  ")
                .Append(CStr(ProductId))
                .Append("                                  )) ")

                .Append(" 	Or  ")
                .Append(" 	(Crt_Cus_Requirement_Detail.REQUIREMENT_TYPE_CODE = 'COURSE' ")
                .Append(" 		And COURSE_CODE in (Select COURSE_CODE from Product_Education  ")
                .Append(" 			     where COURSE_CODE = Crt_Cus_Requirement_Detail.COURSE_CODE  ")
                .Append("          		       And PRODUCT_ID =  ")
                .Append(CStr(ProductId))
                .Append("                                  )) ")

                .Append(" 	Or  ")
                .Append(" 	(Crt_Cus_Requirement_Detail.REQUIREMENT_TYPE_CODE = 'EXAM' ")
                .Append(" 		And EXAM_CODE in (Select EXAM_CODE from Product_Education  ")
                .Append(" 			     where EXAM_CODE = Crt_Cus_Requirement_Detail.EXAM_CODE  ")
                .Append("          		       And PRODUCT_ID =  ")
                .Append(CStr(ProductId))
                .Append("                                  )) ")
                .Append(" 	) ")

                ' The requirement must be pending, joined on the full key of the detail row
                ' including registration date, so details of another registration of the same
                ' customer do not match.
                .Append(" And	exists (select 1 from Crt_Cus_Requirement (NOLOCK) ")
                .Append(" 		where	Crt_Cus_Requirement.ORG_ID = Crt_Cus_Requirement_Detail.ORG_ID  ")
                .Append(" 		And	Crt_Cus_Requirement.ORG_UNIT_ID = Crt_Cus_Requirement_Detail.ORG_UNIT_ID ")
                .Append(" 		And	Crt_Cus_Requirement.CERTIFICATION_CODE = Crt_Cus_Requirement_Detail.CERTIFICATION_CODE ")
                .Append(" 		And	Crt_Cus_Requirement.REQUIREMENT_ID = Crt_Cus_Requirement_Detail.REQUIREMENT_ID ")
                .Append(" 		And	Crt_Cus_Requirement.MASTER_CUSTOMER_ID = Crt_Cus_Requirement_Detail.MASTER_CUSTOMER_ID ")
                .Append(" 		And	Crt_Cus_Requirement.SUB_CUSTOMER_ID = Crt_Cus_Requirement_Detail.SUB_CUSTOMER_ID ")
                .Append(" 		And	Crt_Cus_Requirement.REGISTRATION_DATE = Crt_Cus_Requirement_Detail.REGISTRATION_DATE ")
                .Append(" 		And	Crt_Cus_Requirement.REQUIREMENT_STATUS_CODE = 'PENDING') ")
                ' The certification must be pending too; the parenthesis opened next for
                ' PROCESS_EXP_DATE is closed inside whichever branch below runs, so both branches
                ' must keep their closing parenthesis.
                .Append(" And	exists (select 1 from Crt_Cus_Certification (NOLOCK) ")
                .Append(" 		where	Crt_Cus_Certification.ORG_ID = Crt_Cus_Requirement_Detail.ORG_ID  ")
                .Append(" 		And	Crt_Cus_Certification.ORG_UNIT_ID = Crt_Cus_Requirement_Detail.ORG_UNIT_ID ")
                .Append(" 		And	Crt_Cus_Certification.CERTIFICATION_CODE = Crt_Cus_Requirement_Detail.CERTIFICATION_CODE ")
                .Append(" 		And	Crt_Cus_Certification.MASTER_CUSTOMER_ID = Crt_Cus_Requirement_Detail.MASTER_CUSTOMER_ID ")
                .Append(" 		And	Crt_Cus_Certification.SUB_CUSTOMER_ID = Crt_Cus_Requirement_Detail.SUB_CUSTOMER_ID ")
                .Append(" 		And	Crt_Cus_Certification.REGISTRATION_DATE = Crt_Cus_Requirement_Detail.REGISTRATION_DATE ")
                .Append(" 		And	Crt_Cus_Certification.CERTIFICATION_STATUS_CODE = 'PENDING' ")

                .Append(" 		And	(Crt_Cus_Certification.PROCESS_EXP_DATE is null  ")

                ' With a complete range, the certification must not expire before Enddate, may be
                ' capped at CECreditDate, and must be registered on or before Startdate. For
                ' example, range S to E with no credit date yields PROCESS_EXP_DATE null or >= E,
                ' then REGISTRATION_DATE <= S. Without a range, only certifications not yet
                ' expired at the server's current date qualify.
                If IsdateRange AndAlso Enddate.Length > 0 AndAlso Startdate.Length > 0 Then
                    .Append("  Or  Crt_Cus_Certification.PROCESS_EXP_DATE >=   ")
                    ' Each date string is passed through InvariantDateFormat and quoted before
                    ' being spliced into the SQL text.
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(Enddate)))
                    .Append(" 		) ")
                    If CECreditDate.Length > 0 Then
                        .Append("  And Crt_Cus_Certification.PROCESS_EXP_DATE <=   ")
                        .Append(Functions.QuoteString(Functions.InvariantDateFormat(CECreditDate)))
                    End If
                    ' Added to take all the requirements form the registration date.
                    .Append("  And Crt_Cus_Certification.REGISTRATION_DATE <=   ")
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(Startdate)))
                Else
                    .Append(" 		Or	Crt_Cus_Certification.PROCESS_EXP_DATE >= GetDate()) ")
                End If
                ' Closes the Crt_Cus_Certification exists clause in both branches.
                .Append(" 		) ")

                ' The template detail must be of a type this product can fulfil and be met by
                ' purchase or exam, so requirement rules met any other way are left out.
                .Append(" And	exists (select 1 from Crt_Requirement_Detail (NOLOCK) ")
                .Append(" 		Where 	Crt_Requirement_Detail.ORG_ID = Crt_Cus_Requirement_Detail.ORG_ID  ")
                .Append(" 		And	Crt_Requirement_Detail.ORG_UNIT_ID = Crt_Cus_Requirement_Detail.ORG_UNIT_ID ")
                .Append(" 		And	Crt_Requirement_Detail.CERTIFICATION_CODE = Crt_Cus_Requirement_Detail.CERTIFICATION_CODE ")
                .Append(" 		And	Crt_Requirement_Detail.REQUIREMENT_ID = Crt_Cus_Requirement_Detail.REQUIREMENT_ID ")
                .Append(" 		And	Crt_Requirement_Detail.OPTION_NUMBER = Crt_Cus_Requirement_Detail.OPTION_NUMBER ")
                .Append(" 		And	Crt_Requirement_Detail.REQUIREMENT_TYPE_CODE in ('PRODUCT','COURSE','EXAM','CE') ")
                .Append(" 		And	Crt_Requirement_Detail.REQUIREMENT_MET_CODE in ('PURCHASE','EXAM') ")
                .Append(" 		) ")
                .Append(" And     Not exists (select 1 from Crt_Prerequisite (NOLOCK) ") 'to exclude the prerequisite req
                .Append("                         where    Crt_Prerequisite.ORG_ID = Crt_Cus_Requirement_Detail.ORG_ID  ")
                .Append("                         And      Crt_Prerequisite.ORG_UNIT_ID = Crt_Cus_Requirement_Detail.ORG_UNIT_ID ")
                .Append("                         And      Crt_Prerequisite.CERTIFICATION_CODE = Crt_Cus_Requirement_Detail.CERTIFICATION_CODE ")
                .Append("                         And      Crt_Prerequisite.REQUIREMENT_ID = Crt_Cus_Requirement_Detail.REQUIREMENT_ID ")
                .Append("                         And      Crt_Prerequisite.PREREQUISITE_REQUIREMENT_ID = Crt_Cus_Requirement_Detail.REQUIREMENT_ID ")
                .Append("                         And      Crt_Cus_Requirement_Detail.COMPLETED_FLAG = 'N'  ")
                .Append(" 			) ")
                ' Requires an active order line (status A) for this product whose ship-to customer
                ' is the requirement's customer; with a range, its order date must fall between
                ' Startdate and Enddate inclusive.
                .Append(" And     exists (select 1 from Order_Detail (NOLOCK) ")
                .Append("                         where    Order_Detail.ORG_ID = Crt_Cus_Requirement_Detail.ORG_ID  ")
                .Append("                         And      Order_Detail.ORG_UNIT_ID = Crt_Cus_Requirement_Detail.ORG_UNIT_ID ")
                .Append("                         And      Order_Detail.SHIP_MASTER_CUSTOMER_ID = Crt_Cus_Requirement_Detail.MASTER_CUSTOMER_ID  ")
                .Append(" 			And      Order_Detail.SHIP_SUB_CUSTOMER_ID = Crt_Cus_Requirement_Detail.SUB_CUSTOMER_ID ")
                .Append("                         And      Order_Detail.LINE_STATUS_CODE = 'A'  ")
                .Append("                         And      Order_Detail.PRODUCT_ID =  ")
                .Append(CStr(ProductId))
                If IsdateRange AndAlso Enddate.Length > 0 AndAlso Startdate.Length > 0 Then
                    .Append("  And Order_Detail.Order_date >=   ")
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(Startdate)))
                    .Append("  And Order_Detail.Order_date <=   ")
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(Enddate)))
                End If
                .Append(" 			) ")

            End With

            ' Fill(True) runs the query with the accumulated filter; the caller gets the filled
            ' collection, which may be empty.
            With crtCusReqDetail
                .Filter.Add(New FilterItem(sb.ToString()))
                .Fill(True)
            End With

            Return crtCusReqDetail
        End Function
        ''' <summary>
        ''' Loads every order line for ProductId regardless of customer or status, optionally
        ''' limited to order dates from Startdate to Enddate inclusive. The range uses the same
        ''' condition as GetCRTCUSREQDetails, so one missing bound disables it entirely.
        ''' </summary>
        Private Function GetCRTOrderDetails(ByVal ProductId As Long, ByVal IsdateRange As Boolean, ByVal Startdate As String, ByVal Enddate As String) As API.OrderInfo.IOrderDetails
            Dim crtOrderDetail As API.OrderInfo.IOrderDetails
            Dim sb As System.Text.StringBuilder = New StringBuilder

            crtOrderDetail = GetCollection(NamespaceEnum.OrderInfo, "OrderDetails")

            sb = New StringBuilder
            With sb
                .Append(" PRODUCT_ID =   ")
                .Append(CStr(ProductId))
                If IsdateRange AndAlso Enddate.Length > 0 AndAlso Startdate.Length > 0 Then
                    .Append("  And Order_date >=   ")
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(Startdate)))
                    .Append("  And Order_date <=   ")
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(Enddate)))
                End If
            End With

            With crtOrderDetail
                .Filter.Add(New FilterItem(sb.ToString()))
                .Fill(True)
            End With

            Return crtOrderDetail
        End Function
        ''' <summary>
        ''' Takes the next value of the counter App.NextNumber keeps for
        ''' Crt_Cus_Requirement_Detail.UPLOAD_BATCH_ID, converted through its string form to
        ''' Integer.
        ''' </summary>
        Private Function GetUploadBatchID() As Integer
            Return CInt(CStr(App.NextNumber("Crt_Cus_Requirement_Detail", "UPLOAD_BATCH_ID")))
        End Function

        ''' <summary>
        ''' Finds the first free slot in fileNameToDelete from 0 to maxLengthForProductFiles
        ''' inclusive; VB's string = treats Nothing and an empty string alike, so both count as
        ''' free. If all are taken, the array grows by one and that index is returned. For example,
        ''' with max 2 and slots 0 to 2 filled, the array is resized to four elements, 3 is returned
        ''' and max becomes 3. The array must already hold at least max+1 elements.
        ''' </summary>
        Private Function GetNextAvailableIndex() As Integer

            Dim intCount As Integer
            Dim avaLlableIndex As Integer = -1
            For intCount = 0 To maxLengthForProductFiles Step 1
                If fileNameToDelete(intCount) = "" Then
                    avaLlableIndex = intCount
                    Exit For
                End If
            Next

            If avaLlableIndex = -1 Then
                ' ReDim Preserve keeps the existing names; the new slot starts as Nothing for the
                ' caller to fill.
                ReDim Preserve fileNameToDelete(maxLengthForProductFiles + 1)
                avaLlableIndex = maxLengthForProductFiles + 1
                maxLengthForProductFiles = maxLengthForProductFiles + 1
            End If

            Return avaLlableIndex
        End Function

        ''' <summary>
        ''' True when every slot from 0 to maxLengthForProductFiles is empty or Nothing; the scan
        ''' stops at the first filled slot.
        ''' </summary>
        Private Function IsArrayEmpty() As Boolean
            Dim intCount As Integer

            For intCount = 0 To maxLengthForProductFiles

                If fileNameToDelete(intCount) <> "" Then
                    Return False
                End If

            Next

            Return True
        End Function

        'Task# 12275 - Toggle Buttons on the Product Tab 
        Private Function GetOrdersCountForProduct() As Integer

            'This is a new (added) record in Product
            If (ObjectState = BusinessObjectState.Added) Then
                ' Nothing converted to Integer is 0, so an unsaved product reports zero orders
                ' without querying.
                Return Nothing
            End If

            ' Counts ORDER_DETAIL rows for this ProductId across all orders; a failed query or an
            ' empty result leaves the count at 0.
            Dim rowCountOrdersRequest As New SqlObjects.RowCountRequest("OrdersCount")
            rowCountOrdersRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            rowCountOrdersRequest.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", ProductId)

            Dim rowCountOrdersResult As SqlObjects.IQueryResult = App.Execute(rowCountOrdersRequest)
            Dim rowCountOrders As Integer
            If rowCountOrdersResult.Success AndAlso rowCountOrdersResult.DataSet.Tables(0).Rows.Count > 0 Then
                rowCountOrders = rowCountOrdersResult.DataSet.Tables(0).Rows(0).Item(0)
            End If

            Return rowCountOrders

        End Function

        ''' <summary>
        ''' Setting the flag enforces a single price. With more than one rate code, the change is
        ''' refused with a validation issue and the base value is reset to False. With none, a
        ''' default rate code is added and its RateStructure and RateCode are locked. Whatever
        ''' remains set afterwards, a true flag clears ZeroPriceFlag.
        ''' </summary>
        Public Overrides Property OnePriceOnlyFlag() As Boolean
            Get
                Return MyBase.OnePriceOnlyFlag
            End Get
            Set(Value As Boolean)
                MyBase.OnePriceOnlyFlag = Value

                If Value Then
                    ' Exactly one rate code needs no action and the flag is kept.
                    If Me.RateCodes.Count > 1 Then

                        'Add issue and hold refresh(base class property) 
                        Dim issue As CannotMarkOnePriceOnlyFlagIssue
                        issue = New CannotMarkOnePriceOnlyFlagIssue(Me)
                        ' Assert(True, issue) records the issue unconditionally before the flag is
                        ' reverted.
                        ValidationIssues.Assert(True, issue)
                        MyBase.OnePriceOnlyFlag = False
                    ElseIf Me.RateCodes.Count = 0 Then
                        ' AddRateCode may return Nothing, in which case nothing is locked and the
                        ' flag stays set.
                        Dim defaultRateCode As API.ProductInfo.IProductRateCode
                        defaultRateCode = RateCodes.AddRateCode

                        If defaultRateCode IsNot Nothing Then
                            defaultRateCode.ReadOnly("RateStructure") = True
                            defaultRateCode.ReadOnly("RateCode") = True
                        End If
                    End If

                End If

                ' Reads the base value again because the branch above may have reverted it.
                If MyBase.OnePriceOnlyFlag Then
                    MyBase.ZeroPriceFlag = False
                End If


            End Set
        End Property

        ''' <summary>
        ''' Runs the UploadTranscripts stored procedure for the current organisation, unit and
        ''' _JobId, stamped with the server time and a blank program id. The output parameters are
        ''' registered but their values are not read here. The function returns True on every path,
        ''' so a failed call shows only as a StoredProcedureExecutionError in ValidationIssues.
        ''' </summary>
        Private Function UploadTranscripts(ByVal strCalledFrom As String, _
                                 ByVal strRunMode As String, _
                                 ByVal strTranscriptControl As String, _
                                 ByVal strIncludeRepeatTranscript As String) As Boolean

            Dim storedProcedure As IStoredProcedureRequest
            Dim invocationParameters As IStoredProcedureParameterItems
            Dim query As IQueryRequest
            Dim result As IQueryResult
            Dim sbMessage As System.Text.StringBuilder
            Dim i As Integer

            storedProcedure = New StoredProcedureRequest("UploadTranscripts")

            invocationParameters = storedProcedure.InvocationParameters

            invocationParameters.Add(New StoredProcedureParameterItem("ip_called_from", strCalledFrom))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_process_date", App.ServerDateTime))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_org_id", BusinessContext.OrgId))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_org_unit_id", BusinessContext.OrgUnitId))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_job_id", _JobId))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_run_mode", strRunMode))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_transcript_control", strTranscriptControl))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_program_id", ""))
            invocationParameters.Add(New StoredProcedureParameterItem("ip_include_repeat_transcript", strIncludeRepeatTranscript))


            invocationParameters.Add(New StoredProcedureParameterItem("op_ErrorNo", 0, ParameterDirection.Output))
            invocationParameters.Add(New StoredProcedureParameterItem("op_ErrorMessage", "", ParameterDirection.Output))

            query = New QueryRequest(storedProcedure)
            result = App.Execute(query)

            If Not result.Success Then

                sbMessage = New System.Text.StringBuilder
                ' Each validation message becomes one line of the error text.
                For i = 0 To result.ValidationMessages.Count - 1
                    sbMessage.Append(result.ValidationMessages(i))
                    sbMessage.Append(Environment.NewLine)
                Next

                ValidationIssues.Add(New StoredProcedureExecutionError("UploadTranscripts", sbMessage.ToString()))

            End If

            Return True

        End Function


        ''' <summary>
        ''' Points the web control's long and short text ids at the first TextList entries typed
        ''' WEB_LONG and WEB_SHORT, or 0 when no such entry exists; nothing happens if WebControl or
        ''' TextList is missing.
        ''' </summary>
        Private Sub UpdateWebControl()
            Dim htFind As New Collections.Specialized.ListDictionary
            Dim TextListSearchArray() As IBusinessObject = Nothing


            If WebControl Is Nothing Then Exit Sub
            If TextList Is Nothing Then Exit Sub
            'Look for a row in Product_Text that equals WEB_LONG 
            htFind.Add("TextTypeCode", "WEB_LONG")
            TextListSearchArray = TextList.FindAll(htFind)
            If TextListSearchArray.Length <= 0 Then
                WebControl.WebLongTextId = 0
            Else
                WebControl.WebLongTextId = CType(TextListSearchArray(0), API.ProductInfo.IProductText).ProductTextId
            End If

            ' A fresh dictionary is needed because ListDictionary.Add throws when the TextTypeCode
            ' key is already present.
            htFind = Nothing
            htFind = New Collections.Specialized.ListDictionary
            htFind.Add("TextTypeCode", "WEB_SHORT")
            TextListSearchArray = Nothing

            TextListSearchArray = TextList.FindAll(htFind)
            If TextListSearchArray.Length <= 0 Then
                WebControl.WebShortTextId = 0
            Else
                WebControl.WebShortTextId = CType(TextListSearchArray(0), API.ProductInfo.IProductText).ProductTextId
            End If

        End Sub

        ''' <summary>
        ''' Returns False only when the exists query succeeds and finds no row where ColumnName
        ''' equals Value (and, with AddOrgColumns, where ORG_ID and ORG_UNIT_ID match the current
        ''' business context). A Nothing table, column or value, or a failed query, all yield True,
        ''' so an uncertain answer reads as existing.
        ''' </summary>
        Private Function IsRecordExist(ByVal TableName As String, ByVal ColumnName As String, ByVal Value As String, ByVal AddOrgColumns As Boolean) As Boolean
            'This function will check whether the record exits in a particular table 

            Dim bExists As Boolean = True

            If TableName Is Nothing Then Return bExists
            If ColumnName Is Nothing Then Return bExists
            If Value Is Nothing Then Return bExists

            Dim existsRequest As New ExistsRequest(TableName)

            With existsRequest
                .Tables.Add(TableName)
                .QueryParameters.Add(TableName, ColumnName, ColumnName, Value)
                If (AddOrgColumns) Then
                    .QueryParameters.Add(TableName, "ORG_ID", "ORG_ID", BusinessContext.OrgId)
                    .QueryParameters.Add(TableName, "ORG_UNIT_ID", "ORG_UNIT_ID", BusinessContext.OrgUnitId)
                End If
            End With

            Dim queryResult As IQueryResult = App.Execute(existsRequest)

            If (queryResult.Success) Then
                bExists = (queryResult.DataSet.Tables(0).Rows.Count > 0)
            End If

            Return bExists
        End Function

        ''' <summary>
        ''' Looks up the LABEL_NAME of the chapter customer record whose PRIMARY_SEARCH_GROUP equals
        ''' this product's and stores "group - label"; for example, group C12 with label North gives
        ''' "C12 - North". Without exactly one table holding a row, _PrimarySearchGroupName keeps
        ''' its previous value.
        ''' </summary>
        Private Sub SetPrimarySearchGroupName()
            Dim resultset As IResultSet
            Dim ds As DataSet
            resultset = App.GetData(New SimpleRequest("SearchGroup", "SELECT LABEL_NAME FROM CUSTOMER (nolock) " &
                            " WHERE RECORD_TYPE = 'S' AND CUSTOMER_CLASS_CODE = 'CHAPTER' AND PRIMARY_SEARCH_GROUP = " & _
                            Functions.QuoteString(PrimarySearchGroup)))
            ds = resultset.Unpack()
            If ((ds IsNot Nothing) AndAlso (ds.Tables.Count = 1) AndAlso (ds.Tables(0).Rows.Count > 0)) Then
                _PrimarySearchGroupName = $"{ PrimarySearchGroup} - {ds.Tables(0).Rows(0).Item(0).ToString()}"
            End If
        End Sub
        ''' <summary>
        ''' Resolved from the shared application cache using the product's own OrganizationId, not
        ''' the current business context.
        ''' </summary>
        Public Overrides ReadOnly Property Organization() As IApplicationOrganization
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(OrganizationId)
            End Get
        End Property

        ''' <summary>
        ''' Keyed by both the product's organisation id and its unit id.
        ''' </summary>
        Public Overrides ReadOnly Property OrganizationUnit() As IApplicationOrganizationUnit
            Get
                Return CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId)
            End Get
        End Property

        ''' <summary>
        ''' True when the member rate structure has a PRODUCT_PRICING row for at least one product
        ''' linked as a multi-group option. Option ids above 0 are joined into an IN list; options
        ''' 10, 0 and 25 give "10, 25". Without a member rate structure or any such id, it returns
        ''' False without querying.
        ''' </summary>
        Private Function MemberPriceExistForUmbrellaProduct() As Boolean
            Dim sqlBuilder As New System.Text.StringBuilder()
            Dim sqlRequest As DataAccess.SimpleRequest
            Dim ds As DataSet = Nothing
            Dim optProductIds As String = String.Empty
            Dim rateStructure As API.ProductInfo.IRateStructure

            ' The member rate structure is taken from the cache for the current business context,
            ' not the product's own organisation.
            rateStructure = CachedApplicationData.ApplicationDataCache.MemberRateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId)

            If rateStructure Is Nothing Then Return False

            For Each option0 As API.ProductInfo.IProductOption In ProductMultiGroupOptions
                'If the Memeber Pricing exists for any of the linked product
                If option0.OptionProductId > 0 Then
                    If Not String.IsNullOrEmpty(optProductIds) Then optProductIds &= ", "
                    optProductIds &= option0.OptionProductId.ToString()
                End If
            Next

            'If Product is not converted to Umbrella Product then No Need to Check for linked product existence. returns false
            If String.IsNullOrEmpty(optProductIds) Then Return False

            sqlBuilder = New System.Text.StringBuilder()
            With sqlBuilder

                ' The rate structure is quoted; the id list goes in unquoted because each entry is
                ' the numeric text of an OptionProductId.
                .Append(" SELECT TOP 1 1 FROM PRODUCT_PRICING WHERE RATE_STRUCTURE = ")
                .Append(Functions.QuoteString(rateStructure.RateStructure))                 'rate structure
                .Append(" and  PRODUCT_ID IN ( ")
                .Append(optProductIds)
                .Append(" )")

            End With

            sqlRequest = New DataAccess.SimpleRequest("IsMemberPriceExistForUmbrellaProduct", sqlBuilder.ToString)
            ds = ReturnDataTableQuery(sqlRequest)

            ' SELECT TOP 1 1 returns either no row or a single 1, so both checks must fail before
            ' True is returned.
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                Return False
            ElseIf Not (ds.Tables(0).Rows(0).Item(0) > 0) Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Runs the request through App.GetData and unpacks the result into a DataSet; with no
        ''' Catch, exceptions from either call reach the caller.
        ''' </summary>
        Private Shared Function ReturnDataTableQuery(pSelectRequest As DataAccess.SimpleRequest) As DataSet
            Dim rs As RequestSet = Nothing
            Dim iResults As IResultSet = Nothing
            Dim ds As DataSet
            Try

                rs = New RequestSet
                iResults = App.GetData(pSelectRequest)
                ds = iResults.Unpack()

            Finally
                If rs IsNot Nothing Then
                    rs.Clear()
                    rs = Nothing
                End If

            End Try
            Return ds


        End Function

        ''' <summary>
        ''' Adds a class text child only when neither ProductClassText nor the base property returns
        ''' one. Success means the base property now returns the new entry; an existing class text
        ''' yields False and nothing is added.
        ''' </summary>
        Public Function AddProductClassText() As Boolean
            Dim isSuccess As Boolean = False
            If ProductClassText Is Nothing Then

                Dim currentClassText As API.ProductInfo.IProductClassText = MyBase.ProductClassText
                If currentClassText Is Nothing Then
                    CType(Children("ProductClassText"), API.ProductInfo.IProductClassTextList).AddNew()
                    If Not MyBase.ProductClassText Is Nothing Then
                        isSuccess = True
                    End If
                End If

            End If
            Return isSuccess
        End Function

        ''' <summary>
        ''' Removes the base class text from the ProductClassText child list; returns False when
        ''' there is none to remove.
        ''' </summary>
        Public Function DeleteProductClassText() As Boolean
            Dim isSuccess As Boolean = False
            If Not MyBase.ProductClassText Is Nothing Then
                CType(Children("ProductClassText"), API.ProductInfo.IProductClassTextList).Remove(MyBase.ProductClassText)
                isSuccess = True
            End If
            Return isSuccess
        End Function


        ''' <summary>
        ''' For umbrella products (type code U, compared case-insensitively), the count is refreshed
        ''' from ProductMultiGroupOptions and cached; other types return the previously cached value
        ''' unchanged.
        ''' </summary>
        Public Overrides ReadOnly Property TotalMultiGroupProducts() As Integer
            Get
                If String.Compare(ProductTypeCodeString, "U", True) = 0 Then
                    _TotalMultiGroupProducts = ProductMultiGroupOptions.Count
                End If

                Return _TotalMultiGroupProducts
            End Get
        End Property
        ''' <summary>
        ''' Builds the multi-group summary for INV, SUB and ECD products. Umbrella products report
        ''' their associated product count; linked products describe their first link with both
        ''' option codes and subcodes. For other subsystems the field is not touched, so its last
        ''' stored value is returned.
        ''' </summary>
        Public Overrides ReadOnly Property LinkedToMultiGroupInfoText() As String
            Get
                Dim subsystemCode As String = SubsystemString
                Dim linkedProductShortName As String

                ' INV products linked to a product
                If Utilities.StringInArr(subsystemCode, New String() {"INV", "SUB", "ECD"}) Then
                    ' logic should be in this order
                    If IsUmbrellaProduct Then
                        _LinkedToMultiGroupInfoText = String.Format("Number of Associated Products: {0}", TotalMultiGroupProducts)
                    Else
                        _LinkedToMultiGroupInfoText = String.Empty

                        If MultiGroupLinkInfo.Count > 0 Then

                            linkedProductShortName = MultiGroupLinkInfo(0).ProductInfo.ShortName
                            ' Names longer than 24 characters are cut to 20 plus "...", so a
                            ' 30-character name becomes 23 characters while names of 21 to 24
                            ' characters stay whole.
                            If linkedProductShortName.Length > 24 Then
                                linkedProductShortName = linkedProductShortName.Substring(0, 20) + "..."
                            End If


                            _LinkedToMultiGroupInfoText = String.Format("Linked to: {0}, {1}:{2}, {3}:{4}", linkedProductShortName, '[0]
                                                                                MultiGroupLinkInfo(0).ProductOption1Code.Description, '[1]
                                                                                MultiGroupLinkInfo(0).ProductOption1Subcode.Description, '[2]
                                                                                MultiGroupLinkInfo(0).ProductOption2Code.Description, '[3]
                                                                                MultiGroupLinkInfo(0).ProductOption2Subcode.Description) '[4]
                        End If
                    End If
                End If
                Return _LinkedToMultiGroupInfoText
            End Get
        End Property

        ''' <summary>
        ''' Adds one multi-group option per non-empty id and sets option codes only when they are
        ''' supplied. Integer.Parse throws on text that is not a whole number, leaving earlier
        ''' options in the collection. Otherwise the result is True, even when no id was non-empty.
        ''' </summary>
        Public Overrides Function AddProductOptions(ByVal OptionProductIds() As String, ByVal Option1 As String, ByVal Option2 As String) As Boolean
            Dim isSuccess As Boolean = False
            For Each strOptionProductId As String In OptionProductIds
                If strOptionProductId.Length > 0 Then
                    With ProductMultiGroupOptions.AddNew()
                        .OptionProductId = Integer.Parse(strOptionProductId)
                        If Not String.IsNullOrEmpty(Option1) Then
                            .ProductOption1Code.Code = Option1
                        End If
                        If Not String.IsNullOrEmpty(Option2) Then
                            .ProductOption2Code.Code = Option2
                        End If
                    End With
                End If
            Next
            isSuccess = True
            Return isSuccess
        End Function

    End Class

End Namespace
