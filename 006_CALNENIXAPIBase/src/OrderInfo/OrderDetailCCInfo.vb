' A serializable credit-card payment detail for an order line. It wraps the generated base object
' and overrides its card properties so that edits mark the row dirty and recompute which fields
' are read-only or required. Card data arrives in one of three ways: copied from the bill-to
' customer when a new row is built, copied from the linked customer card profile after a fill, or
' copied from a saved card by RetrieveCreditCardOfRecord. The receipt type drives most rules,
' because ReceiptTypeInfo supplies card length, start digits, the switch/solo flag, the payment
' handler and GL cash accounts. Validate checks the card only when the order line auto-pays by
' "CC" and, when no errors remain, creates or updates the customer's card profile through the
' processing interface, sharing cached state across these steps.
Imports System.Collections.Specialized
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.CreditCardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Enumerations.CustomerInfo

Namespace OrderInfo
<Serializable()> _
Public Class OrderDetailCCInfo
	Inherits API.Generated.OrderInfo.OrderDetailCCInfo

#Region "Constructors"
  ''' <summary>
  ''' The deserialization constructor passes straight to the base, so no local field such as the
  ''' cached receipt type survives serialization.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  Public Sub New()
	End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub
  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
  End Sub
#End Region

#Region "Class Properties"
  ''' <summary>
  ''' Created on first use by CreditCardInterface and reused for this object's lifetime.
  ''' </summary>
  Private _CreditCardInterface As ICCProcessingInterface
  ''' <summary>
  ''' Cached receipt type. ReceiptTypeInfo reloads it whenever ReceiptTypeCodeString no longer
  ''' matches the cached ReceiptTypeCode.
  ''' </summary>
  Private _LocalReceiptTypeInfo As API.AccountingInfo.IARReceiptType = Nothing
  ''' <summary>
  ''' To determine the change in expiration date
  ''' </summary>
  ''' <remarks></remarks>
  Private _OriginalExpirationDate As Date = Date.MinValue
  ''' <summary>
  ''' Rebuilt from the database on every read of ReceiptTypeCodeList, so it never holds stale
  ''' entries between reads.
  ''' </summary>
  Private _ReceiptTypeCodeList As ICodeList
  ''' <summary>
  ''' Profile id that CustomerProfileExists found but judged not reusable.
  ''' CreateCustomerProfileForMerchant sends it as the starting profile id of the create request and
  ''' then resets it to 0.
  ''' </summary>
  Private _ExpiredProfileID As Long
	''' <summary>
	''' Cached answer from CustomerHelper.AllowEditCreditCardProperties. An empty value means it has
	''' not been fetched yet; AllowEditProperties turns "NONE" into an empty string.
	''' </summary>
	Private _AllowEdit As String = String.Empty

#End Region

#Region "Public Properties"
  Public Overrides Property CCAddress1() As String
    Get
      Return MyBase.CCAddress1
    End Get
    Set(ByVal Value As String)
      MyBase.CCAddress1 = Value
      ' Each plain setter writes the base value first and then marks the row modified. See
      ' MakeObjectDirty for how that is done without changing the profile id.
      Me.MakeObjectDirty()


    End Set
  End Property

	Public Overrides Property CCCity() As String
		Get
			Return MyBase.CCCity
		End Get
		Set(ByVal Value As String)
			MyBase.CCCity = Value
			Me.MakeObjectDirty()


		End Set
	End Property

	Public Overrides Property CCCountryCode() As String
		Get
			Return MyBase.CCCountryCode
		End Get
		Set(ByVal Value As String)
			' First assignment, when the base country is still empty. City and state are locked
			' only for "USA", and Exit Property skips MakeObjectDirty, so the initial default does
			' not count as a change.
			If String.IsNullOrEmpty(MyBase.CCCountryCode) AndAlso String.Equals(Value, "USA") Then
				MyBase.CCCountryCode = Value
				MyBase.[ReadOnly]("CCCity") = String.Equals(CCCountryCode, "USA")
				MyBase.[ReadOnly]("CCState") = String.Equals(CCCountryCode, "USA")
				Exit Property
			ElseIf String.IsNullOrEmpty(MyBase.CCCountryCode) AndAlso Not String.Equals(Value, "USA") Then
				MyBase.CCCountryCode = Value
				MyBase.[ReadOnly]("CCCity") = False
				MyBase.[ReadOnly]("CCState") = False
				Exit Property
			ElseIf Not String.Equals(MyBase.CCCountryCode, Value) Then
				MyBase.[ReadOnly]("CCCity") = False
				MyBase.[ReadOnly]("CCState") = False
				MyBase.CCState = String.Empty        'clear the state because if the User switches country, then the State will be invalid to the Country
				MyBase.CCCity = String.Empty
				MyBase.CCPostalCode = String.Empty
				MyBase.CCCountryCode = Value
				MyBase.[ReadOnly]("CCCity") = String.Equals(CCCountryCode, "USA")
				MyBase.[ReadOnly]("CCState") = String.Equals(CCCountryCode, "USA")

				' The postal code and state requirements depend on the country, so they are
				' recomputed only when the country actually changes.
				Me.SetRequiredProperties()
			End If
			' Assigning the same country again skips every branch and only marks the row dirty.
			MakeObjectDirty()
		End Set
	End Property
  Public Overrides Property CCExpirationDate() As Date
    Get
      Return MyBase.CCExpirationDate
    End Get
    Set(ByVal Value As Date)
      If Value <> Date.MinValue Then            'LAST day of month
        ' Example: any day in April becomes April 1, then May 1, then April 30. A day in February
        ' of a leap year ends up on the 29th. Date.MinValue skips this step so that a cleared date
        ' stays cleared.
        Dim dt As New Date(Value.Year, Value.Month, 1)
        dt = dt.AddMonths(1)
        dt = dt.AddDays(-1)
        Value = dt
      End If
      ' Only a different month or year is stored. Setting another day in the same month leaves the
      ' base untouched and the row clean.
      If MyBase.CCExpirationDate.Month <> Value.Month OrElse MyBase.CCExpirationDate.Year <> Value.Year Then
        MyBase.CCExpirationDate = Value

        Me.MakeObjectDirty()
      End If

    End Set
  End Property
  Public Overrides Property CCIssuerNumber() As Integer
    Get
      Return MyBase.CCIssuerNumber
    End Get
    Set(ByVal Value As Integer)
      MyBase.CCIssuerNumber = Value
      Me.MakeObjectDirty()

    End Set
  End Property
  Public Overrides Property CCName() As String
    Get
      Return MyBase.CCName
    End Get
    Set(ByVal Value As String)
      MyBase.CCName = Value
      Me.MakeObjectDirty()
    End Set
  End Property
  Public Overrides Property CCPostalCode() As String
    Get
      Return MyBase.CCPostalCode
    End Get
    Set(ByVal Value As String)
      MyBase.CCPostalCode = Value

      Me.MakeObjectDirty()
    End Set
  End Property
  Public Overrides Property CCReferenceDecrypted() As String
    Get


      ' A new object that has had a number typed in shows that number. Otherwise the value comes
      ' from the linked customer profile's CCReference, or is empty when no profile is linked.
      If Me.IsNewObjectFlag AndAlso Not String.IsNullOrEmpty(MyBase.CCReferenceDecrypted) Then
        Return MyBase.CCReferenceDecrypted
      Else
        If Me.CustomerCreditCardProfile IsNot Nothing Then
          Return Me.CustomerCreditCardProfile.CCReference
        Else
          Return String.Empty
        End If
      End If
    End Get
    Set(ByVal Value As String)
      'Remove the separator characters from the input
      If Not String.IsNullOrEmpty(Value) Then
        ' Hyphens, spaces and underscores are stripped, so "1234-5678 9012_3456" becomes
        ' "1234567890123456".
        Value = System.Text.RegularExpressions.Regex.Replace(Value, "[- _]", "")
      End If


      ' Unchanged input skips the masking and the number check. A new number stores both the raw
      ' digits and the masked CCReference derived from them.
      If MyBase.CCReferenceDecrypted() <> Value Then
        MyBase.CCReferenceDecrypted = Value
        MyBase.CCReference = Functions.GetMaskedCreditCardNo(Value)

        ValidateCreditCard()
      End If
    End Set
  End Property
  Public Overrides Property CCStartDate() As Date
    Get
      Return MyBase.CCStartDate
    End Get
    Set(ByVal Value As Date)
      MyBase.CCStartDate = Value
      Me.MakeObjectDirty()

    End Set
  End Property
  Public Overrides Property CCState() As String
    Get
      Return MyBase.CCState
    End Get
    Set(ByVal Value As String)
      MyBase.CCState = Value
      Me.MakeObjectDirty()
    End Set
  End Property
  Public Overrides Property ReceiptTypeCode() As ICode
    Get
      Return MyBase.ReceiptTypeCode
    End Get
    Set(ByVal Value As ICode)
      ' A code is rejected when it is Nothing, empty, or missing from ReceiptTypeCodeList. A
      ' rejected value is never stored, and the invalid-options issue is asserted.
      Dim Valid As Boolean = True
      If Value.Code Is Nothing Then
        Valid = False
      ElseIf Value.Code IsNot Nothing Then
        ' ReceiptTypeCodeList runs its query again on each access, so this check always sees the
        ' current active credit-card receipt types.
        If String.IsNullOrEmpty(Value.Code) OrElse Not ReceiptTypeCodeList.Contains(Value.Code) Then
          Valid = False
        End If
      End If

      InvalidOptionsInReceiptTypeCode.Assert(Not Valid, Me, "")
      If Valid Then
				MyBase.ReceiptTypeCode = Value
				' ReceiptTypeInfo is looked up for the code just stored. A receipt type that is
				' not switch/solo clears the start date and issuer number, since
				' SetSwitchSoloProperties then locks those fields.
				If Me.ReceiptTypeInfo IsNot Nothing Then
					If Me.ReceiptTypeInfo.SwitchOrSoloCardFlag = False Then
						CCStartDate = Nothing
						CCIssuerNumber = Nothing
					End If
				End If

				' The order matters: the card number is rechecked against the new type's length
				' and start digits before the field locks and required flags are recomputed.
				ValidateCreditCard()
				SetSwitchSoloProperties()
				SetRequiredProperties()
			End If
		End Set
  End Property
  Public Overrides ReadOnly Property ReceiptTypeCodeList() As ICodeList
    Get
      ' Lists active credit-card receipt types for the current org and org unit from
      ' FAR_RECEIPT_TYPE, distinct and ordered by description and then code, and maps each code to
      ' its description.
      _ReceiptTypeCodeList = New CodeList()
      Dim oResult As IQueryResult
      Dim oSelectRequest As ISelectRequest = New SelectRequest("oSelectRequest")
      oSelectRequest.Tables.Add("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE")
      oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("RECEIPT_TYPE_CODE", "Code")
      oSelectRequest.Tables("FAR_RECEIPT_TYPE", "FAR_RECEIPT_TYPE").ResultColumns.Add("DESCR", "Description")
      oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "DESCR", True)
      oSelectRequest.OrderByColumns.Add("FAR_RECEIPT_TYPE", "RECEIPT_TYPE_CODE", True)
      oSelectRequest.Distinct = True
      oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "ORG_ID", "ORG_ID", Me.BusinessContext.OrgId))
      oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BusinessContext.OrgUnitId))
      oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y"))
      oSelectRequest.Parameters.Add(New ParameterItem("FAR_RECEIPT_TYPE", "CREDIT_CARD_RECEIPT_FLAG", "CREDIT_CARD_RECEIPT_FLAG", "Y"))
      oResult = App.Execute(oSelectRequest)

      ' A failed query, no rows, or an empty code in the first row leaves the list empty, so every
      ' code is then rejected by the ReceiptTypeCode setter.
      If oResult.Success AndAlso oResult.DataSet.Tables(0).Rows.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows(0).Item(0).ToString().Length > 0 Then
        For Count As Integer = 0 To oResult.DataSet.Tables(0).Rows.Count - 1
          With oResult.DataSet.Tables(0).Rows(Count)
            _ReceiptTypeCodeList.Add(.Item(0).ToString(), .Item(1).ToString())
          End With
        Next
      End If
      Return _ReceiptTypeCodeList
    End Get
  End Property
  Public Overrides ReadOnly Property ReceiptTypeInfo() As API.AccountingInfo.IARReceiptType
    Get
      If Me.OrderDetail IsNot Nothing Then
        ' A fetch happens only when the cache is empty and a code exists, or the code differs from
        ' the cached type. Nothing is fetched without an OrderDetail.
        If (_LocalReceiptTypeInfo Is Nothing AndAlso ReceiptTypeCodeString.Length > 0) OrElse (_LocalReceiptTypeInfo IsNot Nothing AndAlso ReceiptTypeCodeString <> _LocalReceiptTypeInfo.ReceiptTypeCode) Then
          Dim arTypes As API.AccountingInfo.IARReceiptTypes = CType(Me.GetCollection(NamespaceEnum.AccountingInfo, "ARReceiptTypes"), API.AccountingInfo.IARReceiptTypes)
          With arTypes
            .Filter.Add("OrganizationId", Me.OrderDetail.OrganizationId)
            .Filter.Add("OrganizationUnitId", Me.OrderDetail.OrganizationUnitId)
            .Filter.Add("ReceiptTypeCode", ReceiptTypeCodeString)
            .Fill()
            ' Only a single match replaces the cache. Zero or several matches leave the previous
            ' value, which may be Nothing, in place.
            If .Count = 1 Then _LocalReceiptTypeInfo = .Item(0)
          End With
        End If
      End If
      Return _LocalReceiptTypeInfo
    End Get
  End Property
  ''' <summary>
  ''' Returns "SUCCESS" when the saved-card view has at least one row for the bill-to customer and
  ''' profile id, optionally narrowed by receipt type. Otherwise it returns an empty string and
  ''' changes nothing.
  ''' </summary>
  Public Overrides Function RetrieveCreditCardOfRecord(ByVal ccProfileId As Long, ByVal receiptType As String, Optional ByVal batchId As String = Nothing) As String
    Dim result As String = ""
    If Me.OrderDetail IsNot Nothing Then
      If Me.OrderDetail.OrderMaster.BillToCustomer IsNot Nothing Then
        Dim lo As API.CustomerInfo.ICustomerOrderCreditCardDetailViewList = CType(Me.GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerOrderCreditCardDetailViewList"), API.CustomerInfo.ICustomerOrderCreditCardDetailViewList)
        With lo
          .Filter.Add("OrganizationId", Me.OrderDetail.OrganizationId)
          .Filter.Add("OrganizationUnitId", Me.OrderDetail.OrganizationUnitId)
          .Filter.Add("MasterCustomerId", Me.OrderDetail.OrderMaster.BillMasterCustomerId)
          .Filter.Add("SubCustomerId", Me.OrderDetail.OrderMaster.BillSubCustomerId)
          .Filter.Add("CustomerCreditCardProfileId", ccProfileId)
          If Not String.IsNullOrEmpty(receiptType) Then
            .Filter.Add("ReceiptTypeCodeString", receiptType)
          End If
          .Fill()
          If .Count > 0 Then
            If Not String.IsNullOrEmpty(receiptType) Then
              ' ReceiptTypeCode is unlocked here and relocked at the end. The assignment goes
              ' through the overridden setter, so its validation and field refresh run.
              MyBase.[ReadOnly]("ReceiptTypeCode") = False
              Me.ReceiptTypeCode = Me.ReceiptTypeCode.List.Item(receiptType).ToCodeObject()
            ElseIf Not String.IsNullOrEmpty(batchId) Then
              'Get the receiptype for the batchdetail
              Dim ao As API.OrderInfo.IOrderDetail = Me.OrderDetail
              ' With no receipt type given but a batch id supplied, the receipt type is taken from
              ' the first batch detail whose payment handler, vendor and receipt type match a
              ' saved card row.
              Dim bd As API.AccountingInfo.IARBatchDetails = CType(Me.GetCollectionReadOnly(NamespaceEnum.AccountingInfo, "ARBatchDetails"), API.AccountingInfo.IARBatchDetails)
              With bd
                .Filter.Add("OrganizationId", ao.OrganizationId)
                .Filter.Add("OrganizationUnitId", ao.OrganizationUnitId)
                .Filter.Add("Batch", batchId)
                .Fill()

                ' Find match Credit Card vs Batch Detail
                Dim isFound As Boolean = False
                For Each oCreditCard As API.CustomerInfo.ICustomerOrderCreditCardDetailView In lo
                  ' When multiple profiles are not allowed, every row is tried. Otherwise only
                  ' rows for the requested profile id are tried. The first match ends both loops
                  ' through isFound.
                  If Not App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles OrElse oCreditCard.CustomerCreditCardProfileId = ccProfileId Then
                    For Each oBatchDetail As API.AccountingInfo.IARBatchDetail In bd
                      If Utilities.StringsEqual(oCreditCard.PaymentHandlerString, oBatchDetail.PaymentHandlerString) AndAlso
                         Utilities.StringsEqual(oCreditCard.MerchantId, oBatchDetail.Vendor) AndAlso
                         Utilities.StringsEqual(oCreditCard.ReceiptTypeCodeString, oBatchDetail.ReceiptTypeCodeString) Then
                        MyBase.[ReadOnly]("ReceiptTypeCode") = False
                        Me.ReceiptTypeCodeString = oBatchDetail.ReceiptTypeCodeString
                        isFound = True
                        Exit For
                      End If
                    Next
                  End If
                  If isFound Then Exit For
                Next
              End With
            End If

            ' Card data always comes from the first row, whichever row matched the batch.
            SetDataFromCustomerSavedCard(lo.Item(0))
            Me.CustomerCreditCardProfileId = ccProfileId
            SetCreditCardPropertiesReadOnly()
            result = "SUCCESS"
            ' These locks come after SetCreditCardPropertiesReadOnly, so the number, CVV and
            ' receipt type stay read-only even when the profile permits edits.
            MyBase.[ReadOnly]("CCReferenceDecrypted") = True
            MyBase.[ReadOnly]("Cvv2Number") = True
            MyBase.[ReadOnly]("ReceiptTypeCode") = True
          End If
        End With
      End If
    End If
    Return result
  End Function
  Public Overrides Function SaveCreditCardOfRecord() As String
    ' Returns "UPDATE" by default, and also when no profile, order detail, master or bill-to
    ' customer is present; in that case nothing is saved. It returns "ERROR" when no card object
    ' comes back and "INSERT" when the card object is new.
    Dim status As String = "UPDATE"
    If CustomerCreditCardProfile IsNot Nothing AndAlso Me.OrderDetail IsNot Nothing AndAlso
       Me.OrderDetail.OrderMaster IsNot Nothing AndAlso Me.OrderDetail.OrderMaster.BillToCustomer IsNot Nothing Then
      Dim o As API.CustomerInfo.ICustomerCreditCard = Me.OrderDetail.OrderMaster.BillToCustomer.CreateCreditCardOfRecord(Me.ReceiptTypeCodeString, CCReferenceDecrypted, CCExpirationDate, CCName, CCAddress1, CCCity, CCState, CCPostalCode, CCCountryCode, CCStartDate, CCIssuerNumber)

      If o Is Nothing Then
        status = "ERROR"
      ElseIf o.IsNewObjectFlag Then
        status = "INSERT"
      End If
      'Save the Credit Card
      If Not Utilities.StringsEqual(status, "ERROR") Then
        ' Saves the bill-to customer's whole credit-card collection, not only the card just
        ' created or matched.
        If Me.OrderDetail.OrderMaster.BillToCustomer.CreditCards.Count > 0 Then
          Me.OrderDetail.OrderMaster.BillToCustomer.CreditCards.Save()
        End If
      End If

    End If
    Return status

  End Function

  Protected Overrides Sub BuildRow()
    MyBase.BuildRow()
    ' Defaults go through the overridden setters first, so the country is already known when
    ' SetRequiredProperties evaluates the address requirements.
    DefaultCustomerInformation()
    SetRequiredProperties()
    SetSwitchSoloProperties()
    ' A new row starts with the number, CVV and receipt type editable. A later
    ' RetrieveCreditCardOfRecord locks them again.
    MyBase.[ReadOnly]("CCReferenceDecrypted") = False
    MyBase.[ReadOnly]("Cvv2Number") = False
    MyBase.[ReadOnly]("ReceiptTypeCode") = False
  End Sub
  Public Overrides Sub OnFillComplete()
    MyBase.OnFillComplete()

    SetRequiredProperties()
    SetSwitchSoloProperties()
    ' Applies the profile-based edit rights once loading finishes.
    SetCreditCardPropertiesReadOnly()
  End Sub
  Public Overrides Sub FillCompleted()
    MyBase.FillCompleted()

    'Default the Credit Card information from the customer's profile
    SetDataFromCustomerProfile(Me.CustomerCreditCardProfile)

    ' The expiry date stays locked without a linked profile, or when the profile's edit rights
    ' exclude EXPIRATION_DATE.
    MyBase.[ReadOnly]("CCExpirationDate") = (Me.CustomerCreditCardProfile Is Nothing OrElse Not AllowEditProperties.Contains("EXPIRATION_DATE"))

    'The State and City should set from ReadOnly the first time we display this object, afterwards the User will be allowed to change them
    MyBase.[ReadOnly]("CCCity") = String.Equals(CCCountryCode, "USA")
    MyBase.[ReadOnly]("CCState") = String.Equals(CCCountryCode, "USA")
  End Sub

  Private Sub SetDataFromCustomerProfile(ByVal CCProfile As  API.CustomerInfo.ICustomerCreditCardProfile)
    If CCProfile IsNot Nothing Then
      setGenericData(CCProfile)
      ' Country is copied separately because the profile exposes it as CCCountryCodeString while
      ' the saved-card view uses CCCountryCode.
      MyBase.CCCountryCode = CCProfile.CCCountryCodeString
    End If
  End Sub

  Private Sub SetDataFromCustomerSavedCard(ByVal CCProfile As  API.CustomerInfo.ICustomerOrderCreditCardDetailView)
    If CCProfile IsNot Nothing Then
      setGenericData(CCProfile)
      MyBase.CCCountryCode = CCProfile.CCCountryCode
    End If
  End Sub

  ''' <summary>
  ''' Takes Object and binds late, so both profile types must expose these members or a
  ''' MissingMemberException is raised at run time. It also records _OriginalExpirationDate, which
  ''' Validate uses to skip the expiry check on an unchanged date.
  ''' </summary>
  Private Sub setGenericData(ByVal CCProfile As Object)
    With CCProfile
      Me._OriginalExpirationDate = .CCExpirationDate
      MyBase.CCReference = .CCReference
      MyBase.CCExpirationDate = .CCExpirationDate
      MyBase.CCName = .CCName
      MyBase.CCAddress1 = .CCAddress1
      MyBase.CCCity = .CCCity
      MyBase.CCState = .CCState
      MyBase.CCPostalCode = .CCPostalCode
    End With
  End Sub
    Private ReadOnly Property AllowEditProperties() As String
        Get
            ' A new object may always edit both the expiration date and the address. The result is
            ' searched with Contains, so these are substring tests.
            If Me.IsNewObjectFlag Then
                Return "EXPIRATION_DATE,ADDRESS"
            Else
                ' Fetched once per object from the profile date, expiry and payment handler.
                ' Without a linked profile _AllowEdit stays empty, so an existing object gets no
                ' edit rights.
                If String.IsNullOrEmpty(_AllowEdit) AndAlso Me.CustomerCreditCardProfile IsNot Nothing Then
                    _AllowEdit = CustomerHelper.AllowEditCreditCardProperties(Me.CustomerCreditCardProfile.ProfileDate, Me.CustomerCreditCardProfile.CCExpirationDate, Me.CustomerCreditCardProfile.PaymentHandlerString)
                End If
                If _AllowEdit = "NONE" Then
                    Return String.Empty
                Else
                    Return _AllowEdit
                End If
            End If
    End Get
    End Property

  Private Sub SetCreditCardPropertiesReadOnly()
    ' The card number is always locked. CVV becomes editable when any edit right exists, and the
    ' expiry date when the rights include EXPIRATION_DATE.
    MyBase.[ReadOnly]("CCReferenceDecrypted") = True
    MyBase.[ReadOnly]("CCExpirationDate") = Not AllowEditProperties.Contains("EXPIRATION_DATE")
    MyBase.[ReadOnly]("Cvv2Number") = String.IsNullOrEmpty(AllowEditProperties)
    If AllowEditProperties.Contains("ADDRESS") Then
      MyBase.[ReadOnly]("CCName") = False
      MyBase.[ReadOnly]("CCAddress1") = False
      ' Even with ADDRESS rights, city and state stay locked for "USA".
      MyBase.[ReadOnly]("CCCity") = String.Equals(CCCountryCode, "USA")
      MyBase.[ReadOnly]("CCState") = String.Equals(CCCountryCode, "USA")
      MyBase.[ReadOnly]("CCPostalCode") = False
      MyBase.[ReadOnly]("CCCountryCode") = False
    Else
      MyBase.[ReadOnly]("CCName") = True
      MyBase.[ReadOnly]("CCAddress1") = True
      MyBase.[ReadOnly]("CCCity") = True
      MyBase.[ReadOnly]("CCState") = True
      MyBase.[ReadOnly]("CCPostalCode") = True
      MyBase.[ReadOnly]("CCCountryCode") = True
    End If
  End Sub
  Public Overrides Sub Validate()
    Dim ok As Boolean = True
    MyBase.Validate()
		' All checks are skipped unless validation is enabled and the order line's auto-pay method
		' is "CC".
		If Not Me.SkipValidation AndAlso Utilities.StringsEqual(Me.OrderDetail.AutoPayMethodCodeString, "CC") Then
			If CCExpirationDate <> Date.MinValue Then
				' The processor check runs only for new objects or an expiry that differs from the
				' loaded one, so an existing card with an unchanged past date is not flagged.
				If Me.IsNewObjectFlag OrElse _OriginalExpirationDate <> CCExpirationDate Then
					ok = CreditCardInterface.IsExpirationDateValid(Me.CCExpirationDate)
				End If
			End If
			ValueShouldBeGreaterOrEqualIssue.Assert(Not ok, Me.ValidationIssues, Me, "Expiration Date", "Today's Date")
			Me.ValidationIssues.Assert(CCExpirationDate = New DateTime, New BusinessObjectPropertyMissingIssue(Me, "CCExpirationDate"))
			Me.ValidationIssues.Assert(String.IsNullOrEmpty(CCName), New BusinessObjectPropertyMissingIssue(Me, "CCName"))

			' Address parts are required only when the receipt type's handler parameter
			' BILLING_ADDRESS_REQUIRED is "Y" and the country rule requires that part. Postal code
			' and state are checked here for both "USA" and "CAN".
			Dim flg As Boolean = ReceiptTypeInfo IsNot Nothing AndAlso InterfaceParameters.GetParamValue(ReceiptTypeInfo.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y"
			Me.ValidationIssues.Assert(String.IsNullOrEmpty(CCAddress1) AndAlso flg AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCAddress1", CCCountryCode), New BusinessObjectPropertyMissingIssue(Me, "CCAddress1"))
			Me.ValidationIssues.Assert(String.IsNullOrEmpty(CCCity) AndAlso flg AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCCity", CCCountryCode), New BusinessObjectPropertyMissingIssue(Me, "CCCity"))
			Me.ValidationIssues.Assert(String.IsNullOrEmpty(CCCountryCode) AndAlso flg AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCCountryCode", CCCountryCode), New BusinessObjectPropertyMissingIssue(Me, "CCCountryCode"))
			Me.ValidationIssues.Assert(String.IsNullOrEmpty(CCPostalCode) AndAlso flg AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCPostalCode", CCCountryCode) AndAlso Utilities.StringInArr(CCCountryCode, "USA", "CAN"), New BusinessObjectPropertyMissingIssue(Me, "CCPostalCode"))
			Me.ValidationIssues.Assert(String.IsNullOrEmpty(CCState) AndAlso flg AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCState", CCCountryCode) AndAlso Utilities.StringInArr(CCCountryCode, "USA", "CAN"), New BusinessObjectPropertyMissingIssue(Me, "CCState"))

			ErrorUpdatingCreditCardInformationIssue.Assert(Me, False, String.Empty)
			' The profile step runs only when no errors remain. A new object with a numeric card
			' number creates a profile; an editable existing object, or a new one already linked
			' to a profile, updates it for any merchant.
			If ValidationIssues.ErrorCount = 0 Then
				If Me.IsNewObjectFlag AndAlso Functions.IsNumeric(Me.CCReferenceDecrypted) Then
					CreateCustomerProfile()
				ElseIf (Me.IsNewObjectFlag = False AndAlso AllowEditProperties <> String.Empty) OrElse (Me.IsNewObjectFlag AndAlso Me.CustomerCreditCardProfile IsNot Nothing) Then
					UpdateCustomerProfile(String.Empty)
				End If
			End If
		End If
	End Sub
#End Region

#Region "Private Properties"
  Private Sub MakeObjectDirty()
    'Make the Object DIRTY
    If Me.CustomerCreditCardProfileId > 0 Then
      Dim tempid As Long
      tempid = CustomerCreditCardProfileId
      Schema.Item("CustomerCreditCardProfileId").IsReadOnly.OnUpdate = False
      CustomerCreditCardProfileId = 0
      CustomerCreditCardProfileId = tempid
      Schema.Item("CustomerCreditCardProfileId").IsReadOnly.OnUpdate = True
    End If
  End Sub
  Private ReadOnly Property CreditCardInterface() As CCProcessingInterface
    Get
      ' Created lazily, and one instance is reused for every expiry, number and profile call.
      If _CreditCardInterface Is Nothing Then
        _CreditCardInterface = New CCProcessingInterface()
      End If
      Return _CreditCardInterface
    End Get
  End Property
  Private Sub DefaultCustomerInformation()
    If Me.OrderDetail IsNot Nothing AndAlso Me.OrderDetail.OrderMaster IsNot Nothing AndAlso Me.OrderDetail.OrderMaster.BillToCustomer IsNot Nothing Then
      With Me.OrderDetail.OrderMaster.BillToCustomer
        ' The name is the first and last name joined by a space, or the last name alone when the
        ' first name is empty.
        If String.IsNullOrEmpty(.FirstName) Then
          CCName = .LastName
        Else
          CCName = .FirstName & " " & .LastName
        End If
        If .PrimaryAddress IsNot Nothing Then
          With .PrimaryAddress.Address
            CCAddress1 = .Address1
            CCCity = .City
            CCState = .State
            ' The country is assigned after city and state. If the row already holds a different
            ' country, the setter clears the city and state just copied; the postal code is
            ' assigned last, so it survives.
            CCCountryCode = .CountryCodeString
            CCPostalCode = .PostalCode
          End With
        End If
      End With
    End If
  End Sub
  Private Sub SetRequiredProperties()
    ' The number, expiry and name are always required. Each address part requires both
    ' BILLING_ADDRESS_REQUIRED = "Y" and the country rule. Postal code and state also require
    ' "USA", so with "CAN" they are not flagged here even though Validate checks them.
    MyBase.Required("CCReferenceDecrypted") = True
    MyBase.Required("CCExpirationDate") = True
    MyBase.Required("CCName") = True

    Dim addressRequired As Boolean = ReceiptTypeInfo IsNot Nothing AndAlso InterfaceParameters.GetParamValue(ReceiptTypeInfo.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y"
    MyBase.Required("CCAddress1") = addressRequired AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCAddress1", CCCountryCode)
    MyBase.Required("CCCity") = addressRequired AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCCity", CCCountryCode)
    MyBase.Required("CCCountryCode") = addressRequired AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCCountryCode", CCCountryCode)
    MyBase.Required("CCPostalCode") = addressRequired AndAlso Utilities.StringsEqual(CCCountryCode, "USA") AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCPostalCode", CCCountryCode)
		MyBase.Required("CCState") = addressRequired AndAlso Utilities.StringsEqual(CCCountryCode, "USA") AndAlso AccountingInfo.AccountingCommon.IsAddressPartRequired("CCState", CCCountryCode)
	End Sub
  Private Sub SetSwitchSoloProperties()
    ' Start date and issuer number are editable only for switch/solo receipt types. Without a
    ' receipt type they stay locked.
    Dim enabled As Boolean = (ReceiptTypeInfo IsNot Nothing AndAlso ReceiptTypeInfo.SwitchOrSoloCardFlag)
    MyBase.[ReadOnly]("CCStartDate") = Not enabled
    MyBase.[ReadOnly]("CCIssuerNumber") = Not enabled
  End Sub

  Private Sub ValidateCreditCard()
    Dim isInvalid As Boolean
    ' The check runs only when a receipt type is known, a number is present, and the number
    ' differs from CCReference. A loaded object reads its number from the profile's CCReference,
    ' which the fill also copied into CCReference, so it is never rechecked.
    If ReceiptTypeInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(CCReferenceDecrypted) AndAlso Not Utilities.StringsEqual(CCReference, CCReferenceDecrypted) Then
      With ReceiptTypeInfo
        isInvalid = Not CreditCardInterface.IsCreditCardNumberValid(CCReferenceDecrypted, .CCLength, .CCStartDigits, .ValidateCheckDigitFlag)
      End With
    End If
    ' Asserted on every call, with isInvalid still False when the check was skipped.
    InvalidCreditCardNumberIssue.Assert(isInvalid, Me)
  End Sub

  Private Sub UpdateCustomerProfile(ByVal Vendor As String)
    For Each cp As API.CustomerInfo.ICustomerCreditCardProfile In Me.OrderDetail.OrderMaster.BillToCustomer.CustomerCreditCardProfiles
      ' Profiles are matched by comparing their stored reference with the masked CCReference. An
      ' empty Vendor accepts any merchant.
      If cp.CCReference = Functions.GetMaskedCreditCardNo(Me.CCReference) Then
        If String.IsNullOrEmpty(Vendor) OrElse cp.MerchantId = Vendor Then
          Dim Message As String = UpdateCustomerProfile(cp)
          ErrorUpdatingCreditCardInformationIssue.Assert(Me, Not String.IsNullOrEmpty(Message), Message)
          ' Stops at the first failure message. Successful updates continue, so several matching
          ' profiles can all be updated.
          If Not String.IsNullOrEmpty(Message) Then Exit Sub
        End If
      End If
    Next
  End Sub
  Private Function UpdateCustomerProfile(ByVal CCProfile As API.CustomerInfo.ICustomerCreditCardProfile) As String
    Dim OrderNumber As String = String.Empty
    Dim SubscriptionID As String = String.Empty
    Dim CreditCardVendor As String = String.Empty
    Dim Message As String = String.Empty
    Dim Address1 As String = Me.CCAddress1
    Dim PostalCode As String = Me.CCPostalCode
    Dim CreditCardProfileId As Long
    Dim AccountingCurrencyCodeString As String = String.Empty

    ' The 30-character cut and the hyphen removal apply only to the comparison below. The update
    ' request itself sends the full CCAddress1 and CCPostalCode.
    If Not String.IsNullOrEmpty(Address1) AndAlso Address1.Length > 30 Then
      Address1 = Address1.Substring(0, 30)
    End If
    If Not String.IsNullOrEmpty(PostalCode) Then
      PostalCode = PostalCode.Replace("-", "")
    End If
    With CCProfile
      ' An unchanged profile returns an empty message without calling the processor. For
      ' "VERISIGN" the profile must also be under three months old, so an older profile is re-sent
      ' even when unchanged.
      If .CCExpirationDate = CCExpirationDate AndAlso
         .CCName = CCName AndAlso
         .CCAddress1 = Address1 AndAlso
         .CCCity = CCCity AndAlso
         .CCState = CCState AndAlso
         .CCPostalCode = PostalCode AndAlso
         .CCCountryCodeString = CCCountryCode AndAlso
         .CCIssuerNumber = CCIssuerNumber AndAlso
         .CCStartDate = CCStartDate AndAlso
         (.PaymentHandlerString <> "VERISIGN" OrElse .ProfileDate.AddMonths(3) >= App.ServerDateTime) Then
        Return Message
      End If

      CreditCardVendor = .MerchantId
      ' The merchant and currency come from the receipt type's GL cash account whose Vendor equals
      ' the profile's MerchantId. Without a match, the merchant stays the profile's own and the
      ' currency falls back to the organization's.
      For Each gl As API.GeneralLedgerInfo.IGLCashAccount In ReceiptTypeInfo.GLCashAccounts
        If gl.Vendor = .MerchantId Then
          AccountingCurrencyCodeString = gl.CurrencyCodeString
          CreditCardVendor = gl.MerchantId
          Exit For
        End If
      Next
      If String.IsNullOrEmpty(AccountingCurrencyCodeString) Then
        AccountingCurrencyCodeString = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.OrderDetail.OrganizationId).CurrencyCodeString
      End If
      Dim CCType As String = AccountingInfo.AccountingCommon.GetCreditCardType(CCReferenceDecrypted, .PaymentHandlerString, ReceiptTypeInfo.CreditCardTypeCodeString)
      CreditCardProfileId = .CustomerCreditCardProfileId
      CreditCardInterface.CustomerProfile(RequestType.UpdateCreditCardProfile, Me.OrderDetail.OrganizationId, Me.OrderDetail.OrganizationUnitId,
                                          Me.OrderDetail.OrderMaster.BillMasterCustomerId, Me.OrderDetail.OrderMaster.BillSubCustomerId,
                                          .CCReference, CCExpirationDate, Cvv2Number, CCType, CCName, CCAddress1, CCCity, CCState, CCPostalCode, CCCountryCode, CCStartDate, CCIssuerNumber,
                                          .ProfileReference, AccountingCurrencyCodeString, .PaymentHandlerString,
                                          CreditCardVendor, "CUSCENTRAL", OrderNumber, SubscriptionID, Message, CreditCardProfileId)

      ' Success needs both "Approved" and a subscription id. "Approved" without an id, or no
      ' message at all, becomes a generic failure; any other message is returned as is.
      If Not String.IsNullOrEmpty(Message) AndAlso Message = "Approved" AndAlso Not String.IsNullOrEmpty(SubscriptionID) Then
        Message = String.Empty
      ElseIf String.IsNullOrEmpty(Message) OrElse Message = "Approved" Then
        Message = "Could not update Credit Card Profile"
      End If
    End With
    Return Message
  End Function
  Private Sub CreateCustomerProfile()
    Dim CreditCardVendor As String = String.Empty
    Dim AccountingCurrencyCodeString As String = String.Empty
    Dim Message As String = String.Empty
    Dim CardVendor As String = String.Empty
    Dim gl As API.GeneralLedgerInfo.IGLCashAccount

    'find the default merchantId associated with this Receipt Type
    For Each gl In Me.ReceiptTypeInfo.GLCashAccounts
      If gl.MerchantId.Length > 0 Then
        CreditCardVendor = gl.MerchantId
        AccountingCurrencyCodeString = gl.CurrencyCodeString
        CardVendor = gl.Vendor
        If gl.DefaultFlag Then
          Exit For
        End If
      End If
    Next
    If CreditCardVendor = String.Empty Then
      ErrorUpdatingCreditCardInformationIssue.Assert(Me, True, "No Merchant is assosicated with this Reciept Type")
      Exit Sub
    End If

    Dim StatusMsg As String = String.Empty
    CreateCustomerProfileForMerchant(CardVendor, CreditCardVendor, AccountingCurrencyCodeString, Message)
    If String.IsNullOrEmpty(Message) Then
      ' After a successful create, the customer's profile collection is marked unfilled.
      Me.OrderDetail.OrderMaster.BillToCustomer.CustomerCreditCardProfiles.IsFilled = False
    Else
      StatusMsg = Message
    End If

    If Not String.IsNullOrEmpty(StatusMsg) Then
      ErrorUpdatingCreditCardInformationIssue.Assert(Me, True, StatusMsg)
    End If
  End Sub
  Private Sub CreateCustomerProfileForMerchant(ByVal Vendor As String, ByVal Merchant As String, ByVal Currency As String, ByRef Message As String)
    Dim UpdatedCreditCardType As String = String.Empty
    Message = String.Empty
    Dim OrderNumber As String = String.Empty
    Dim SubscriptionID As String = String.Empty

    ' With single-profile mode and a reusable profile for this vendor, the existing profile is
    ' updated instead of a new one being created. CustomerProfileExists has then already linked
    ' its id.
    If Not App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles AndAlso CustomerProfileExists(Vendor) Then
      UpdateCustomerProfile(Vendor)
      Exit Sub
    End If

    ' "CYBERSOURCE", or "VANTIV" with a numeric number, needs a derived card type and stops with
    ' "Invalid Credit Card Type" when none is found. Other handlers send an empty type.
    If ReceiptTypeInfo.PaymentHandlerString = "CYBERSOURCE" OrElse (ReceiptTypeInfo.PaymentHandlerString = "VANTIV" AndAlso Common.Functions.IsNumeric(CCReferenceDecrypted)) Then
      UpdatedCreditCardType = AccountingInfo.AccountingCommon.GetCreditCardType(CCReferenceDecrypted, ReceiptTypeInfo.PaymentHandlerString, ReceiptTypeInfo.CreditCardTypeCodeString)
      If String.IsNullOrEmpty(UpdatedCreditCardType) Then
        Message = "Invalid Credit Card Type"
        Exit Sub
      End If
    End If
    ' Starts from the id of a non-reusable profile found earlier, if any. On success the id
    ' returned by the processor becomes this row's profile id.
    Dim NewCreditCardProfileId As Long = _ExpiredProfileID
    Me.CreditCardInterface.CustomerProfile(RequestType.CreateCreditCardProfile, Me.OrderDetail.OrganizationId, Me.OrderDetail.OrganizationUnitId,
                                           Me.OrderDetail.OrderMaster.BillMasterCustomerId, Me.OrderDetail.OrderMaster.BillSubCustomerId,
                                           CCReferenceDecrypted, CCExpirationDate, Cvv2Number, UpdatedCreditCardType, CCName, CCAddress1, CCCity, CCState, CCPostalCode, CCCountryCode, CCStartDate, CCIssuerNumber,
                                           String.Empty, Currency, ReceiptTypeInfo.PaymentHandlerString,
                                           Merchant, "ORD001_PaymentSchedule", OrderNumber, SubscriptionID, Message, NewCreditCardProfileId)
    If Not String.IsNullOrEmpty(Message) AndAlso Message = "Approved" AndAlso Not String.IsNullOrEmpty(SubscriptionID) Then
      Message = String.Empty
      Me.CustomerCreditCardProfileId = NewCreditCardProfileId
    ElseIf String.IsNullOrEmpty(Message) OrElse Message = "Approved" Then
      Message = "Could not create Credit Card Profile"
    End If
    ' Reset only after the create request. The early exits above leave it unchanged.
    _ExpiredProfileID = 0
  End Sub
  Private Function CustomerProfileExists(ByVal Vendor As String) As Boolean
    Dim rt As Boolean
    Dim profile As API.CustomerInfo.ICustomerCreditCardProfile = Nothing

    'Check where we already allocated this profilereference
    If Me.OrderDetail.OrderMaster.BillToCustomer.CustomerCreditCardProfiles.Count > 0 Then
      Dim id As New ListDictionary()
      With id
        .Add("MasterCustomerId", Me.OrderDetail.OrderMaster.BillMasterCustomerId)
        .Add("SubCustomerId", Me.OrderDetail.OrderMaster.BillSubCustomerId)
        .Add("PaymentHandler", Me.ReceiptTypeInfo.PaymentHandlerString)
        .Add("MerchantId", Vendor)
        ' The match key is customer, payment handler, merchant and CCReference. A profile missing
        ' from the loaded collection triggers one refill and a second search.
        .Add("CCReference", Me.CCReference)
      End With
      With Me.OrderDetail.OrderMaster.BillToCustomer
        profile = .CustomerCreditCardProfiles.FindObject(id)

        If profile Is Nothing Then
          .CustomerCreditCardProfiles.Fill(True, True, False)
          profile = .CustomerCreditCardProfiles.FindObject(id)
        End If

        ' A profile is reusable only when neither the card nor the profile has expired and either
        ' the expiry may change or the expiry is identical.
        If profile IsNot Nothing AndAlso Not profile.IsCardExpired AndAlso Not profile.IsProfileExpired AndAlso
           (profile.IsExpirationDateChangeAllowed OrElse profile.CCExpirationDate = CCExpirationDate) Then
          rt = True
        Else
          rt = False
        End If

        ' A reusable profile becomes this row's profile. A found but unusable profile's id is kept
        ' in _ExpiredProfileID for the create request.
        If rt Then
          Me.CustomerCreditCardProfileId = profile.CustomerCreditCardProfileId
        ElseIf profile IsNot Nothing Then
          _ExpiredProfileID = profile.CustomerCreditCardProfileId
        End If
      End With
    End If
    Return rt
  End Function

#End Region

End Class
End Namespace
