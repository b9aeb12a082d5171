Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects

Namespace OrderInfo

    <Serializable()> _
    Public Class OrderDetailEftInfo
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetailEftInfo


#Region " Constructors "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

        Public Sub New()
            MyBase.New()
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub 'New

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub 'New

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region


#Region " Public Variables "

        Private Const C_MASK_CHAR As String = "*"

#End Region

#Region " Properties "
        Private _CreditCardInterface As CALNENIX.API.Core.ICCProcessingInterface
        ''' <summary>
        ''' Created on first use and then reused for every routing number check on this object.
        ''' </summary>
        Private ReadOnly Property CreditCardInterface() As CALNENIX.API.Core.CCProcessingInterface
            Get
                If _CreditCardInterface Is Nothing Then
                    _CreditCardInterface = New CALNENIX.API.Core.CCProcessingInterface
                End If
                Return CType(_CreditCardInterface, CALNENIX.API.Core.CCProcessingInterface)
            End Get
        End Property

        Public Overrides Property CustomerEftInfoId() As Long
            Get
                Return MyBase.CustomerEftInfoId
            End Get
            Set(ByVal value As Long)
                MyBase.CustomerEftInfoId = value
                'BankAccountNumberEncrypted, RoutingNumber and BankAccountNumber Should be readonly when a customer EFT record is attached 
                Me.ReadOnly("BankAccountNumberEncrypted") = CustomerEftInfoId > 0
                Me.ReadOnly("RoutingNumber") = CustomerEftInfoId > 0
                Me.ReadOnly("BankAccountNumber") = CustomerEftInfoId > 0
            End Set
        End Property


        Public Overrides Property BankAccountNumberEncrypted() As String
            Get
                Dim EncryptedBankAccountNumberEncrypted As String = String.Empty
                ' Shows only the last four characters, padded with the mask character; for
                ' example, 123456789 reads back as *****6789. Four characters or fewer are
                ' returned unmasked.
                If BankAccountNumber.Length > 4 Then
                    EncryptedBankAccountNumberEncrypted = BankAccountNumber.Substring((BankAccountNumber.Trim().Length - 4), 4).PadLeft(BankAccountNumber.Trim().Length, "*"c)
                Else
                    EncryptedBankAccountNumberEncrypted = BankAccountNumber.Trim
                End If
                Return EncryptedBankAccountNumberEncrypted
            End Get
            Set(ByVal value As String)
                Me.BankAccountNumber = value.Trim()
                ' The value is stored even when it contains the mask character, such as masked
                ' text read back from the getter, and InvalidAccountNumberIssue is asserted for
                ' that case.
                InvalidAccountNumberIssue.Assert(value.Contains(C_MASK_CHAR), Me)
            End Set
        End Property

        Public Overrides Property RoutingNumber() As String
            Get
                Return MyBase.RoutingNumber
            End Get
            Set(ByVal value As String)
                MyBase.RoutingNumber = value
                ValidateBankRoutingNumber()
            End Set
        End Property

        Private Sub ValidateBankRoutingNumber()
            Dim valid As Boolean = True

            ' A blank routing number counts as valid, so the issue is only raised for a non-empty
            ' number the interface rejects.
            If Not String.IsNullOrEmpty(Me.RoutingNumber) Then
                valid = Me.CreditCardInterface.IsRoutingNumberValid(Me.RoutingNumber)
            End If

            CreditCardInfo.InvalidRoutingNumberIssue.Assert(Not valid, Me)
        End Sub

        ''' <summary>
        ''' Delete option will be enabled if no AR receipt created for this account number
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' New objects can always be deleted. Saved ones can be deleted only when
                ' IsReceiptExist finds no receipt still inside the wait window. Each read also
                ' re-asserts EFTReceiptExistsIssue.
                If Me.IsNewObjectFlag Then
                    'New object
                    Return True
                End If
                'Check if receipt exists for this account
                Return IsReceiptExist()
            End Get
        End Property

        Private Function IsReceiptExist() As Boolean
            Dim dtReceiptExistsDate As DateTime
            Dim dtReceiptEndDate As DateTime
            Dim dsReceiptExists As DataSet
            Dim selectRequest As DataAccess.SimpleRequest
            Dim sb As StringBuilder = New StringBuilder()

            ' as per story 436-CSA-5946 - The below validation of account numbers will now occur at a book level and will be enforced on the “X” days following the first EFT 681 receipt created for that order. 
            ' When a new record is added to the Account Numbers page if no EFT receipt has yet been created for this order line item the account number will be saved in CALNENIX.  However, when a new record 
            ' is added the account number validation will occur if at least one EFT 681 receipt has already happened. This will now drive a new wait process.  "X" days from the most recent 681 receipt 
            ' creation date will have to occur before new account numbers can be added. When the order is processed (receipts created) the count will start over and "X" days will have to again pass. 
            ' The account validation process will look at the receipt creation date and will calculate if the additional days have been exceeded or not.    

            sb = New StringBuilder()
            sb.Append("SELECT * FROM ( ")
            sb.Append("SELECT TOP 1 CAST(FR.ADDDATE AS DATE) ADDDATE FROM FAR_TXN FT WITH(NOLOCK) INNER JOIN FAR_RECEIPT FR WITH (NOLOCK) ON FT.RECEIPT_NO = FR.RECEIPT_NO ")
            ' Single quotes in the order number are doubled so that it stays inside the SQL string
            ' literal.
            sb.AppendFormat("WHERE ORDER_NO='{0}' AND ORDER_LINE_NO = {1} AND FT.TXN_TYPE_CODE = '1' AND FR.APPLICATION = 'EFT680' ORDER BY FR.ADDDATE DESC, FR.RECEIPT_NO DESC) T ", Replace(Me.OrderNumber, "'", "''"), Me.OrderLineNumber)
            ' The inner query keeps only the latest receipt date for this order line. This filter
            ' returns it only while today is before that date plus the wait days; for example,
            ' with 5 days and a receipt on the 10th, a row comes back through the 14th and none
            ' from the 15th.
            sb.Append("WHERE  CAST(GETDATE() AS DATE) < DATEADD(D,")
            sb.Append(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrderDetail.OrganizationId, Me.OrderDetail.OrganizationUnitId).EFT681ResultWaitDays)
            sb.Append(",T.ADDDATE) ")

            selectRequest = New DataAccess.SimpleRequest("RECEIPTS", sb.ToString())
            dsReceiptExists = ReturnDataTableQuery(selectRequest)
            If dsReceiptExists IsNot Nothing AndAlso dsReceiptExists.Tables.Count > 0 AndAlso dsReceiptExists.Tables(0).Rows.Count > 0 Then
                ' The end date is the receipt date plus the same wait days the query used, so the
                ' issue can report when new account numbers are accepted again.
                dtReceiptEndDate = CType(dsReceiptExists.Tables(0).Rows(0)(0).Date.AddDays(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrderDetail.OrganizationId, Me.OrderDetail.OrganizationUnitId).EFT681ResultWaitDays), DateTime)
                dtReceiptExistsDate = CType(dsReceiptExists.Tables(0).Rows(0)(0), DateTime)
            End If
            ' With no row, both dates stay Nothing (MinValue), so the issue is cleared and the
            ' function returns True.
            EFTReceiptExistsIssue.Assert(dtReceiptExistsDate <> Nothing, Me, dtReceiptExistsDate, dtReceiptEndDate, False)
            Return dtReceiptExistsDate = Nothing
        End Function

        Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SimpleRequest) As DataSet
            Dim requestSet As DataAccess.RequestSet = Nothing
            Dim resultSet As IResultSet = Nothing

            Try
                requestSet = New DataAccess.RequestSet
                resultSet = App.GetData(pSelectRequest)
                Return resultSet.Unpack()
            Finally
                If requestSet IsNot Nothing Then
                    requestSet.Clear()
                    requestSet = Nothing
                End If
            End Try

        End Function

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' PrenoteDate stays read-only. Validate unlocks it only briefly to clear it.
            Me.ReadOnly("PrenoteDate") = True
        End Sub

#End Region

#Region " On Load "
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            'prenote type is applicable only in EFT bank account format
            Me.ReadOnly("PrenoteDate") = True
            'BankAccountNumberEncrypted, RoutingNumber and BankAccountNumber Should be readonly when a customer EFT record is attached 
            Me.ReadOnly("BankAccountNumberEncrypted") = CustomerEftInfoId > 0
            Me.ReadOnly("RoutingNumber") = CustomerEftInfoId > 0
            Me.ReadOnly("BankAccountNumber") = CustomerEftInfoId > 0
        End Sub

#End Region

#Region " Validation "


        Public Overrides Property EndDate As Date
            Get
                Return MyBase.EndDate
            End Get
            Set(value As Date)
                Dim validStop As Boolean
                Dim preEndDate As Date = MyBase.EndDate
                MyBase.EndDate = value
                ' Valid when the end date is empty, or after MinValue and no later than today's
                ' server date. The check against BeginDate happens only in Validate.
                validStop = Not (Me.EndDate <> Nothing AndAlso (MyBase.EndDate <= Nothing OrElse MyBase.EndDate > App.ServerDateTime.Date))
                InvalidBankAccountEndDateIssue.Assert(Not validStop, Me)

                If validStop Then
                    ' A changed, non-empty end date is kept only if OrderEFTEndDateIssue has been
                    ' answered Yes. Otherwise the previous date is restored, so the user must
                    ' confirm before the stop takes effect.
                    If preEndDate <> MyBase.EndDate AndAlso MyBase.EndDate > Nothing Then
                        Dim autoResponse As Boolean = False
                        OrderEFTEndDateIssue.Assert(True, Me)
                        Dim issue As Validation.IIssue = Me.ValidationIssues.Item(OrderEFTEndDateIssue.GetKey(Me))
                        If issue IsNot Nothing AndAlso issue.Responded AndAlso issue.Response.StandardResponseValue = Validation.StandardResponseEnum.Yes Then
                            autoResponse = True
                        End If
                        If Not autoResponse Then MyBase.EndDate = preEndDate
                    End If
                End If

            End Set
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            'End date should be greater than begin date and less than or equal to the current date
            Dim validStop As Boolean = Not (Me.EndDate <> Nothing AndAlso (Me.EndDate <= Nothing OrElse Me.EndDate > App.ServerDateTime.Date OrElse Me.EndDate < Me.BeginDate))
            InvalidBankAccountEndDateIssue.Assert(Not validStop, Me)

            If Me.PrenoteRequiredFlag Then
                'Makes prenote date field editable
                Me.ReadOnly("PrenoteDate") = False
                Me.PrenoteDate = DateTime.MinValue
                Me.ReadOnly("PrenoteDate") = True
            End If

            ' Duplicate check only for new rows with no attached customer EFT record. AndAlso
            ' skips the database query in every other case.
            BankAccountInformationAlreadyExistsIssue.Assert(Me.CustomerEftInfoId = 0 AndAlso Me.IsNewObjectFlag AndAlso Me.ExistsInCustomer(), Me)
        End Sub

        Private Function ExistsInCustomer() As Boolean
            Dim result As Boolean = True
            Dim request As New ExistsRequest("Order")
            request.Tables.Add("CUS_EFT_INFO")
            ' The Master Customer ID
            request.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", Me.OrderDetail.OrderMaster.BillMasterCustomerId, ParameterDirection.Input, QueryOperatorType.Equal))
            ' The Sub Customer ID
            request.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", Me.OrderDetail.OrderMaster.BillSubCustomerId, ParameterDirection.Input, QueryOperatorType.Equal))
            ' the RN
            request.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "ROUTING_NUMBER", "ROUTING_NUMBER", Me.RoutingNumber, ParameterDirection.Input, QueryOperatorType.Equal))
            ' the account number
            request.QueryParameters.Add(New ParameterItem("CUS_EFT_INFO", "BANK_ACCOUNT_NUMBER", "BANK_ACCOUNT_NUMBER", Me.BankAccountNumber, ParameterDirection.Input, QueryOperatorType.Equal))

            Dim queryResult As IQueryResult = App.Execute(request)
            ' A failed query leaves the result True, so a lookup error is treated as an existing
            ' duplicate.
            If queryResult.Success AndAlso queryResult.DataSet.Tables(0).Rows.Count = 0 Then
                result = False
            End If
            Return result
        End Function

#End Region

    End Class

End Namespace
