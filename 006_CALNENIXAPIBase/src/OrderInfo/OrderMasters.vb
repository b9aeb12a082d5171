' Extends the generated order master collection to print acknowledgments, invoices and
' confirmation letters, to carry order state across serialization, and to load one order with its
' related rows prefetched. Printing goes from PrintACKorINV to GenerateInvoice, which calls
' GetOrderDetails, GetReportDefinitionFile and ProcessOrders before rendering with CreateINVorACK;
' the bad-address flag and report name pass between these steps through instance fields.
' GetObjectData writes workflow, segment and pipe-delimited per-line values, and the deserializing
' constructor loads them into a dictionary that the lazy workflow getters and GetDeSerializedData
' read. Save handlers block orders without lines and, after a successful save, transfer receipts
' only when every line's transaction details net to zero.
Option Strict Off
Option Explicit On

Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core.BusinessObjectInterfaces
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess
Imports CALNENIX.API.Core.UtilityInterface
Imports System.Text
Imports System.Linq
Imports System.Runtime.Serialization
Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel
Imports CALNENIX.API.Base.Core.Validation
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace OrderInfo
    ''' <summary>
    ''' Marked serializable and paired with the SerializationInfo constructor and GetObjectData
    ''' override below, so the same key names must be used on both sides or values come back as
    ''' empty strings.
    ''' </summary>
    <Serializable>
    Public Class OrderMasters
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMasters
        ''' <summary>
        ''' Written by GenerateInvoice from its argument and read later by ProcessOrders for the
        ''' bad-address stored procedure flag and by CreateINVorACK when the caller is INV200.
        ''' PrintACKorINV passes this field's own current value into GenerateInvoice, so on that
        ''' path it keeps whatever an earlier call set, starting at False.
        ''' </summary>
        Private _boolShowBadAddressOrders As Boolean = False
        ''' <summary>
        ''' Stays Nothing unless the object was built by the deserializing constructor; every reader
        ''' checks for Nothing first and then falls back to an empty string or False.
        ''' </summary>
        Private _deSerializedData As System.Collections.Generic.Dictionary(Of String, String) = Nothing
        ''' <summary>
        ''' Guards getShoppingCartInfo so deserialized workflow and segment values are copied into
        ''' the base properties only once; the WorkflowId and WorkflowName setters set it True only
        ''' for a non-empty value.
        ''' </summary>
        Private _shoppingCartinfoRetrieved As Boolean
        ''' <summary>
        ''' Holds the report definition name chosen by the latest GenerateInvoice call;
        ''' CreateINVorACK hands it to ShowReport and ReportFileName returns it.
        ''' </summary>
        Private _strReportName As String = ""
        ''' <summary>
        ''' Hold the order looked up by PrintACKorINV between its Fill and the Save that stamps the
        ''' acknowledgment date.
        ''' </summary>
        Private oPrintMasters As IOrderMasters = Nothing
        Private oPrintMaster As IOrderMaster = Nothing

        ''' <summary>
        ''' GetObjectData adds most of these keys only when they have a value, so each read goes
        ''' through getInfo, which turns a missing entry into an empty string. As a result each of
        ''' the nine keys normally exists in the dictionary, which lets IsDomesticAddress and
        ''' UpdateableMemberBenefitsString use the indexer directly.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
            Try
                'When created on reinstatement, its done from Classic ASP code and thus a different namespace
                'to get to the values in a classic ASP behavior of this application, we have to use the below method
                'This will help us migrate smoothly to Tao without losing the session on environment migration
                _deSerializedData = New System.Collections.Generic.Dictionary(Of String, String)
                ' Each key is read as a string even when it was written as another type;
                ' IsDomesticAddress, for example, is stored as a Boolean and converted back with
                ' CBool in its getter.
                _deSerializedData.Add("THE_WEB_SHOPPING_CART_ITEM_ID", getInfo(info, "THE_WEB_SHOPPING_CART_ITEM_ID"))
                _deSerializedData.Add("THE_WORKFLOW_ID", getInfo(info, "THE_WORKFLOW_ID"))
                _deSerializedData.Add("THE_WORKFLOW_NAME", getInfo(info, "THE_WORKFLOW_NAME"))
                _deSerializedData.Add("THE_BILL_PRIMARY_EMPLOYER", getInfo(info, "THE_BILL_PRIMARY_EMPLOYER"))
                _deSerializedData.Add("THE_BILL_ME_LATER", getInfo(info, "THE_BILL_ME_LATER"))
                _deSerializedData.Add("THE_SEGMENT_QUALIFIER_1", getInfo(info, "THE_SEGMENT_QUALIFIER_1"))
                _deSerializedData.Add("THE_SEGMENT_QUALIFIER_2", getInfo(info, "THE_SEGMENT_QUALIFIER_2"))
                _deSerializedData.Add("UpdateableBenefitsOnSaveData", getInfo(info, "UpdateableBenefitsOnSaveData"))
                _deSerializedData.Add("IsDomesticAddress", getInfo(info, "IsDomesticAddress"))

            Catch ex As Exception

            End Try

        End Sub


        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit straight to the base constructor, which is where the
        ''' BusinessContext used by the print queries comes from.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Returns the report name from the most recent GenerateInvoice call; the setter ignores
        ''' assigned values, so the name can only change by generating again.
        ''' </summary>
        Public Overrides Property ReportFileName() As String
            Get
                Return _strReportName
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        ''' <summary>
        ''' Building on the base PrintACKorINV function for reprints, but this function takes care 
        ''' of the ack/invoice date and invoices for reprint
        ''' </summary>
        ''' <param name="ReportTitle"></param>
        ''' <param name="Format"></param>
        ''' <param name="CalledFrom"></param>
        ''' <param name="OrderNumber"></param>
        ''' <param name="WhereClause"></param>
        ''' <param name="poDsCollOrderLineNo"></param>
        ''' <param name="TRSJobID"></param>
        ''' <param name="LineStatus"></param>
        ''' <param name="InvoiceNo"></param>
        ''' <param name="GroupBy"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function PrintACKorINV(ReportTitle As String, Format As String, CalledFrom As String, Optional ByVal OrderNumber As String = "", Optional ByVal WhereClause As String = "", Optional ByVal poDSCollOrderLineNo As DataSet = Nothing, Optional ByVal TRSJobID As Long = 0, Optional ByVal ConfirmationDate As Date = #12:00:00 AM#, Optional LineStatus As String = "", Optional ByVal InvoiceNo As String = "", Optional ByVal GroupBy As String = "") As String
            ' Loads the order by number, picks the acknowledgment date to print with, and
            ' delegates to GenerateInvoice. When no order is found it returns an empty string
            ' unless called from INV200, which prints from a where clause instead. After printing,
            ' any format other than INV, outside INV200, stamps the order's AckLetterPrintDate
            ' with today's server date and saves, so the next call for that order passes a date
            ' along and GenerateInvoice treats it as a RE-PRINT.
            Dim pstrAckLetterPrintDate As String
            Dim pstrInvoiceNumbers As String = ""
            Dim strReturn As String = ""
            pstrAckLetterPrintDate = ""
            ' A fresh collection is filtered on OrderNumber alone, so a match leaves the order as
            ' the first item.
            oPrintMasters = GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")
            With oPrintMasters
                .Filter.Add("OrderNumber", OrderNumber)
                .Fill()
                If .Count > 0 Then
                    oPrintMaster = .Item(0)
                ElseIf CalledFrom <> "INV200" Then
                    Return ""
                End If
            End With
            ' Invoice numbers are forwarded only for invoice output outside INV200; with INV200
            ' the empty value makes GenerateInvoice build an "Invoice_No IS NOT NULL" range clause
            ' instead.
            If CalledFrom <> "INV200" AndAlso Format = "INV" AndAlso Not String.IsNullOrEmpty(InvoiceNo) Then
                pstrInvoiceNumbers = InvoiceNo
            End If
            ' An existing acknowledgment date wins except for CONFIRMATION; otherwise a
            ' ConfirmationDate other than the midnight default is used. Example: Format "ACK" on
            ' an order acknowledged earlier passes that date, while Format "CONFIRMATION" with
            ' ConfirmationDate set passes ConfirmationDate.ToString() even if the order has an
            ' acknowledgment date.
            If oPrintMaster IsNot Nothing AndAlso oPrintMaster.AckLetterPrintDate <> Nothing AndAlso Format <> "CONFIRMATION" Then
                pstrAckLetterPrintDate = oPrintMaster.AckLetterPrintDate.ToString()
            Else
                If oPrintMaster IsNot Nothing AndAlso ConfirmationDate <> #12:00:00 AM# Then
                    pstrAckLetterPrintDate = ConfirmationDate.ToString()
                End If
            End If
            ' The result is the rendered report name, or an empty string when ProcessOrders
            ' reports failure.
            strReturn = GenerateInvoice(ReportTitle, Format, OrderNumber, pstrInvoiceNumbers, WhereClause, pstrAckLetterPrintDate, _boolShowBadAddressOrders, poDSCollOrderLineNo, CalledFrom, TRSJobID, LineStatus, GroupBy)
            ' INV200 returns before the date stamp, so that path never saves the order collection.
            If CalledFrom = "INV200" Then Return strReturn
            ' Stamping happens only after the report was generated; invoice output leaves
            ' AckLetterPrintDate unchanged.
            If Format <> "INV" Then
                oPrintMaster.AckLetterPrintDate = App.ServerDateTime.Date
                oPrintMasters.Save()
            End If
            Return strReturn
        End Function

        ''' <summary>
        ''' Drives one print run: it decides the order range, run mode, sort and grouping, pulls
        ''' order detail rows, finds the report definition, fills the job through ProcessOrders and
        ''' renders through CreateINVorACK, returning the report name or an empty string. When
        ''' TRSJobID is 0 a new job number is drawn, and the same number is passed both to the
        ''' stored procedure and to the report as JOB_ID so the two refer to the same job rows.
        ''' </summary>
        Public Function GenerateInvoice(ByVal pstrFormTitle As String, _
                                        ByVal pstrFormat As String, _
                                        ByVal pstrOrderNo As String, _
                                        ByVal pstrInvoiceNumbers As String, _
                                        ByVal pstrWhereClause As String, _
                                        ByVal pstrAckLetterPrintDate As String, _
                                        ByVal boolShowBadAddressOrders As Boolean, _
                                        Optional ByVal poDScollOrderLineNo As DataSet = Nothing, _
                                        Optional ByVal pstrCalledFrom As String = "", Optional ByVal TRSJobID As Long = 0, _
                                        Optional ByVal pstrLineStatus As String = "", Optional ByVal GroupBy As String = "") As String

            Dim tmpAckLetterPrintDate As String = ""
            Dim odsOrderDetails As DataSet
            Dim tmpFromOrderNo As String = ""
            Dim strRunMode As String = ""
            Dim tmpToOrderNo As String = ""
            Dim tmpSortOrder As String = ""
            Dim tmpGroupBy As String = ""
            Dim strCompanyName As String = ""
            Dim oRequestSet As RequestSet
            Dim strVatFlag As String = ""
            Dim orderNumWhereClause As String = String.Empty
            Dim strCCAccepted As String = ""
            Dim strReportFile As String = ""

            oRequestSet = New CALNENIX.DataAccess.RequestSet

            ' The range lookup is skipped only when a print date was supplied outside INV200.
            ' pstrInvoiceNumbers is inserted into the IN list as given, so it must already be a
            ' comma-separated list in SQL form.
            If pstrCalledFrom <> "INV200" AndAlso pstrAckLetterPrintDate <> "" Then
                tmpAckLetterPrintDate = pstrAckLetterPrintDate
            Else
                Dim strInvoiceNumber As String = pstrInvoiceNumbers
                If strInvoiceNumber.Trim(CChar(" ")) <> "" Then
                    orderNumWhereClause = "Order_detail.Invoice_No in (" & pstrInvoiceNumbers & ")"
                Else
                    orderNumWhereClause = "Order_detail.Invoice_No IS NOT NULL"
                End If
                Dim strOrderNumber As String = pstrOrderNo
                If strOrderNumber.Trim(CChar(" ")) <> "" Then
                    ' The order number is quoted and ANDed onto the invoice condition, narrowing
                    ' the range lookup to that order when one is given.
                    orderNumWhereClause = String.Format("{0} And Order_master.Order_No = {1} ", orderNumWhereClause, QuoteString(pstrOrderNo))
                End If

                ' GetFromToOrderNos fills both ByRef values with the lowest and highest matching
                ' order numbers and leaves them empty when nothing matches.
                GetFromToOrderNos(tmpFromOrderNo, tmpToOrderNo, orderNumWhereClause)
            End If


            ' App.NextNumber draws from the TRS_JOB / TRS_JOB_ID sequence, so each call with 0
            ' starts a distinct job.
            If TRSJobID = 0 Then
                TRSJobID = App.NextNumber("TRS_JOB", "TRS_JOB_ID")
            End If

            ' PROD is chosen only when no print date is known and the format is ACK or
            ' CONFIRMATION; every other case runs as RE-PRINT. Example: INV with no date runs as
            ' RE-PRINT, ACK with no date runs as PROD, and ACK with a date runs as RE-PRINT.
            If tmpAckLetterPrintDate = "" Then
                If pstrFormat = "ACK" OrElse pstrFormat = "CONFIRMATION" Then ' Event Product - Confirmation Letter
                    strRunMode = "PROD"
                Else
                    strRunMode = "RE-PRINT"
                End If
            Else
                strRunMode = "RE-PRINT"
            End If

            ' Outside INV200 the range collapses to the single order, overwriting any range found
            ' above; for order "1001" both the from and to values become "1001".
            If pstrCalledFrom <> "INV200" Then
                tmpFromOrderNo = pstrOrderNo
            End If
            If pstrCalledFrom <> "INV200" Then
                tmpToOrderNo = pstrOrderNo
            End If

            ' Without an explicit GroupBy, invoice output sorts and groups by INVOICE_NO and
            ' everything else by ORDER_NO; a supplied GroupBy is used for both sort and group.
            If GroupBy = "" Then
                If pstrFormat = "INV" Then
                    tmpSortOrder = "INVOICE_NO"
                Else
                    tmpSortOrder = "ORDER_NO"
                End If
                If pstrFormat = "INV" Then
                    tmpGroupBy = "INVOICE_NO"
                Else
                    tmpGroupBy = "ORDER_NO"
                End If
            Else
                tmpGroupBy = GroupBy
                tmpSortOrder = GroupBy
            End If

            ' The company name and tax control string come from the cached organization unit of
            ' the current business context and reach the report as plain parameters, the latter as
            ' VatFlag.
            strCompanyName = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).OrganizationUnitName
            strVatFlag = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).TaxControlString
            ' When the caller gives no filter, the default matches the invoice list or else this
            ' order's lines. The resulting clause feeds both the detail query and the stored
            ' procedure's additional filter, whereas orderNumWhereClause above only served the
            ' range lookup.
            If pstrWhereClause.Trim(CChar(" ")) = "" Then
                If pstrInvoiceNumbers.Trim(CChar(" ")) <> "" Then
                    pstrWhereClause = "Order_detail.Invoice_No in (" & pstrInvoiceNumbers & ")"
                Else
                    pstrWhereClause = "Order_detail.Order_No = " & QuoteString(pstrOrderNo)
                End If
            End If
            ' The report's CCAccepted parameter is given a single space here rather than a list of
            ' card codes.
            strCCAccepted = " "
            ' The detail rows are fetched before ProcessOrders runs and are later used only to
            ' supply customer ids to the report.
            oRequestSet = GetOrderDetails(pstrFormat, Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, pstrOrderNo, pstrInvoiceNumbers, pstrWhereClause)
            odsOrderDetails = GetDataSet(oRequestSet)

            ' Copied into the field because ProcessOrders and CreateINVorACK read the field, not a
            ' parameter, so this must happen before either call.
            If boolShowBadAddressOrders Then
                _boolShowBadAddressOrders = True
            Else
                _boolShowBadAddressOrders = False
            End If
            ' Subsystem "ALL" matches format map rows for ORD or ALL; when no row exists the name
            ' falls back to ORD660.
            _strReportName = GetReportDefinitionFile(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, pstrFormat, "ALL")
            ' Zero and non-zero balance orders are both included, with zero credit and debit
            ' balances and no fully-paid restriction; the report is rendered only if both stored
            ' procedure calls succeed.
            If ProcessOrders(TRSJobID, pstrFormat, strRunMode, True, True, tmpFromOrderNo, tmpToOrderNo, tmpSortOrder, tmpGroupBy, 0, 0, pstrWhereClause, False, pstrLineStatus) Then
                strReportFile = CreateINVorACK(CStr(TRSJobID), strCompanyName, pstrFormTitle, strVatFlag, strCCAccepted, pstrFormat, pstrCalledFrom, odsOrderDetails)
            End If
            Return strReportFile
        End Function

        ''' <summary>
        ''' Runs a MIN/MAX query over order lines joined to their masters, limited to the current
        ''' organization and unit, and writes the bounds into the ByRef arguments. pstrWhereClause
        ''' follows "Where" directly, so it must be a non-empty condition. Exceptions are rethrown
        ''' unchanged after the Finally block clears the locals.
        ''' </summary>
        Public Sub GetFromToOrderNos(ByRef pstrFromOrderNo As String, ByRef pstrToOrderNo As String, ByVal pstrWhereClause As String)
            Dim oRequestSet As RequestSet
            Dim odsCollOrderNos As DataSet
            Dim strEventOrderLineQuery As StringBuilder
            Dim oRequest As SimpleRequest
            strEventOrderLineQuery = New StringBuilder
            With strEventOrderLineQuery
                .Append("Select Min(order_detail.Order_No) as FromOrderNo,Max(order_detail.Order_No) as ToOrderNo from Order_detail,order_master ")
                .Append(" Where " & pstrWhereClause)
                .Append(" And order_detail.Org_Id = " & QuoteString(Me.BusinessContext.OrgId))
                .Append(" And order_detail.Org_Unit_Id = " & QuoteString(Me.BusinessContext.OrgUnitId))
                .Append(" And order_master.order_no=order_detail.order_no")

            End With
            oRequestSet = New CALNENIX.DataAccess.RequestSet
            Try
                ' The first constructor argument only labels the request.
                oRequest = New SimpleRequest("INV620_DEFERRED_AUTH", strEventOrderLineQuery.ToString, Nothing)
                oRequestSet.Add(oRequest)
                odsCollOrderNos = GetDataSet(oRequestSet)
                ' An aggregate over no matching rows still returns one row whose values are NULL,
                ' so the DBNull checks decide whether a range was found; the arguments keep their
                ' prior values otherwise.
                If Not odsCollOrderNos Is Nothing And odsCollOrderNos.Tables(0).Rows.Count > 0 Then
                    If odsCollOrderNos.Tables(0).Rows(0).Item("FromOrderNo") IsNot System.DBNull.Value AndAlso _
                       odsCollOrderNos.Tables(0).Rows(0).Item("ToOrderNo") IsNot System.DBNull.Value Then
                        pstrFromOrderNo = CStr(odsCollOrderNos.Tables(0).Rows(0).Item("FromOrderNo"))
                        pstrToOrderNo = CStr(odsCollOrderNos.Tables(0).Rows(0).Item("ToOrderNo"))
                    End If
                End If
            Catch ex As Exception
                Throw
            Finally
                strEventOrderLineQuery = Nothing
                odsCollOrderNos = Nothing
                oRequestSet = Nothing
                oRequest = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Builds a comma-separated list of active RECEIPT_TYPE codes whose OPTION_1 starts with
        ''' CC, in the order the collection returns them. An ORD CC_ACCEPTED application parameter,
        ''' when present and neither empty nor "DEFAULT", replaces that list outright. Example:
        ''' codes A and B give "A, B"; a parameter value "X" returns just "X".
        ''' </summary>
        Public Function GetCCAccepted() As String
            Dim oRCodes As IApplicationCodes
            Dim oRParameters As IApplicationParameters
            Dim strQuery As StringBuilder
            Dim strCCAccepted As String
            Dim i As Integer

            oRCodes = GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationCodes")
            oRParameters = GetCollection(NamespaceEnum.ApplicationInfo, "ApplicationParameters")
            strQuery = New StringBuilder
            strCCAccepted = ""
            With oRCodes
                .Filter.Add("Type", "RECEIPT_TYPE")
                With strQuery
                    ' Added as a free-text filter item, so the condition is raw SQL combined with
                    ' the Type filter above.
                    .Append("  ACTIVE_FLAG = 'Y' AND OPTION_1 like " & QuoteString("CC%"))
                End With
                .Filter.Add(New FilterItem(strQuery.ToString()))
                .Fill()
                If .Count > 0 Then
                    For i = 0 To .Count - 1
                        ' The separator is added only after the first code, so the list has no
                        ' leading or trailing comma.
                        If strCCAccepted <> "" Then
                            strCCAccepted &= ", " & oRCodes(i).Code
                        Else
                            strCCAccepted = oRCodes(i).Code
                        End If
                    Next

                End If
            End With

            With oRParameters
                .Filter.Add("Subsystem", "ORD")
                .Filter.Add("ParameterName", "CC_ACCEPTED")
                .Fill()
                If .Count > 0 Then
                    If .Item(0).ParameterValue <> "DEFAULT" AndAlso .Item(0).ParameterValue <> "" Then
                        strCCAccepted = (.Item(0).ParameterValue)
                    End If
                End If
            End With
            Return strCCAccepted
        End Function

        ''' <summary>
        ''' Collects the report parameters and renders _strReportName through ShowReport, returning
        ''' the name it gives back. Customer ids come from the detail rows: the first row supplies
        ''' the bill customer and the order-level ship customer, and every row adds its own ship ids
        ''' under indexed keys. With no dataset or an empty first table, empty strings and Nothing
        ''' are passed instead.
        ''' </summary>
        Public Function CreateINVorACK(ByVal pstrJobID As String, _
                                        ByVal pstrOrgUnitName As String, _
                                        ByVal pstrFormTitle As String, _
                                        ByVal pstrVatFlag As String, _
                                        ByVal pstrCCAccepted As String, _
                                        ByVal pstrFormat As String, _
                                        ByVal pstrCalledFrom As String, _
                                        Optional ByRef podsOrderDetails As DataSet = Nothing) As String

            Dim tmpParams As New System.Collections.Specialized.NameValueCollection()
            Dim tmpRptName As String = ""

            Try
                With tmpParams
                    .Add("FORMTITLE", pstrFormTitle)
                    .Add("VatFlag", pstrVatFlag)
                    .Add("CCAccepted", pstrCCAccepted)
                    .Add("Format", pstrFormat)
                    ' NameValueCollection stores strings, so with Option Strict Off the server
                    ' date and time are converted implicitly using the current culture's
                    ' formatting.
                    .Add("PROCESSDATE", App.ServerDateTime.Date)
                    .Add("PROCESSTIME", App.ServerDateTime)
                    .Add("JOB_ID", pstrJobID)
                    ' Calls other than INV200 always print bad-address invoices; INV200 follows
                    ' the flag GenerateInvoice stored.
                    If pstrCalledFrom <> "INV200" Then
                        .Add("PrintInvoiceForBadAddress", "Y")
                    Else
                        If _boolShowBadAddressOrders Then
                            .Add("PrintInvoiceForBadAddress", "Y")
                        Else
                            .Add("PrintInvoiceForBadAddress", "N")
                        End If
                    End If
                    .Add("MessageText", "")

                    .Add("CREDIT_COMMENTS", " ")
                    .Add("DEBIT_COMMENTS", " ")
                    .Add("COMMENTS", " ")
                    .Add("APPLICATION", "SCREEN")

                End With
                If Not podsOrderDetails Is Nothing Then
                    If podsOrderDetails.Tables(0).Rows.Count > 0 Then
                        Dim nvcCustId As New System.Collections.Specialized.NameValueCollection
                        Dim boolGetFirstPage As Boolean = False
                        Dim intVal As Integer
                        ' Keys are numbered by row index, so two rows yield
                        ' Ship_Master_Customer_ID0, Ship_SUB_Customer_ID0,
                        ' Ship_Master_Customer_ID1 and Ship_SUB_Customer_ID1.
                        For intVal = 0 To podsOrderDetails.Tables(0).Rows.Count - 1
                            nvcCustId.Add("Ship_Master_Customer_ID" & intVal.ToString(), podsOrderDetails.Tables(0).Rows(intVal).Item("Ship_Master_Customer_Id").ToString())
                            nvcCustId.Add("Ship_SUB_Customer_ID" & intVal.ToString(), podsOrderDetails.Tables(0).Rows(intVal).Item("Ship_Sub_Customer_Id").ToString())
                        Next
                        ' Row 0 depends on GetOrderDetails ordering by bill customer, and the OM_
                        ' columns are the order-level ship ids aliased in that query.
                        tmpRptName = ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, _strReportName, tmpParams, False, _
                    CStr(podsOrderDetails.Tables(0).Rows(0).Item("Bill_Master_Customer_Id")), CStr(podsOrderDetails.Tables(0).Rows(0).Item("Bill_Sub_Customer_Id")), CStr(podsOrderDetails.Tables(0).Rows(0).Item("OM_Ship_Master_Customer_Id")), CStr(podsOrderDetails.Tables(0).Rows(0).Item("OM_Ship_Sub_Customer_Id")), pstrFormat, nvcCustId)
                    Else
                        tmpRptName = ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, _strReportName, tmpParams, False, "", "", "", "", "", Nothing)
                    End If
                Else
                    tmpRptName = ThirdPartyInterfaces.BusinessObjectsInterface.ShowReport(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, _strReportName, tmpParams, False, "", "", "", "", "", Nothing)
                End If
                Return tmpRptName
            Catch ex As Exception
                Throw ex
            Finally
                tmpParams = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Makes two stored procedure calls in a fixed order: AddUserDefinedTypeToTempDB first,
        ''' then ORD660_SP with the job id, organization context, format, run mode, order range,
        ''' sort, grouping, balances and filter flags. A failed first call returns False without
        ''' running the second. Success of the second call is the only outcome checked, so the error
        ''' code and message outputs do not affect the result.
        ''' </summary>
        Public Function ProcessOrders(ByVal plngJobId As Long, ByVal pstrFormat As String, _
                                    ByVal pstrRunMode As String, _
                                    ByVal pboolPrint0BalanceOrders As Boolean, _
                                    ByVal pboolPrintNon0BalanceOrders As Boolean, _
                                    ByVal pstrReprintFromOrderNo As String, _
                                    ByVal pstrReprintToOrderNo As String, _
                                    ByVal pstrSortOrder As String, _
                                    ByVal pstrGroupBy As String, _
                                    ByVal pmnCRBalance As Decimal, _
                                    ByVal pnDRBalance As Decimal, _
                                    ByVal pstrFilter As String, _
                                    ByVal pboolIncludeFullyPaidItemsOnly As Boolean, _
                                    Optional ByVal pstrLineStatus As String = "") As Boolean

            Dim strStoredProcedure As IStoredProcedureRequest
            Dim oQueyrRequest As IQueryRequest
            Dim oQueryResult As IQueryResult

            'Add User Defined Table Variables to the Temp DB for the process
            strStoredProcedure = New StoredProcedureRequest("AddUserDefinedTypeToTempDB")
            oQueyrRequest = New QueryRequest(strStoredProcedure, Nothing)
            oQueryResult = App.Execute(oQueyrRequest)

            If Not oQueryResult.Success Then
                Return False
            End If

            strStoredProcedure = New StoredProcedureRequest("ORD660_SP")
            With strStoredProcedure.InvocationParameters
                .Add(New StoredProcedureParameterItem("pn_Trs_Job_ID", plngJobId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_Org_ID", Me.BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_Org_Unit_ID", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_FORMAT", pstrFormat, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_Run_Mode", pstrRunMode, ParameterDirection.Input))
                ' Each Boolean argument is sent as a "Y" or "N" string.
                If pboolPrint0BalanceOrders Then
                    .Add(New StoredProcedureParameterItem("pv_PRN_ZERO_BALANCE_ORDER", "Y", ParameterDirection.Input))
                Else
                    .Add(New StoredProcedureParameterItem("pv_PRN_ZERO_BALANCE_ORDER", "N", ParameterDirection.Input))
                End If
                If pboolPrintNon0BalanceOrders Then
                    .Add(New StoredProcedureParameterItem("pv_PRN_NONZERO_BALANCE_ORDER", "Y", ParameterDirection.Input))
                Else
                    .Add(New StoredProcedureParameterItem("pv_PRN_NONZERO_BALANCE_ORDER", "N", ParameterDirection.Input))
                End If
                .Add(New StoredProcedureParameterItem("pv_INCL_SCHED_PAYMENTS_IN_BAL_CAL", "Y", ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_REPRN_FROM_ORDERNO", pstrReprintFromOrderNo, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_REPRN_TO_ORDERNO", pstrReprintToOrderNo, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_SORT", pstrSortOrder, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pv_Group_By", pstrGroupBy, ParameterDirection.Input))
                ' The Decimal balances are converted to Single for these parameters.
                .Add(New StoredProcedureParameterItem("pn_CR_Balance", CType(pmnCRBalance, Global.System.Single), ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("pn_DR_Balance", CType(pnDRBalance, Global.System.Single), ParameterDirection.Input))
                ' An empty filter is replaced by " 1=1 ", which matches every row, so the
                ' parameter is never blank.
                If pstrFilter <> "" Then
                    .Add(New StoredProcedureParameterItem("pv_Additional_Filter", pstrFilter))
                Else
                    .Add(New StoredProcedureParameterItem("pv_Additional_Filter", " 1=1 "))
                End If

                ' Only a non-empty status is wrapped by QuoteString; an empty status is passed
                ' through as an empty string.
                If pstrLineStatus <> "" Then
                    pstrLineStatus = QuoteString(pstrLineStatus)
                End If
                .Add(New StoredProcedureParameterItem("pv_Line_Status", pstrLineStatus, ParameterDirection.Input))

                If pboolIncludeFullyPaidItemsOnly Then
                    .Add(New StoredProcedureParameterItem("pv_Include_Fully_Paid_Items_Only_Flag", "Y", ParameterDirection.Input))
                Else
                    .Add(New StoredProcedureParameterItem("pv_Include_Fully_Paid_Items_Only_Flag", "N", ParameterDirection.Input))
                End If
                ' Reads the field set by GenerateInvoice just before this call.
                If _boolShowBadAddressOrders Then
                    .Add(New StoredProcedureParameterItem("pv_Include_Bad_Address_Records_Flag", "Y", ParameterDirection.Input))
                Else
                    .Add(New StoredProcedureParameterItem("pv_Include_Bad_Address_Records_Flag", "N", ParameterDirection.Input))
                End If

                .Add(New StoredProcedureParameterItem("pn_Err_Code", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("pv_Err_Msg", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("pv_Log_Msg", "", ParameterDirection.Output))
                .Add(New StoredProcedureParameterItem("pv_Application", "SCREEN", ParameterDirection.Input))
            End With

            oQueyrRequest = New QueryRequest(strStoredProcedure, Nothing)
            oQueryResult = App.Execute(oQueyrRequest)

            If Not oQueryResult.Success Then
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' Builds, but does not execute, the order detail query that GenerateInvoice runs through
        ''' GetDataSet. Lines are joined to their master, the ship and bill customers, the financial
        ''' view, line and fulfillment status codes, and one address row. Order number, invoice
        ''' list, organization and extra clause narrow the set, and results are ordered by bill
        ''' customer, order and line so the first row carries the first bill customer.
        ''' </summary>
        Public Function GetOrderDetails(ByVal pstrFormat As String, _
                                        ByVal pstrOrgID As String, _
                                        ByVal pstrOrgUnitID As String, _
                                        ByVal pstrOrderNo As String, _
                                        ByVal pstrInvoiceNumbers As String, _
                                        ByVal pstrWhereClause As String) As RequestSet
            Dim oRequest As SimpleRequest, oRequestSet As RequestSet
            Dim strQuery As StringBuilder

            strQuery = New StringBuilder
            With strQuery
                .Append("Select Order_Master.po_number, Order_Master.Order_No, Order_Master.Order_Date,Order_Master.Org_Id, ")
                .Append("Order_Master.Org_Unit_Id, Order_Detail.Base_Unit_Discount, Order_Detail.Base_Extended_Amount, ")
                .Append("Order_Detail.Base_Adjustment, Order_Detail.Invoice_No, Order_Detail.Base_Unit_Price, Order_Detail.Base_Ship_Amount, ")
                .Append("Order_Detail.Fulfill_Status_Code, Order_Detail.Order_Qty, Order_Detail.Line_Status_Code, ")
                .Append("Order_Detail.Base_Tax_Amount, Order_Detail.Product_Code, Order_Detail.Product_Id, ")
                .Append("Order_Detail.Description, Order_Detail.Actual_Tax_Amount, Order_Detail.Actual_Ship_Amount, ")
                .Append("Order_Detail.Base_Total_Amount, Order_Detail.Actual_Total_Amount, Order_Detail.Comments, ")
                .Append("Order_Detail.Comments_On_Invoice_Flag, Order_Detail.Invoice_Print_Date, Order_Detail.Invoice_Method_Code, ")
                .Append("Order_Detail.Vat_Category_Code, Order_Detail.Currency_Code, Order_Detail.XRate, Order_Detail.Ship_Master_Customer_Id, ")
                .Append("Order_Detail.Ship_Sub_Customer_Id, Order_Detail.Line_Type_Code, Order_Master.Bill_Master_Customer_Id, Order_Master.Bill_Sub_Customer_Id, ")
                .Append("Order_Master.Bill_Address_Id, Order_Master.Ship_Address_Id, Order_Master.ACK_Letter_Method_Code, ")
                .Append("Order_Master.ACK_Letter_Print_Date, Cus.Label_Name As BillCustomer, Customer.Label_Name As ShipCustomer, ")
                ' In SQL a NULL in any of the three amounts makes Prepayment NULL for that line.
                .Append("(Order_Far_Detail_vw.Base_Paid_Amount + Base_Transfer_Amount + Base_Refund_Amount) As Prepayment, ")
                .Append("Prorate_Flag As LinkToSuppress, Order_Detail.Order_Line_No, Order_Detail.Line_Level, Order_Detail.Related_Line_No, Cus_Address_vw.Formatted_Address, ")
                .Append("Cus_Address_vw.Formatted_Detail, Cus_Address_vw.Address_Status_Code, Cus_Address_vw.Address_Type_Code, City , ")
                .Append("State, Postal_Code, Country_Code, APP_Code.Descr, Order_Far_Detail_VW.Base_WriteOff_Amount, ")
                .Append("Order_Detail.Agency_Unit_Discount, Order_Master.Order_Status_Code, ")
                ' Aliased with an OM_ prefix to keep the master-level ship customer apart from the
                ' detail-level ship columns; CreateINVorACK reads these exact names.
                .Append("Order_Master.Ship_Master_Customer_Id as OM_Ship_Master_Customer_Id, ")
                .Append("Order_Master.Ship_Sub_Customer_Id as OM_Ship_Sub_Customer_Id, Order_Far_Detail_vw.Future_Payment, ")
                .Append("App_Code.Code, App_Code.Subsystem, App_Code.Type, Customer.Master_Customer_Id, Customer.Sub_Customer_Id, ")
                .Append("Order_Detail.Order_No as Expr1, Cus.Master_Customer_Id as Expr2, Cus.Sub_Customer_Id as Expr3 ")
                .Append(", Order_Detail.BASE_CANCELLATION_AMOUNT ")
                .Append(", Order_Detail.coupon_code as coupon_code, Order_Detail.base_coupon_amount as base_coupon_amount, Order_Detail.actual_coupon_amount as actual_coupon_amount ")
                ' ISNULL turns missing tax, space credit and trade amounts into 0 so the report
                ' receives numbers for these columns.
                .Append(", isnull(Order_Detail.Base_Sales_Tax_Amount,0) as  Base_Sales_Tax_Amount ")
                .Append(", isnull(Order_Detail.Base_Vat_Tax_Amount,0) Base_Vat_Tax_Amount ")
                .Append(", isnull(Order_Detail.Actual_Sales_Tax_Amount,0) as  Actual_Sales_Tax_Amount ")
                .Append(", isnull(Order_Detail.Actual_Vat_Tax_Amount,0) Actual_Vat_Tax_Amount ")
                .Append(", isnull(Order_Detail.BASE_SPACE_CREDIT_AMOUNT,0) as  BASE_SPACE_CREDIT_AMOUNT ")
                .Append(", isnull(Order_Detail.BASE_TRADE_FOR_SERVICE_AMOUNT,0) BASE_TRADE_FOR_SERVICE_AMOUNT ")
                .Append(",  APP_CODE_B.Descr as FULFILL_STATUS_DESCR ")
                .Append(", isnull(Order_Detail.ACTUAL_SPACE_CREDIT_AMOUNT,0) as  ACTUAL_SPACE_CREDIT_AMOUNT ")
                .Append(", isnull(Order_Detail.ACTUAL_TRADE_FOR_SERVICE_AMOUNT,0) ACTUAL_TRADE_FOR_SERVICE_AMOUNT, ")
                .Append(" Order_Far_Detail_vw.Future_Payment, Order_Detail.base_Unit_Discount, Order_Detail.base_Extended_Amount, ")
                .Append(" Order_Detail.base_Adjustment, Order_Detail.base_Unit_Price, ")
                .Append(" Order_Detail.Base_CANCELLATION_AMOUNT, Order_Detail.AGENCY_UNIT_DISCOUNT, ")
                .Append(" Order_Far_Detail_VW.base_WriteOff_Amount ")
                .Append("From Order_Detail, Order_Master, Customer, Customer cus, Order_Far_Detail_vw, Cus_Address_vw, APP_Code, APP_Code APP_CODE_B ")
                .Append("Where Order_Master.Order_No = Order_Detail.Order_No ")
                .Append("And Order_Detail.Ship_Master_Customer_Id = Customer.Master_Customer_Id And App_Code.Subsystem = Order_detail.Subsystem And App_Code_B.Subsystem = Order_detail.Subsystem ")
                .Append("And Order_Detail.Ship_Sub_Customer_Id = Customer.Sub_Customer_Id And APP_Code.Type = 'LINE_STATUS' And APP_Code_B.Type = 'FULFILL_STATUS' ")
                .Append("And Order_Master.Bill_Master_Customer_Id = cus.Master_Customer_Id And Order_Detail.Line_Status_Code = APP_Code.Code And Order_Detail.FULFILL_Status_code = APP_Code_B.Code ")
                .Append("And Order_Master.Bill_Sub_Customer_Id = cus.Sub_Customer_Id ")
                .Append("And Order_Detail.Order_No = Order_Far_Detail_vw.Order_No And Order_Detail.Order_Line_No = Order_Far_Detail_vw.Order_Line_No ")
                ' Invoices join the bill-to address, and every other format joins the ship-to
                ' address, matching address id and type code.
                If pstrFormat = "INV" Then
                    .Append("And Order_Master.Bill_Master_Customer_Id = Cus_Address_vw.Master_Customer_Id ")
                    .Append("And Order_Master.Bill_Sub_Customer_Id = Cus_Address_vw.Sub_Customer_Id And Order_Master.Bill_Address_Id = Cus_Address_vw.Cus_Address_Id ")
                    .Append("And Order_Master.Bill_Address_Type_Code = Cus_Address_vw.Address_Type_Code ")
                Else
                    .Append("And Order_Master.Ship_Master_Customer_Id = Cus_Address_vw.Master_Customer_Id ")
                    .Append("And Order_Master.Ship_Sub_Customer_Id = Cus_Address_vw.Sub_Customer_Id And Order_Master.Ship_Address_Id = Cus_Address_vw.Cus_Address_Id ")
                    .Append("And Order_Master.Ship_Address_Type_Code = Cus_Address_vw.Address_Type_Code ")
                End If
                ' The invoice list is applied only for invoice output, and like the order number
                ' it may repeat a condition already present in pstrWhereClause.
                If pstrInvoiceNumbers <> "" And pstrFormat = "INV" Then
                    .Append(" And Order_Detail.Invoice_No IN (" & pstrInvoiceNumbers & ")")
                End If
                If pstrOrderNo <> "" Then
                    .Append(" And Order_Master.Order_No = " & QuoteString(pstrOrderNo))
                End If
                .Append(" And Order_Master.Org_Id = " & QuoteString(pstrOrgID))
                .Append(" And Order_Master.Org_Unit_Id = " & QuoteString(pstrOrgUnitID))
                ' The extra clause is appended as one more AND condition after the organization
                ' filters.
                If pstrWhereClause.Trim(CChar(" ")) <> "" Then
                    .Append(" and ")
                    .Append(pstrWhereClause)
                End If
                .Append(" Order By Order_Master.Bill_Master_Customer_Id, Order_Master.Bill_Sub_Customer_Id, Order_Detail.Order_No, Order_Detail.Order_Line_No")
            End With

            oRequestSet = New CALNENIX.DataAccess.RequestSet
            oRequest = New CALNENIX.DataAccess.SimpleRequest("Order Details Information", strQuery.ToString, Nothing)
            oRequestSet.Add(oRequest)
            Return oRequestSet
        End Function

        ''' <summary>
        ''' Looks up the report definition in ORD660_FORMAT_MAP for the organization, unit, output
        ''' code and subsystem; "ALL" or "ORD" match rows for either, and any other subsystem must
        ''' match exactly. The first row's file name is returned with ".RPT" removed, so "X.RPT"
        ''' becomes "X"; String.Replace is case-sensitive, so "x.rpt" is returned unchanged. With no
        ''' row the name "ORD660" is used.
        ''' </summary>
        Public Function GetReportDefinitionFile(ByVal pstrOrgID As String, ByVal pstrOrgUnitID As String, Optional ByVal pstrOutputFormat As String = "INV", Optional ByVal pstrSubSystem As String = "ALL") As String
            Dim oRequest As CALNENIX.DataAccess.SimpleRequest, oRequestSet As CALNENIX.DataAccess.RequestSet
            Dim odsReportDefinitionFile As DataSet
            Dim strQuery As StringBuilder
            Dim tmpRptName As String
            strQuery = New StringBuilder
            With strQuery
                .Append("Select  REPORT_DEFINITION_FILE  ")
                .Append("From ORD660_FORMAT_MAP OFM  ")
                .Append("Where OFM.Org_Id = " & QuoteString(pstrOrgID))
                .Append(" And OFM.Org_Unit_Id = " & QuoteString(pstrOrgUnitID))
                If pstrSubSystem = "ALL" OrElse pstrSubSystem = "ORD" Then
                    .Append(" AND OFM.SUBSYSTEM in ('ORD', 'ALL') ")
                Else
                    .Append(" AND OFM.SUBSYSTEM = " & QuoteString(pstrSubSystem))
                End If

                .Append(" And OFM.REPORT_OUTPUT_CODE = " & QuoteString(pstrOutputFormat))
            End With
            oRequestSet = New CALNENIX.DataAccess.RequestSet
            oRequest = New CALNENIX.DataAccess.SimpleRequest("Report Deefinition Information", strQuery.ToString, Nothing)
            oRequestSet.Add(oRequest)
            odsReportDefinitionFile = GetDataSet(oRequestSet)
            If Not odsReportDefinitionFile Is Nothing AndAlso odsReportDefinitionFile.Tables(0).Rows.Count > 0 Then
                tmpRptName = CStr(odsReportDefinitionFile.Tables(0).Rows(0).Item(0))
                Return tmpRptName.Replace(".RPT", "")
            End If
            Return "ORD660"
        End Function

        ''' <summary>
        ''' Refuses orders created in preview mode with an InvalidOperationException, then calls
        ''' RemoveDirtyOrderLines on every order before the base save, which is where this
        ''' collection's BeforeSave and AfterSave handlers come into play.
        ''' </summary>
        Public Overrides Function Save() As Boolean
            If CreateOrderInPreviewMode Then
                Throw New InvalidOperationException("This order cannot be saved as this was created in Preview mode.")
            End If

            For Each order As IOrderMaster In Me
                order.RemoveDirtyOrderLines()
            Next

            Return MyBase.Save()
        End Function

        ''' <summary>
        ''' Creates new CALNENIX order
        ''' </summary>
        ''' <param name="ProductId"></param>
        ''' <param name="CustomerID"></param>
        ''' <param name="SubCustomerId"></param>
        ''' <returns>OrderMaster object base on the length of CustomerId</returns>
        ''' <remarks>If CustomerId Length greater than 0,It adds the Product to particular order Master along with customerId.
        ''' If "" or 0, it adds the product for order having no Customer Id</remarks>
        Public Overrides Function CreateNewOrder(ByVal ProductId As Long, ByVal CustomerID As String, ByVal SubCustomerId As Integer, Optional ByVal ContractId As Long = 0) As IOrderMaster

            ' Adds a new order in short-form fill mode and optionally attaches a contract, ship
            ' customer and product. If the contract id reads back as 0 after assignment, Nothing
            ' is returned. The product is added only when a ship customer resolves; otherwise the
            ' order comes back without lines. CustomerID must not be Nothing because its Length is
            ' read.
            Dim oNewOrder As IOrderMaster = Nothing

            ' By default we always want to create shortform orders including those with customer information
            Me.FillMode = CollectionFillModeEnum.ShortformMode

            '   Add a new order to system
            oNewOrder = AddNew()

            ' If contractId is set, set it on the order
            If ContractId <> 0 Then
                oNewOrder.AdvertisingContractId = ContractId

                ' Reading the id back after assignment is the check that the contract was
                ' accepted.
                If oNewOrder.AdvertisingContractId = 0 Then
                    Return Nothing
                End If

            End If

            If CustomerID.Length > 0 Then
                oNewOrder.ShipMasterCustomerId = CustomerID
                oNewOrder.ShipSubCustomerId = SubCustomerId
            End If

            If oNewOrder.ShipToCustomer IsNot Nothing Then      ' The customer may have been created on the spot.
                oNewOrder.AddProduct(ProductId)
            End If

            Return oNewOrder

        End Function

        ''' <summary>
        ''' Adds a new order, sets ship and bill customers, and optionally adds one product line
        ''' with its rate structure, rate code and ship-via. If a ship customer id is given but no
        ''' customer resolves, the bare order is returned before any bill or product data is set.
        ''' Without a product, passing any other line setting raises an InvalidParameterIssue on
        ''' ProductId instead.
        ''' </summary>
        Public Overrides Function CreateNewOrder(ShipCustomerId As String, Optional ShipSubCustomerId As Integer = 0, Optional ProductID As Integer = 0, Optional RateStructure As String = Nothing, Optional RateCode As String = Nothing, Optional ShipVia As String = Nothing, Optional Quantity As Integer = 1, Optional BillCustomerId As String = Nothing, Optional BillSubCustomerId As Integer = 0) As IOrderMaster
            Dim order As IOrderMaster = AddNew()
            Dim detail As IOrderDetail

            If ShipCustomerId IsNot Nothing AndAlso ShipCustomerId.Length > 0 Then
                order.ShipMasterCustomerId = ShipCustomerId
                order.ShipSubCustomerId = ShipSubCustomerId

                If order.ShipToCustomer Is Nothing Then
                    Return order
                End If
            End If

            ' In Visual Basic string comparison Nothing equals "", so a Nothing BillCustomerId
            ' skips this block just like an empty one.
            If BillCustomerId <> "" Then
                ' Bill customer is not sent and sent but different from ship to customer (donations, etc)
                order.BillMasterCustomerId = BillCustomerId
                order.BillSubCustomerId = BillSubCustomerId
            End If

            If RateStructure IsNot Nothing Then
                ' The order-level rate structure is set from its own code list, separate from the
                ' line-level override further down.
                order.RateStructure = order.RateStructure.List(RateStructure).ToCodeObject()
            End If

            ' Clean up descriptions (remove blank descriptions for which we throw errors on the screen).
            Dim key As String = InvalidParameterIssue.GetKey(Nothing)
            If ValidationIssues.Contains(key) Then
                ValidationIssues.Remove(key)
            End If

            If ProductID > 0 Then
                detail = order.Details.AddNew()
                ' PreventRecursion stays True only while ProductId and OrderQuantity are assigned,
                ' and is reset before AddProduct runs.
                detail.PreventRecursion = True
                detail.ProductId = ProductID
                detail.OrderQuantity = Quantity
                detail.PreventRecursion = False

                order.AddProduct(detail)

                ' Changing the product will set the default rate structure.
                ' Some subsystems will not have a rate structure, so only set it if given a value
                ' because trying to set a value when the list is empty will cause a validation error
                If RateStructure IsNot Nothing AndAlso Not CALNENIX.Common.Utilities.StringsEqual(detail.RateStructureString, RateStructure) Then
                    detail.RateStructure.Code = RateStructure
                End If

                If RateCode IsNot Nothing AndAlso Not Utilities.StringsEqual(detail.RateCodeString, RateCode) Then
                    detail.RateCode.Code = RateCode
                End If

                If ShipVia IsNot Nothing AndAlso Not Utilities.StringsEqual(detail.ShipViaCodeString, ShipVia) Then
                    detail.ShipViaCode.Code = ShipVia
                End If
            ElseIf Quantity <> 1 OrElse RateStructure IsNot Nothing OrElse RateCode IsNot Nothing OrElse ShipVia IsNot Nothing Then
                ValidationIssues.Add(New InvalidParameterIssue(Nothing, "ProductId", "CreateNewOrder"))

                ' The issue is dropped at once if it has already been responded to.
                If ValidationIssues(key).Responded Then
                    ValidationIssues.Remove(key)
                End If
            End If

            Return order
        End Function

        Public Overrides Sub Fill()
            MyBase.Fill(False)
        End Sub

        Private Function GetDataForBenefitOfDetails(oDetails As IOrderDetails) As String

            Dim benefits As New List(Of String)

            For Each oG As IOrderDetail In oDetails
                If oG.UpdateableBenefitsOnSave.Count > 0 Then
                    For Each Bnft In oG.UpdateableBenefitsOnSave
                        benefits.Add(String.Format("{0}|{1}|{2}|{3}|{4}", oG.OrderNumber, oG.OrderLineNumber, Bnft.Item1, Bnft.Item2, Bnft.Item3))
                    Next
                End If
            Next

            If benefits.Count > 0 Then
                Return String.Join(",", benefits)
            End If

            Return String.Empty
        End Function

        Public Overrides Sub GetObjectData(info As SerializationInfo, context As StreamingContext)

            MyBase.GetObjectData(info, context)

            If Not String.IsNullOrEmpty(Me.WorkflowId) Then
                info.AddValue("THE_WORKFLOW_ID", Me.WorkflowId, GetType(String))
            End If

            If Not String.IsNullOrEmpty(Me.WorkflowName) Then
                info.AddValue("THE_WORKFLOW_NAME", Me.WorkflowName, GetType(String))
            End If
            If Not String.IsNullOrEmpty(Me.SegmentQualifier1) Then
                info.AddValue("THE_SEGMENT_QUALIFIER_1", Me.SegmentQualifier1, GetType(String))
            End If
            If Not String.IsNullOrEmpty(Me.SegmentQualifier2) Then
                info.AddValue("THE_SEGMENT_QUALIFIER_2", Me.SegmentQualifier2, GetType(String))
            End If

            Dim temp = String.Empty
            Dim strDetailbenifitvalues As String
            Dim strMemberPurchasedFor As String = String.Empty
            Dim _sbBenefitsAvailable As New StringBuilder

            For ii As Integer = 0 To Count - 1
                strDetailbenifitvalues = GetDataForBenefitOfDetails(Item(ii).Details)
                If Not String.IsNullOrEmpty(strDetailbenifitvalues) Then
                    ' Each order's benefit string is followed by "~", so the stored value is a
                    ' "~"-separated list of per-order comma lists.
                    _sbBenefitsAvailable.AppendFormat("{0}~", strDetailbenifitvalues)
                End If

                For j As Integer = 0 To Me.Item(ii).Details.Count - 1
                    If Me.Item(ii).Details(j).IsNewObjectFlag Then
                        ' Only lines that came from a cart item id above 0 go into the cart value,
                        ' while every new line goes into the bill-me value.
                        If Me.Item(ii).Details(j).WebShoppingCartItemId > 0 Then
                            temp = temp & String.Format("{0}|{1}|{2}|", Me.Item(ii).OrderNumber, Me.Item(ii).Details(j).OrderLineNumber.ToString, Me.Item(ii).Details(j).WebShoppingCartItemId.ToString)
                        End If
                        strMemberPurchasedFor = strMemberPurchasedFor & String.Format("{0}|{1}|{2}|", Me.Item(ii).OrderNumber, Me.Item(ii).Details(j).OrderLineNumber.ToString, Me.Item(ii).Details(j).IsBillMe.ToString)
                    End If
                Next
                ' Domestic address and primary-employer billing are taken from the first order
                ' only.
                If ii = 0 Then
                    info.AddValue("IsDomesticAddress", Me.Item(ii).IsDomesticAddress, GetType(Boolean))
                    info.AddValue("THE_BILL_PRIMARY_EMPLOYER", Me.Item(ii).CanBillPrimaryEmployer.ToString, GetType(String))
                End If
            Next

            If Not String.IsNullOrEmpty(temp) Then
                info.AddValue("THE_WEB_SHOPPING_CART_ITEM_ID", temp, GetType(String))
            End If
            If Not String.IsNullOrEmpty(strMemberPurchasedFor) Then
                info.AddValue("THE_BILL_ME_LATER", strMemberPurchasedFor, GetType(String))
            End If
            If _sbBenefitsAvailable.Length > 0 Then
                info.AddValue("UpdateableBenefitsOnSaveData", _sbBenefitsAvailable.ToString)
            End If
        End Sub

        Public Overrides Function GetDeSerializedData(OrderNumber As String, OrderLineNumber As Integer, PropertyName As String) As String
            'We are not even calling the base implementation, as the other function was returning a wrong value
            If _deSerializedData Is Nothing Then
                'Do nothing
            Else
                Dim OrderData As String = String.Empty
                If _deSerializedData.TryGetValue(PropertyName, OrderData) Then
                    If OrderData.Contains(String.Format("{0}|{1}|", OrderNumber, OrderLineNumber.ToString)) Then
                        OrderData = OrderData.Substring(OrderData.IndexOf(String.Format("{0}|{1}|", OrderNumber, OrderLineNumber.ToString)) + String.Format("{0}|{1}|", OrderNumber, OrderLineNumber.ToString).Length)
                        Return OrderData.Substring(0, OrderData.IndexOf("|"))
                    Else
                        Return OrderData
                    End If
                End If
            End If
            Return String.Empty
        End Function

        ''' <summary>
        ''' Reads the domestic-address flag captured at deserialization and converts it with CBool;
        ''' an empty value or no dictionary gives False. Assignments are ignored.
        ''' </summary>
        Public Overrides Property IsDomesticAddress As Boolean
            Get
                If _deSerializedData IsNot Nothing AndAlso Not String.IsNullOrEmpty(_deSerializedData("IsDomesticAddress")) Then
                    Return CBool(_deSerializedData("IsDomesticAddress"))
                End If
                Return False
            End Get
            Set(ByVal Value As Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Returns the raw "~"-separated benefit string from deserialization, or an empty string
        ''' when the object was not deserialized.
        ''' </summary>
        Public Overrides Property UpdateableMemberBenefitsString As String
            Get

                If _deSerializedData IsNot Nothing Then
                    Return _deSerializedData("UpdateableBenefitsOnSaveData")
                End If
                Return String.Empty
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        ''' <summary>
        ''' The first read copies the deserialized workflow and segment values into the base before
        ''' returning. Assigning a non-empty value marks the data as retrieved, so a later read
        ''' won't overwrite it; assigning an empty value leaves the flag False, and the next read
        ''' reloads from the deserialized data.
        ''' </summary>
        Public Overrides Property WorkflowId As String
            Get
                If Not _shoppingCartinfoRetrieved Then
                    getShoppingCartInfo()
                End If
                Return MyBase.WorkflowId
            End Get
            Set(value As String)
                MyBase.WorkflowId = value
                _shoppingCartinfoRetrieved = Not String.IsNullOrEmpty(value)
            End Set
        End Property

        ''' <summary>
        ''' Same lazy pattern as WorkflowId, sharing the one retrieval flag, so reading either
        ''' property loads all four deserialized values.
        ''' </summary>
        Public Overrides Property WorkflowName As String
            Get
                If Not _shoppingCartinfoRetrieved Then
                    getShoppingCartInfo()
                End If
                Return MyBase.WorkflowName
            End Get
            Set(value As String)
                MyBase.WorkflowName = value
                _shoppingCartinfoRetrieved = Not String.IsNullOrEmpty(value)
            End Set
        End Property

        ''' <summary>
        ''' Copies the deserialized workflow id, workflow name and both segment qualifiers into the
        ''' base properties, including empty values, because the constructor added every key. It
        ''' assigns through MyBase so the overriding setters don't change the flag partway through.
        ''' The flag is set True even when there is no dictionary, so this runs at most once until a
        ''' setter clears the flag.
        ''' </summary>
        Private Sub getShoppingCartInfo()

            If _deSerializedData IsNot Nothing Then
                Dim strShopingCartInfo As String = String.Empty
                If _deSerializedData.TryGetValue("THE_WORKFLOW_ID", strShopingCartInfo) Then
                    MyBase.WorkflowId = strShopingCartInfo
                End If
                If _deSerializedData.TryGetValue("THE_WORKFLOW_NAME", strShopingCartInfo) Then
                    MyBase.WorkflowName = strShopingCartInfo
                End If
                If _deSerializedData.TryGetValue("THE_SEGMENT_QUALIFIER_1", strShopingCartInfo) Then
                    MyBase.SegmentQualifier1 = strShopingCartInfo
                End If
                If _deSerializedData.TryGetValue("THE_SEGMENT_QUALIFIER_2", strShopingCartInfo) Then
                    MyBase.SegmentQualifier2 = strShopingCartInfo
                End If
            End If

            _shoppingCartinfoRetrieved = True
        End Sub

        'We will not fire events from base class when using this function, as the base class has a pattern of firing events in the Fill() function, 
        'which does not work in this case
        Public Overrides Function GetOrder(OrderNumber As String) As IOrderMaster

            ' Clears the collection and fills it by order number, continuing only when exactly one
            ' order matches; zero or several matches return Nothing. Data is then prefetched in
            ' two rounds: first the order's own related objects together with products, product
            ' web controls and payment schedules, then subsystem-specific rows that can only be
            ' chosen after the details are loaded.
            Dim tmpSubsystem As String = String.Empty
            Dim _ProductIds As IDictionary = New Dictionary(Of String, String)()
            Dim _OrderLine As IDictionary = New Dictionary(Of String, String)()
            'Fill the order number
            Me.Clear()
            Fill(OrderNumber)

            If Me.Count = 1 Then

                'Initialize Pre-Fetch
                Me.FillControl("Details").PreFetch = True
                Me.FillControl("BillToCustomer").PreFetch = True
                Me.FillControl("BillAddressInfo").PreFetch = True

                ' Ship customer and address are prefetched only when they differ from the bill
                ' customer, whose data is already being fetched.
                If Me(0).BillMasterCustomerId <> Me(0).ShipMasterCustomerId OrElse Me(0).BillSubCustomerId <> Me(0).ShipSubCustomerId Then
                    Me.FillControl("ShipToCustomer").PreFetch = True
                    Me.FillControl("ShipAddressInfo").PreFetch = True
                End If
                Me.FillControl("ShipAddressDetailInfo").PreFetch = True
                Me.FillControl("Transactions").PreFetch = True

                'Prefetch Data for Order
                Dim TmpFilter As Core.Filter = New Core.Filter(Me.Schema)
                TmpFilter.Add("OrderNumber", OrderNumber)
                TmpFilter.Add("BillMasterCustomerId", Me(0).BillMasterCustomerId)
                TmpFilter.Add("BillSubCustomerId", Me(0).BillSubCustomerId.ToString)
                TmpFilter.Add("BillAddressId", Me(0).BillAddressId.ToString)
                TmpFilter.Add("ShipMasterCustomerId", Me(0).ShipMasterCustomerId)
                TmpFilter.Add("ShipSubCustomerId", Me(0).ShipSubCustomerId.ToString)
                TmpFilter.Add("ShipAddressId", Me(0).ShipAddressId.ToString)
                TmpFilter.Add("ShipAddressTypeCode", Me(0).ShipAddressTypeCodeString)

                'Prefetch Products and Sub Details for all Order Lines for the Order
                Dim TmpQueryRequestColl As New QueryRequestCollection()
                If Global.App.SchemaCache.GetSchema("PRODUCT") Is Nothing Then
                    Me.GetCollection(NamespaceEnum.ProductInfo, "Products") 'Initialize Schema information for for products
                End If
                TmpQueryRequestColl.Add(GetProductRequest("PRODUCT", OrderNumber))

                If Global.App.SchemaCache.GetSchema("PRODUCT_WEB_CONTROL") Is Nothing Then
                    Me.GetCollection(NamespaceEnum.ProductInfo, "ProductWebControls") 'Initialize Schema information for for Products WebControls
                End If
                TmpQueryRequestColl.Add(GetProductRequest("PRODUCT_WEB_CONTROL", OrderNumber))

                If Global.App.SchemaCache.GetSchema("ORDER_PAYMENT_SCHEDULE") Is Nothing Then
                    Me.GetCollection(NamespaceEnum.OrderInfo, "OrderPaymentSchedules") 'Initialize Schema information for for OrderPaymentSchedules
                End If
                TmpQueryRequestColl.Add(GetSelectRequest("ORDER_PAYMENT_SCHEDULE", "ORDER_NO", OrderNumber))

                Me(0).ListPrefetched("PaymentSchedules")


                Me.PrefetchData(TmpFilter, TmpQueryRequestColl)

                'Build the list of Products and Order Lines for all subsystem based order lines
                For Each OrderDetailtemp As OrderDetail In Me(0).Details
                    GetSubsystemRelatedForPrefetch(OrderDetailtemp, _ProductIds, _OrderLine, tmpSubsystem)
                    OrderDetailtemp.ListPrefetched("PaymentSchedules")
                    If OrderDetailtemp.Product IsNot Nothing Then
                        OrderDetailtemp.Product.ListPrefetched("WebControl")
                    End If
                Next

                'Now we should have Products and Order Lines related to different subsystems catpured into different Dictionaries
                'based on subsystems, and we build different request for each subsystem that needs to be fetched and add it to the 
                'Query Request Collection
                TmpQueryRequestColl.Clear()
                AddOrderDetailsRelatedForPreFetch(TmpQueryRequestColl, _ProductIds, _OrderLine, tmpSubsystem, OrderNumber)

                ' PrefetchData runs again only when some subsystem needed extra rows.
                If TmpQueryRequestColl.Count > 0 Then
                    Me.PrefetchData(Nothing, TmpQueryRequestColl)
                End If

                Return Me(0)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Adds one select request per table that the order's subsystems need. Product-keyed tables
        ''' use the comma list of product ids; MBR also fetches member groups by the collected
        ''' parent products. Line-keyed tables match the order number and the comma list of line
        ''' numbers. Subsystems without a Case add nothing. Example: MTG lines "1,3" give ORDER_NO =
        ''' n AND (ORDER_LINE_NO = 1 OR ORDER_LINE_NO = 3).
        ''' </summary>
        Private Sub AddOrderDetailsRelatedForPreFetch(oQueryRequestCollection As QueryRequestCollection, ProductIds As IDictionary, OrderLines As IDictionary, MemberGroups As String, OrderNumber As String)

            For Each Subsys As DictionaryEntry In ProductIds
                Select Case Subsys.Key.ToString()
                    Case "MTG"
                        oQueryRequestCollection.Add(GetSelectRequest("MTG_PRODUCT", "PRODUCT_ID", Subsys.Value.ToString))
                        ' When a schema is not yet cached, the collection is created only to
                        ' register that table's schema.
                        If Global.App.SchemaCache.GetSchema("MTG_PRODUCT") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.MeetingInfo, "MeetingProducts")
                        End If
                    Case "INV"
                        oQueryRequestCollection.Add(GetSelectRequest("INV_PRODUCT", "PRODUCT_ID", Subsys.Value.ToString))
                        oQueryRequestCollection.Add(GetSelectRequest("INV_PRODUCT_DETAIL", "PRODUCT_ID", Subsys.Value.ToString))
                        If Global.App.SchemaCache.GetSchema("INV_PRODUCT") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryProducts")
                        End If
                        If Global.App.SchemaCache.GetSchema("INV_PRODUCT_DETAIL") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.InventoriedProductInfo, "InventoryProductDetails")
                        End If
                    Case "ECD"
                        oQueryRequestCollection.Add(GetSelectRequest("ECD_PRODUCT", "PRODUCT_ID", Subsys.Value.ToString))
                        oQueryRequestCollection.Add(GetSelectRequest("DCD_SETUP", "PRODUCT_ID", Subsys.Value.ToString))
                        If Global.App.SchemaCache.GetSchema("ECD_PRODUCT") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.DigitalContentDeliveryInfo, "DigitalContentDeliveryProducts")
                        End If
                        If Global.App.SchemaCache.GetSchema("DCD_SETUP") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.DigitalContentDeliveryInfo, "DigitalContentDeliverySetupList")
                        End If
                    Case "MBR"
                        oQueryRequestCollection.Add(GetSelectRequest("MBR_PRODUCT", "PRODUCT_ID", Subsys.Value.ToString))
                        oQueryRequestCollection.Add(GetSelectRequest("MBR_GROUP", "MEMBER_GROUP", MemberGroups))
                        oQueryRequestCollection.Add(GetSelectRequest("MBR_GROUP_DETAIL", "MEMBER_GROUP", MemberGroups))
                        If Global.App.SchemaCache.GetSchema("MBR_PRODUCT") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.MembershipInfo, "MembershipProducts")
                        End If
                        If Global.App.SchemaCache.GetSchema("MBR_GROUP") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.MembershipInfo, "MembershipGroups")
                        End If
                        If Global.App.SchemaCache.GetSchema("MBR_GROUP_DETAIL") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.MembershipInfo, "MembershipGroupDetails")
                        End If
                End Select
            Next

            For Each OrderLineNumber As DictionaryEntry In OrderLines
                Select Case OrderLineNumber.Key.ToString()
                    Case "MTG"
                        oQueryRequestCollection.Add(GetSelectRequest("ORDER_DETAIL_HOTEL", "ORDER_NO", OrderNumber, "ORDER_LINE_NO", OrderLineNumber.Value.ToString))
                        If Global.App.SchemaCache.GetSchema("ORDER_DETAIL_HOTEL") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.OrderInfo, "OrderDetailHotels")
                        End If
                    Case "FND"
                        oQueryRequestCollection.Add(GetSelectRequest("ORDER_FND_DETAIL", "ORDER_NO", OrderNumber, "ORDER_LINE_NO", OrderLineNumber.Value.ToString))
                        If Global.App.SchemaCache.GetSchema("ORDER_FND_DETAIL") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.OrderInfo, "OrderFundRaisingDetails")
                        End If
                    Case "MISC"
                        oQueryRequestCollection.Add(GetSelectRequest("ORDER_DETAIL_AWARD_NOMINATION_VW", "ORDER_NO", OrderNumber, "ORDER_LINE_NO", OrderLineNumber.Value.ToString))
                        If Global.App.SchemaCache.GetSchema("ORDER_DETAIL_AWARD_NOMINATION_VW") Is Nothing Then
                            Me.GetCollection(NamespaceEnum.OrderInfo, "OrderDetailAwardNominationViewList")
                        End If
                End Select
            Next

        End Sub

        ''' <summary>
        ''' Appends the line's product id and line number to the comma list kept for its subsystem,
        ''' creating the entry on first use; repeated product ids are kept, so one product on two
        ''' lines gives "5,5". MBR lines also add their parent product to MemberGroups, and MTG and
        ''' MISC lines mark their hotel or nominee lists as prefetched.
        ''' </summary>
        Private Sub GetSubsystemRelatedForPrefetch(Detail As IOrderDetail, ByRef ProductIds As IDictionary, ByRef OrderLines As IDictionary, ByRef MemberGroups As String)

            If ProductIds.Contains(Detail.Subsystem) Then
                ProductIds(Detail.Subsystem) = AppendValue(ProductIds(Detail.Subsystem), Detail.ProductId.ToString())
            Else
                ProductIds.Add(Detail.Subsystem, Detail.ProductId.ToString())
            End If

            If OrderLines.Contains(Detail.Subsystem) Then
                OrderLines(Detail.Subsystem) = AppendValue(OrderLines(Detail.Subsystem), Detail.OrderLineNumber.ToString)
            Else
                OrderLines.Add(Detail.Subsystem, Detail.OrderLineNumber.ToString)
            End If

            Select Case Detail.Subsystem
                Case "MBR"
                    MemberGroups = AppendValue(MemberGroups, Detail.ParentProduct)
                Case "MTG"
                    Detail.ListPrefetched("OrderDetailHotels")
                Case "MISC"
                    Detail.ListPrefetched("AwardNominee")
                Case Else
            End Select

        End Sub
        ''' <summary>
        ''' Adds a comma only when InString already has content: ("", "7") gives "7" and ("7", "9")
        ''' gives "7,9".
        ''' </summary>
        Private Function AppendValue(InString As String, Value As String) As String
            Dim Delim As String = String.Empty

            If Not String.IsNullOrEmpty(InString) Then
                Delim = ","
            End If
            Return String.Format("{0}{1}{2}", InString, Delim, Value)
        End Function

        ''' <summary>
        ''' Selects every column of TableName for products referenced by the given order's lines, by
        ''' joining ORDER_DETAIL on PRODUCT_ID and filtering on ORDER_DETAIL.ORDER_NO. ORDER_DETAIL
        ''' adds no result columns, so the rows have the shape of TableName alone.
        ''' </summary>
        Private Function GetProductRequest(TableName As String, OrderNumber As String) As IQueryRequest

            Dim oQueryRequest As IQueryRequest = Nothing
            Dim oSelectRequest As ISelectRequest = Nothing
            Dim oSelectTable As ISelectTable = Nothing
            Dim oTableJoin As TableJoin = Nothing

            oSelectRequest = New SelectRequest(TableName)
            oSelectTable = New SelectTable(TableName)
            oSelectTable.ResultColumns.SelectAllColumns = True

            oSelectRequest.Tables.Add(oSelectTable)

            oSelectTable = New SelectTable("ORDER_DETAIL")
            oSelectTable.ResultColumns.SelectAllColumns = False
            oSelectRequest.Tables.Add(oSelectTable)

            oTableJoin = New TableJoin("OD_P", "ORDER_DETAIL", TableName)
            oTableJoin.ColumnJoins.Add("PRODUCT_ID", "PRODUCT_ID", QueryOperatorType.Equal)

            oSelectRequest.TableJoins.Add(oTableJoin)

            oSelectRequest.Parameters.Add("ORDER_DETAIL", "ORDER_NO", "ORDER_NO", OrderNumber)

            oQueryRequest = New QueryRequest(oSelectRequest, Nothing)
            Return oQueryRequest
        End Function

        ''' <summary>
        ''' Single-condition form: with no AND column, only the comma-list condition on ColumnName
        ''' is built.
        ''' </summary>
        Private Function GetSelectRequest(TableName As String, ColumnName As String, Value As String) As IQueryRequest
            Return GetSelectRequest(TableName, String.Empty, String.Empty, ColumnName, Value)
        End Function
        ''' <summary>
        ''' Builds SELECT * on TableName with an optional equality on AndColumnName and a condition
        ''' on OrColumnName. A value without commas becomes one equality. A comma list is split,
        ''' dropping empty entries, into parameters named column_0, column_1 and so on; when an AND
        ''' condition exists, the first is ANDed with an opening parenthesis, the rest are ORed, and
        ''' the last closes the parenthesis. Example: ("T", "ORDER_NO", "9", "ORDER_LINE_NO", "1,3")
        ''' gives ORDER_NO = 9 AND (ORDER_LINE_NO = 1 OR ORDER_LINE_NO = 3).
        ''' </summary>
        Private Function GetSelectRequest(TableName As String, AndColumnName As String, AndValue As String, OrColumnName As String, OrValue As String) As IQueryRequest
            Dim oQueryRequest As IQueryRequest = Nothing
            Dim oSelectRequest As ISelectRequest = Nothing
            Dim oSelectTable As ISelectTable = Nothing
            Dim HasPrevios As Boolean = False
            oSelectRequest = New SelectRequest(TableName)
            oSelectTable = New SelectTable(TableName)
            oSelectTable.ResultColumns.SelectAllColumns = True
            oSelectRequest.Tables.Add(oSelectTable)

            If Not String.IsNullOrEmpty(AndColumnName) AndAlso Not String.IsNullOrEmpty(AndValue) Then
                oSelectRequest.Parameters.Add(TableName, AndColumnName, AndColumnName, AndValue)
                HasPrevios = True
            End If

            If OrValue.Contains(",") Then
                For i As Integer = 0 To OrValue.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries).Length - 1
                    Dim TmpParameterValue As String = String.Format("{0}_{1}", OrColumnName, i.ToString)
                    If HasPrevios AndAlso i = 0 Then
                        Dim parameterItem As ParameterItem = New ParameterItem(TableName, OrColumnName, TmpParameterValue, OrValue.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)(i), ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.And)
                        parameterItem.ParentheseOpen = True
                        oSelectRequest.Parameters.Add(parameterItem)
                    Else
                        Dim parameterItem As ParameterItem = New ParameterItem(TableName, OrColumnName, TmpParameterValue, OrValue.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)(i), ParameterDirection.Input, QueryOperatorType.Equal, ConjunctionType.Or)
                        If HasPrevios AndAlso i = OrValue.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries).Length - 1 Then
                            parameterItem.ParentheseClose = True
                        End If
                        oSelectRequest.Parameters.Add(parameterItem)
                    End If
                Next
            Else
                oSelectRequest.Parameters.Add(TableName, OrColumnName, OrColumnName, OrValue)
            End If

            oQueryRequest = New QueryRequest(oSelectRequest, Nothing)
            Return oQueryRequest
        End Function

        ''' <summary>
        ''' Any exception from GetValue, such as a missing entry, yields an empty string, which lets
        ''' the constructor read optional keys without checking for them first.
        ''' </summary>
        Private Function getInfo(info As SerializationInfo, propertyName As String) As String
            Try
                Dim val As Object = info.GetValue(propertyName, GetType(String))
                Return CStr(val)
            Catch ex As Exception

            End Try
            Return String.Empty
        End Function

        ''' <summary>
        ''' After the base insert, a new order in the New state has its calculations deferred when
        ''' the application runtime parameter DeferOrderCalculation is on; existing orders loaded
        ''' into the collection are left alone. The implicit cast to IOrderMaster relies on Option
        ''' Strict Off.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As IBusinessObject)
            MyBase.InsertItem(index, item)
            If item.IsNewObjectFlag AndAlso item.ObjectState = BusinessObjectState.New AndAlso App.ApplicationRuntimeParameters.DeferOrderCalculation Then
                Dim _Order As IOrderMaster = item
                _Order.DeferOrderCalculations = True
            End If
        End Sub

        ''' <summary>
        ''' Checks every order, even after one fails, so each lineless order gets its own issue. An
        ''' order counts as lineless with no details or with a single detail whose line number is 0.
        ''' That adds an OrderLinesNotEnteredIssue once and cancels the save; an order that now has
        ''' lines has any earlier issue of that kind removed.
        ''' </summary>
        Private Sub OrderMasters_BeforeSave(ByRef Cancel As Boolean) Handles Me.BeforeSave
            For Each Order As IOrderMaster In Me
                Dim key As String = OrderLinesNotEnteredIssue.GetKey(Order)

                With Order
                    If .Details.Count = 0 OrElse (.Details.Count = 1 AndAlso .Details(0).OrderLineNumber = 0) Then
                        If Not .ValidationIssues.Contains(key) Then
                            .ValidationIssues.Add(New OrderLinesNotEnteredIssue(Order))
                        End If
                        Cancel = True
                    ElseIf .ValidationIssues.Contains(key) Then
                        .ValidationIssues.Remove(key)
                    End If
                End With
            Next
        End Sub

        ''' <summary>
        ''' Runs only after a successful save. XBT lines clear their space-reduction fee and flag
        ''' and set OriginalBoothNumber from the booth, and every line resets its read-only audit
        ''' values. Each line's transaction details are then checked to net to zero, with an issue
        ''' asserted per failing line. Receipt transfers run only if every line of every order
        ''' passed.
        ''' </summary>
        Private Sub OrderMasters_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
            If SaveSuccessful Then
                Dim boolTransSuccess As Boolean = True
                For Each Order As IOrderMaster In Me
                    For Each oDetail As IOrderDetail In Order.Details

                        With oDetail

                            If .Subsystem = "XBT" Then
                                If .SpaceReductionFee > 0 Then
                                    .SpaceReductionFee = 0  ' If fee was charged, reset flag to W.O. On commit to database, this flag is no longer valid. Besides, the order no longer matters once it's been saved.
                                End If

                                If .AssessSpaceReductionFee Then
                                    .AssessSpaceReductionFee = False
                                End If

                                If .Productbooth IsNot Nothing Then
                                    ' Once we have posted our transactions, we should set the OriginalBoothNumber to the 
                                    ' current Booth Number so any subsequent changes can be tracked.
                                    .OriginalBoothNumber = .Productbooth.BoothNumber
                                End If
                            End If

                            ' Now that we have been saved, we can reset all our audit properties (and their oldvalues)
                            ' in one fell swoop.
                            .SetReadOnlyPropertiesOnUpdate()

                            ' The line check is evaluated before being combined, so every line is
                            ' checked and asserted even after an earlier failure.
                            Dim boolLineSuccess As Boolean = IsTransactionsCorrectlyPosted(oDetail)
                            boolTransSuccess = boolTransSuccess AndAlso boolLineSuccess

                            InvalidFinancialTransactionsPostedIssue.Assert(Not boolLineSuccess, oDetail)
                        End With
                    Next
                Next
                If boolTransSuccess Then
                    AutoTransferReceipt()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Modified = New or Old value is different from New value or any property is marked as dirty
        ''' except for the read-only properties.
        ''' </summary>
        ''' <param name="oDetail"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsOrderDetailModified(ByVal oDetail As IOrderDetail) As Boolean
            If oDetail.IsNewObjectFlag() Then
                Return True
            Else
                Dim ArrListNonCheck As New ArrayList
                ArrListNonCheck.Add("InvoicePrintDate")
                ArrListNonCheck.Add("AckLetterPrintDate")
                ArrListNonCheck.Add("ConfirmationDate")
                ArrListNonCheck.Add("AddedBy")
                ArrListNonCheck.Add("AddedOn")
                ArrListNonCheck.Add("ChangedBy")
                ArrListNonCheck.Add("ChangedOn")
                ArrListNonCheck.Add("ConcurrencyId")

                For Each oValueProperty As Core.IValuePropertyInfo In oDetail.Schema.ValueProperties
                    If oDetail.IsPropertyValueChanged(oValueProperty.Name) AndAlso Not ArrListNonCheck.Contains(oValueProperty.Name) Then
                        Return True
                    End If
                Next
            End If
            Return False
        End Function

        Private Sub AutoTransferReceipt()
            Dim ArrRecpt() As String = Nothing

            For Each Order As IOrderMaster In Me
                If Order.AutoTransferRecieptInfo.Length > 0 Then
                    ArrRecpt = Split(Order.AutoTransferRecieptInfo, "|")
                    CreateReceiptTransfer(Order, ArrRecpt(0), ArrRecpt(1))
                    Order.AutoTransferRecieptInfo = String.Empty
                End If
            Next
        End Sub

        Private Sub CreateReceiptTransfer(oMaster As IOrderMaster, TransferFromLines As String, TransferToLines As String)
            Dim oTransferFromDetail As IOrderDetail, oTransferToDetail As IOrderDetail

            Dim BaseAmount As Decimal = 0
            Dim ArrFromOrders() As String = Split(TransferFromLines, ",")
            Dim ArrToOrders() As String = Split(TransferToLines, ",")

            For i As Integer = 0 To ArrFromOrders.Length - 1
                oTransferFromDetail = oMaster.Details.FindObject("OrderLineNumber", CInt(ArrFromOrders(i)))
                BaseAmount = oTransferFromDetail.PaidAmount
                For j As Integer = 0 To ArrToOrders.Length - 1
                    oTransferToDetail = oMaster.Details.FindObject("OrderLineNumber", CInt(ArrToOrders(j)))
                    BaseAmount = BaseAmount - CalculateAndTransferReceipts(oTransferFromDetail, oTransferToDetail, BaseAmount)
                    If BaseAmount <= 0 Then
                        Exit For
                    End If
                Next
                ' Reset so each source line starts from its own paid amount.
                BaseAmount = 0
            Next


        End Sub

        ''' <summary>
        ''' Maps receipts to receipts_transfer data by searching for receipts against the order line.
        ''' In case the receipts don't account for paid amount of the originating line, then we recalculate
        ''' amount - because we may not have any information about when a payment was refunded, etc
        ''' </summary>
        ''' <param name="oTransferFromDetail"></param>
        ''' <param name="oTransferToDetail"></param>
        ''' <param name="AmountToTransfer">What is left of the originating line's paid amount after the earlier target lines.</param>
        ''' <remarks></remarks>
        Private Function CalculateAndTransferReceipts(oTransferFromDetail As IOrderDetail, oTransferToDetail As IOrderDetail, AmountToTransfer As Decimal) As Decimal
            Dim AccountBalance As Decimal = 0
            Dim BaseAmount As Decimal = 0
            Dim ReceiptsTransferred As Decimal = 0
            Dim oReceipts As IARReceipts = GetReceiptsForTransfer(oTransferFromDetail)

            AccountBalance = AmountToTransfer

            For Each ReceiptDetail As IARReceipt In oReceipts
                If ReceiptDetail.ActualAmount <= AccountBalance Then

                    BaseAmount = ReceiptDetail.ActualAmount
                Else
                    BaseAmount = AccountBalance
                End If
                ReceiptDetail.CreateReceiptTransferLineLevel(oTransferFromDetail.OrderNumber, oTransferFromDetail.OrderLineNumber, oTransferToDetail.OrderNumber, oTransferToDetail.OrderLineNumber, BaseAmount)
                ReceiptsTransferred += BaseAmount
                AccountBalance -= BaseAmount
            Next
            Return ReceiptsTransferred
        End Function

        ''' <summary>
        ''' Collects each distinct receipt behind the source line's own payment, refund and
        ''' adjustment transactions that carry a receipt number above 0. FindObject on ReceiptNumber
        ''' keeps a receipt from being added twice when several transactions share it.
        ''' </summary>
        Private Function GetReceiptsForTransfer(oTransferFromDetail As IOrderDetail) As IARReceipts
            Dim oReceipts As IARReceipts = GetCollection(NamespaceEnum.AccountingInfo, "ARReceipts")

            For Each ARTransaction As IARTransaction In oTransferFromDetail.OrderTransactions
                If oTransferFromDetail.OrderLineNumber = ARTransaction.OrderLineNumber Then
                    Select Case ARTransaction.TransactionTypeCodeString
                        Case "1", "2", "3"  'Paymnents, Line Level Refunds, AR Adjustments with 0 ExtendedAmount
                            'Get ReceiptNumber and Applied Amount from the Transactions.
                            If ARTransaction.ReceiptNumber > 0 Then
                                If oReceipts.Count > 0 Then
                                    If oReceipts.FindObject("ReceiptNumber", ARTransaction.ReceiptNumber) Is Nothing Then
                                        oReceipts.Add(ARTransaction.ReceiptInfo)
                                    End If
                                Else
                                    oReceipts.Add(ARTransaction.ReceiptInfo)
                                End If
                            End If
                        Case Else
                    End Select
                End If
            Next
            Return oReceipts
        End Function

        ''' <summary>
        ''' Sums BaseAmount over the order's transaction details for this line and reports success
        ''' only when the total is exactly zero. Example: +50 and -50 give True; a lone +50 gives
        ''' False; a line with no details also gives True.
        ''' </summary>
        Private Function IsTransactionsCorrectlyPosted(oDetail As IOrderDetail) As Boolean
            Dim Amount As Decimal = 0

            For Each arTransactionsDetail As IARTransactionDetail In oDetail.OrderMaster.TransactionDetails
                If arTransactionsDetail.OrderLineNumber = oDetail.OrderLineNumber Then
                    Amount = Amount + arTransactionsDetail.BaseAmount
                End If
            Next

            If Amount = 0 Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Reloads transactions, transaction details and order lines for one order, then the booth
        ''' lists of BOOTH lines, and finally raises a list-changed notification. The lines are
        ''' refilled before the booth loop so it iterates the reloaded details.
        ''' </summary>
        Private Sub RefetchData(oMaster As IOrderMaster)
            ' Now reload the transactions.
            oMaster.Transactions.Fill(False, True, False)

            ' Now reload the transaction details.
            oMaster.TransactionDetails.Fill(False, True, False)

            ' Refresh the Financial info
            oMaster.Details.Fill(False, True, False)

            'Refresh Booth Information
            For Each oDetail As IOrderDetail In oMaster.Details
                If oDetail.ProductTypeCodeString = "BOOTH" Then
                    oDetail.Product.Booths.Fill(False, True, False)
                End If
            Next

            RaiseListChanged()
        End Sub
    End Class


End Namespace
