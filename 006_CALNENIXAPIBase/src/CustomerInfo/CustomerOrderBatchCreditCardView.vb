' Customizes generated credit-card view objects for customer orders, order batches and their
' detail rows, chiefly by deciding which card fields a user may edit. Four classes share one
' AllowEditProperties rule. A new object may edit "EXPIRATION_DATE,ADDRESS". Any other object asks
' CustomerHelper once, caches the answer, and turns "NONE" into an empty string.
' CustomerOrderCreditCardDetailView also links itself to a customer credit card, found in
' OnFillComplete or created in SetDefaults, or else to an order detail CC info record found in
' SetReadOnlyAndRequired. It copies that linked object's read-only and required flags onto itself
' and pushes its own property changes to the object through its PropertyChanged handler. The
' _doNotPropagateValue and PreventRecursion flags stop changes from echoing back and forth while
' flags are being set or values are being forwarded.
Imports System.Runtime.Serialization

Namespace CustomerInfo
    <Serializable()> _
Public Class CustomerOrderBatchCreditCardView
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOrderBatchCreditCardView

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Caches the helper's answer, and an empty string means it has not been computed yet.
        ''' "NONE" is stored as is, not as empty, so a card with nothing editable is still cached
        ''' and the helper is not called again.
        ''' </summary>
        Private _AllowEdit As String = String.Empty
        Public Overrides ReadOnly Property AllowEditProperties() As String
            Get
                ' A new object returns the fixed list without filling the cache, so once the new
                ' flag clears, the next read asks the helper.
                If (Me.IsNewObjectFlag = True) Then
                    Return "EXPIRATION_DATE,ADDRESS"
                End If

                If (String.IsNullOrEmpty(_AllowEdit) = True) Then
                    ' Computed only once, so later changes to ProfileDate, CCExpirationDate or
                    ' PaymentHandlerString do not refresh the cached list.
                    _AllowEdit = CustomerHelper.AllowEditCreditCardProperties(ProfileDate, CCExpirationDate, PaymentHandlerString)
                End If

                ' Returning empty makes every Contains test in callers fail, which locks every
                ' governed field.
                If (_AllowEdit = "NONE") Then Return String.Empty
                Return _AllowEdit
            End Get
        End Property

    End Class
    <Serializable()> _
Public Class CustomerOrderBatchDetailCreditCardView
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOrderBatchDetailCreditCardView

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Same caching and "NONE" handling as CustomerOrderBatchCreditCardView.
        ''' </summary>
        Private _AllowEdit As String = String.Empty
        Public Overrides ReadOnly Property AllowEditProperties() As String
            Get
                If (Me.IsNewObjectFlag = True) Then
                    Return "EXPIRATION_DATE,ADDRESS"
                End If

                If (String.IsNullOrEmpty(_AllowEdit) = True) Then
                    _AllowEdit = CustomerHelper.AllowEditCreditCardProperties(ProfileDate, CCExpirationDate, PaymentHandlerString)
                End If

                If (_AllowEdit = "NONE") Then Return String.Empty
                Return _AllowEdit
            End Get
        End Property


        ''' <summary>
        ''' Returns empty when there is no receipt type code, the code's description when it has
        ''' one, and otherwise the raw code string: a code "X" with no description shows "X".
        ''' </summary>
        Public Overrides ReadOnly Property ReceiptTypeDescription() As String
            Get
                If String.IsNullOrEmpty(Me.ReceiptTypeCodeString) Then Return String.Empty

                If String.IsNullOrEmpty(Me.ReceiptTypeCode.Description) Then
                    Return Me.ReceiptTypeCodeString
                Else
                    Return Me.ReceiptTypeCode.Description
                End If
            End Get
        End Property


    End Class

    <Serializable()> _
    Public Class CustomerOrderCreditCardDetailView
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOrderCreditCardDetailView

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Private _newCreditCardType As String = String.Empty
        ''' <summary>
        ''' The linked customer card. OnFillComplete sets it to a matching card, or SetDefaults to a
        ''' newly created one. GenericBo prefers it over _orderDetailCCInfo.
        ''' </summary>
        Private _customerCreditCard As CALNENIX.API.CustomerInfo.ICustomerCreditCard = Nothing
        Private _customer As CALNENIX.API.CustomerInfo.ICustomer
        ''' <summary>
        ''' Fallback link, looked up only by SetReadOnlyAndRequired when no customer card is linked.
        ''' </summary>
        Private _orderDetailCCInfo As CALNENIX.API.OrderInfo.IOrderDetailCCInfo = Nothing
        ''' <summary>
        ''' True only while SetReadOnlyAndRequiredProperties runs, so PropChanged ignores
        ''' notifications raised while flags change.
        ''' </summary>
        Private _doNotPropagateValue As Boolean = False
        ''' <summary>
        ''' Exact, case-sensitive match that skips null or empty entries, so searching for an empty
        ''' value always returns False.
        ''' </summary>
        Private Function ExistsInArray(array As String(), value As String) As Boolean
            For Each str As String In array
                If Not String.IsNullOrEmpty(str) AndAlso str = value Then
                    Return True
                End If
            Next

            Return False
        End Function
        Public Overrides ReadOnly Property CustomerCreditCard() As CALNENIX.API.CustomerInfo.ICustomerCreditCard
            Get
                Return _customerCreditCard
            End Get
        End Property
        Public Overrides ReadOnly Property OrderDetailCCInfo() As CALNENIX.API.OrderInfo.IOrderDetailCCInfo
            Get
                Return _orderDetailCCInfo
            End Get
        End Property

        ''' <summary>
        ''' Resolves the owning customer in order: the container's parent if it is an ICustomer,
        ''' then the root object if it is one, then the base implementation.
        ''' </summary>
        Public Overrides ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
            Get

                If Not Me.Container.ParentObject Is Nothing AndAlso TypeOf Me.Container.ParentObject Is CALNENIX.API.CustomerInfo.ICustomer Then
                    Return DirectCast(Me.Container.ParentObject, CALNENIX.API.CustomerInfo.ICustomer)
                End If
                If TypeOf Me.RootObject Is CALNENIX.API.CustomerInfo.ICustomer Then
                    Return DirectCast(Me.RootObject, CALNENIX.API.CustomerInfo.ICustomer)
                End If

                Return MyBase.Customer
            End Get
        End Property
        Private _AllowEdit As String = String.Empty
        ''' <summary>
        ''' The setter writes to the base property, but the getter computes its own value and never
        ''' reads that stored value back.
        ''' </summary>
        Public Overrides Property AllowEditProperties() As String
            Get
                If (Me.IsNewObjectFlag = True) Then
                    Return "EXPIRATION_DATE,ADDRESS"
                End If

                If (String.IsNullOrEmpty(_AllowEdit) = True) Then
                    _AllowEdit = CustomerHelper.AllowEditCreditCardProperties(ProfileDate, CCExpirationDate, PaymentHandlerString)
                End If

                If (_AllowEdit = "NONE") Then Return String.Empty
                Return _AllowEdit
            End Get
            Set(ByVal Value As String)
                MyBase.AllowEditProperties = Value
            End Set
        End Property

        Public Overrides ReadOnly Property ReceiptTypeDescription() As String
            Get
                If String.IsNullOrEmpty(Me.ReceiptTypeCodeString) Then Return String.Empty

                If String.IsNullOrEmpty(Me.ReceiptTypeCode.Description) Then
                    Return Me.ReceiptTypeCodeString
                Else
                    Return Me.ReceiptTypeCode.Description
                End If
            End Get
        End Property
        Public Overrides Property CCExpirationDate() As Date
            Get
                Return MyBase.CCExpirationDate
            End Get
            Set(ByVal Value As Date)

                ' Nothing here is the default Date, which passes through unchanged. Any other
                ' value becomes the last day of its month, with the time dropped. A day-10 value
                ' in a 30-day month goes to day 1, then to day 1 of the next month, then back one
                ' day to day 30.
                If Value <> Nothing Then
                    Dim tmp = New DateTime(Value.Year, Value.Month, 1)
                    tmp = tmp.AddMonths(1)
                    tmp = tmp.AddDays(-1)
                    Value = tmp
                End If

                MyBase.CCExpirationDate = Value

            End Set
        End Property

        Public Overrides Property Cvv2Number() As String
            Get
                Return MyBase.Cvv2Number
            End Get
            Set(ByVal value As String)
                ' Stores the value on this view, then writes it straight to the linked customer
                ' card when one exists.
                MyBase.Cvv2Number = value

                If Not Me.CustomerCreditCard Is Nothing Then
                    Me.CustomerCreditCard.Cvv2Number = value
                End If
            End Set
        End Property
        ''' <summary>
        ''' Looks up the code in the cached application data. If it is not found, the code is shown
        ''' title-cased, so "PLATINUM CARD" becomes "Platinum Card". An empty code gives an empty
        ''' string.
        ''' </summary>
        Private Function GetCodeDescription(ByVal Subsystem As String, ByVal AppType As String, ByVal AppCode As String) As String
            Dim obj As CALNENIX.API.ApplicationInfo.IApplicationCode
            obj = CachedApplicationData.ApplicationDataCache.ApplicationCode(Subsystem, AppType, AppCode)
            If Not obj Is Nothing Then
                Return obj.Description
            Else
                If Not String.IsNullOrEmpty(AppCode) Then
                    Return System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(AppCode.ToLower())
                Else
                    Return String.Empty
                End If
            End If
        End Function

        Private _CardholderTypeDescription As String
        Public Overrides ReadOnly Property CardholderTypeDescription() As String
            Get
                If String.IsNullOrEmpty(CardHolderType) Then Return String.Empty
                ' Cached after the first non-empty lookup, so a later change to CardHolderType
                ' keeps the old description.
                If String.IsNullOrEmpty(_CardholderTypeDescription) Then
                    _CardholderTypeDescription = GetCodeDescription("CCP", "CARDHOLDER_TYPE", MyBase.CardHolderType)
                End If
                Return _CardholderTypeDescription
            End Get
        End Property

        Private _AffluenceDescription As String
        Public Overrides ReadOnly Property AffluenceDescription() As String
            Get
                If String.IsNullOrEmpty(MyBase.AffluenceIndicator) Then Return String.Empty
                If (String.IsNullOrEmpty(_AffluenceDescription)) Then
                    _AffluenceDescription = GetCodeDescription("CCP", "AFFLUENT", MyBase.AffluenceIndicator)
                End If

                Return _AffluenceDescription
            End Get
        End Property

        Private _oSourceCountry As CALNENIX.API.ApplicationInfo.IApplicationCountry
        Private _SourceCountryDescription As String
        Public Overrides ReadOnly Property SourceCountryDescription() As String
            Get

                If String.IsNullOrEmpty(SourceCountry) Then Return String.Empty
                ' Only three-character codes are looked up in the country cache. Other lengths are
                ' shown as the raw code and reassigned on every read.
                If SourceCountry.Length <> 3 Then
                    _SourceCountryDescription = SourceCountry
                ElseIf String.IsNullOrEmpty(_SourceCountryDescription) Then
                    ' Resolved once and cached. An unknown code falls back to the code itself and
                    ' is cached that way too.
                    _oSourceCountry = CachedApplicationData.ApplicationDataCache.Country(SourceCountry)
                    If _oSourceCountry Is Nothing Then
                        _SourceCountryDescription = SourceCountry
                    Else
                        _SourceCountryDescription = _oSourceCountry.CountryDescription
                    End If
                End If
                Return _SourceCountryDescription
            End Get
        End Property
        ''' <summary>
        ''' Runs after the base fill. It makes AllowEditProperties writable, then tries to link this
        ''' row to one of the customer's credit cards.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            MyBase.ReadOnly("AllowEditProperties") = False

            'CustomerCreditCardDetailView.AllowEditProperties is editable (instead of read-only) because otherwise we have no way to let user edit some (not any) of the fields which relate to customer credit card.
            'Reason #1: we do not give opportunity to link/unlink in order credit card detail page therefore user can make global changes only (not ala-carte).
            'Reason #2: Customer Credit Card booked in Cassy, populated in CALNENIX is read-only. If Milerel security policy is compliant, it will be rare that user need to edit it which is another reason for most fields to be read-only.
            'Read-only field: CardholderTypeDescription,AffluenceDescription,SourceCountryDescription, OrderId, OrderDetailNumber, CustomerCreditCardProfileId
            'Non-editable: CCReference, CCExpirationDate, CCName, CCCity, CCStartDate, CCIssuerNumber, CCState, CCPostalCode, CCAddress2, CCAddress1, CCCountryCode (see SetReadOnlyAndRequiredProperties){Customer def only}
            'Editable/required: Cvv2Number
            'Editable/non-required: MaintenanceHistory
            'Make it so by letting original customer credit card have priority
            If Not Me.Customer Is Nothing Then
                ' First tries cards whose profile id equals this row's id, and takes the first one
                ' found.
                Dim boArr As CALNENIX.API.Core.IBusinessObject() = Me.Customer.CreditCards.FindAll("CustomerCreditCardProfileId", Me.CustomerCreditCardProfileId)
                If Not boArr Is Nothing AndAlso boArr.Length > 0 Then
                    _customerCreditCard = DirectCast(boArr(0), CALNENIX.API.CustomerInfo.ICustomerCreditCard)
                Else
                    Dim profile As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile = DirectCast(Me.Customer.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", Me.CustomerCreditCardProfileId), CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile)
                    ' If the customer has no matching profile, no card is linked, which leaves
                    ' SetReadOnlyAndRequired free to fall back to order detail CC info.
                    If profile Is Nothing Then Exit Sub
                    'try to find a match on ref
                    For Each cc As CALNENIX.API.CustomerInfo.ICustomerCreditCard In Me.Customer.CreditCards

                        ' Plain string equality on the stored reference. The first card that
                        ' matches is linked and the search stops.
                        If cc.CCReference = Me.CCReference Then

                            _customerCreditCard = cc
                            Exit Sub
                        End If
                    Next
                End If
            End If
        End Sub
        ''' <summary>
        ''' Looks for order detail CC info only when a customer exists and no card is linked, then
        ''' mirrors flags from whichever object GenericBo returns. If neither is linked,
        ''' SetReadOnlyAndRequiredProperties does nothing.
        ''' </summary>
        Public Overrides Sub SetReadOnlyAndRequired()
            If Not Me.Customer Is Nothing AndAlso Me.CustomerCreditCard Is Nothing Then
                Dim boArr As CALNENIX.API.Core.IBusinessObject() = Me.Customer.OrderDetailCCInfoList.FindAll("CustomerCreditCardProfileId", Me.CustomerCreditCardProfileId)
                If Not boArr Is Nothing AndAlso boArr.Length > 0 Then
                    _orderDetailCCInfo = DirectCast(boArr(0), CALNENIX.API.OrderInfo.IOrderDetailCCInfo)
                End If
            End If
            SetReadOnlyAndRequiredProperties(Me.GenericBo)
        End Sub
        ''' <summary>
        ''' Turns off receipt type code validation. If no card is linked, it creates one in the
        ''' customer's collection, so Customer must not be Nothing at that point. It back-links that
        ''' card to this view and copies its values and flags here. AllowEditProperties is then
        ''' locked again.
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            Me.ReceiptTypeCode.ValidateCode = False
            If _customerCreditCard Is Nothing Then
                _customerCreditCard = Me.Customer.CreditCards.AddNew()
                _customerCreditCard.CustomerOrderCreditCardDetailView = Me
                copyValuesFromBO(_customerCreditCard)

            End If

            MyBase.ReadOnly("AllowEditProperties") = True      'Code added for 5077

        End Sub

        Public Overrides Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ReceiptTypeCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.ReceiptTypeCode = Value
                ' For new objects only, flags are recomputed after every receipt type change.
                If (Me.IsNewObjectFlag = True) Then
                    SetReadOnlyAndRequiredProperties(Me.GenericBo)
                End If
            End Set
        End Property


        ''' <summary>
        ''' CCExpirationDate is editable only if the list contains "EXPIRATION_DATE", and Cvv2Number
        ''' is editable whenever the list is non-empty. Address-like fields copy bo's flags when
        ''' "ADDRESS" is present, and are otherwise read-only and not required. A new object gets
        ''' "EXPIRATION_DATE,ADDRESS", so all three branches open up. Contains is a substring test.
        ''' </summary>
        Private Sub SetReadOnlyAndRequiredProperties(ByVal bo As CALNENIX.API.Core.IBusinessObject)
            If Not bo Is Nothing Then
                Try
                    ' Suppresses forwarding while flags change. Finally clears the flag even if a
                    ' flag setter throws.
                    _doNotPropagateValue = True
                    MyBase.ReadOnly("CCExpirationDate") = Not AllowEditProperties.Contains("EXPIRATION_DATE")
                    MyBase.ReadOnly("Cvv2Number") = String.IsNullOrEmpty(AllowEditProperties)
                    If AllowEditProperties.Contains("ADDRESS") Then
                        MyBase.ReadOnly("CCName") = bo.ReadOnly("CCName")
                        MyBase.ReadOnly("CCAddress1") = bo.ReadOnly("CCAddress1")
                        MyBase.Required("CCAddress1") = bo.Required("CCAddress1")
                        MyBase.ReadOnly("CCIssuerNumber") = bo.ReadOnly("CCIssuerNumber")
                        MyBase.Required("CCIssuerNumber") = bo.Required("CCIssuerNumber")
                        MyBase.ReadOnly("CCStartDate") = bo.ReadOnly("CCStartDate")
                        MyBase.Required("CCStartDate") = bo.Required("CCStartDate")
                        MyBase.ReadOnly("CCCity") = bo.ReadOnly("CCCity")
                        MyBase.Required("CCCity") = bo.Required("CCCity")
                        MyBase.ReadOnly("CCState") = bo.ReadOnly("CCState")
                        MyBase.Required("CCState") = bo.Required("CCState")
                        MyBase.ReadOnly("CCPostalCode") = bo.ReadOnly("CCPostalCode")
                        MyBase.Required("CCPostalCode") = bo.Required("CCPostalCode")
                        MyBase.ReadOnly("CCCountryCode") = bo.ReadOnly("CCCountryCode")
                        MyBase.Required("CCCountryCode") = bo.Required("CCCountryCode")
                    Else
                        MyBase.ReadOnly("CCName") = True
                        MyBase.ReadOnly("CCAddress1") = True
                        MyBase.Required("CCAddress1") = False
                        MyBase.ReadOnly("CCIssuerNumber") = True
                        MyBase.Required("CCIssuerNumber") = False
                        MyBase.ReadOnly("CCStartDate") = True
                        MyBase.Required("CCStartDate") = False
                        MyBase.ReadOnly("CCCity") = True
                        MyBase.Required("CCCity") = False
                        MyBase.ReadOnly("CCState") = True
                        MyBase.Required("CCState") = False
                        MyBase.ReadOnly("CCPostalCode") = True
                        MyBase.Required("CCPostalCode") = False
                        MyBase.ReadOnly("CCCountryCode") = True
                        MyBase.Required("CCCountryCode") = False
                    End If
                Finally
                    _doNotPropagateValue = False
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Copies each non-list property of bo that also exists in this view's schema. Change
        ''' notifications are off for the duration, and values are written with
        ''' SuppressChangingFlag. Flags are reapplied afterwards.
        ''' </summary>
        Private Sub copyValuesFromBO(ByVal bo As CALNENIX.API.Core.IBusinessObject)
            Me.DisableNotifyPropertyChange = True
            For Each prop As CALNENIX.API.Core.PropertyInfo In bo.Schema
                If Not TypeOf prop Is CALNENIX.API.Core.ListPropertyInfo Then
                    Dim vp As CALNENIX.API.Core.IPropertyInfo = Me.Schema(prop.Name)
                    If Not vp Is Nothing Then

                        ' Read-only fields are unlocked just long enough to write the copied
                        ' value, then locked again, so their read-only state is kept.
                        If MyBase.ReadOnly(prop.Name) Then
                            MyBase.ReadOnly(prop.Name) = False
                            Me.SetPropertyValue(vp, bo.GetPropertyValue(prop.Name), CALNENIX.Enumerations.ValuePropogationFlags.SuppressChangingFlag)
                            MyBase.ReadOnly(prop.Name) = True
                        Else
                            Me.SetPropertyValue(vp, bo.GetPropertyValue(prop.Name), CALNENIX.Enumerations.ValuePropogationFlags.SuppressChangingFlag)
                        End If
                    End If
                End If
            Next

            SetReadOnlyAndRequiredProperties(bo)
            Me.DisableNotifyPropertyChange = False
        End Sub


        ''' <summary>
        ''' The customer card wins over order detail CC info. The result can be Nothing.
        ''' </summary>
        Private ReadOnly Property GenericBo() As CALNENIX.API.Core.IBusinessObject
            Get
                Dim bo As CALNENIX.API.Core.IBusinessObject
                If Not Me.CustomerCreditCard Is Nothing Then
                    bo = Me.CustomerCreditCard
                Else
                    bo = OrderDetailCCInfo
                End If
                Return bo
            End Get
        End Property
        ''' <summary>
        ''' Forwards each change on this view to the linked object. It returns early while
        ''' suppressed or when nothing is linked.
        ''' </summary>
        Private Sub PropChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged
            If _doNotPropagateValue = True Then Return
            ' Declared as Object so members are resolved at run time. The target must expose
            ' PreventRecursion and the CC properties named below.
            Dim bo As Object = GenericBo
            If bo Is Nothing Then Return
            Dim fieldId As String
            Try
                fieldId = e.PropertyName
                'if saving Me, ensure sure data coming out of object CustomerCreditCard
                If Me.IsNewObjectFlag = False Then
                    ' For existing objects, a value equal to its original is not pushed, so a
                    ' field merely reset to what was loaded leaves the linked object alone.
                    If Me.GetPropertyValue(e.PropertyName) = Me.GetOriginalPropertyValue(e.PropertyName) Then Return
                End If

                bo.PreventRecursion = True
                If fieldId = "CCReference" Then
                    ' CCReference is written to the target's CCReferenceDecrypted rather than to
                    ' CCReference.
                    bo.CCReferenceDecrypted = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCAddress1" Then
                    bo.CCAddress1 = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCCity" Then
                    bo.CCCity = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCExpirationDate" Then
                    bo.CCExpirationDate = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCIssuerNumber" Then
                    bo.CCIssuerNumber = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCName" Then
                    bo.CCName = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCPostalCode" Then
                    bo.CCPostalCode = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCStartDate" Then
                    bo.CCStartDate = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCState" Then
                    bo.CCState = Me.GetPropertyValue(e.PropertyName)
                ElseIf fieldId = "CCCountryCode" Then
                    bo.CCCountryCode = Me.GetPropertyValue(e.PropertyName)

                    'code changes start 5077
                    copyValuesFromBO(DirectCast(bo, CALNENIX.API.Core.IBusinessObject))
                    'code changes end 5077
                Else
                    ' Any other field is forwarded by name when the target's schema has a property
                    ' with that name, and is otherwise ignored.
                    Dim vp As CALNENIX.API.Core.IValuePropertyInfo = CType(bo, CALNENIX.API.Core.IBusinessObject).Schema(fieldId)
                    If Not vp Is Nothing Then
                        CType(bo, CALNENIX.API.Core.IBusinessObject).SetPropertyValue(vp, Me.GetPropertyValue(e.PropertyName), CALNENIX.Enumerations.ValuePropogationFlags.SuppressChangingFlag)
                    End If
                End If
            Finally
                bo.PreventRecursion = False
            End Try
        End Sub
    End Class


    <Serializable()> _
Public Class CustomerOrderCreditCardView
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerOrderCreditCardView

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Same caching and "NONE" handling as the other views in this file.
        ''' </summary>
        Private _AllowEdit As String = String.Empty
        Public Overrides ReadOnly Property AllowEditProperties() As String
            Get
                If (Me.IsNewObjectFlag = True) Then
                    Return "EXPIRATION_DATE,ADDRESS"
                End If

                If (String.IsNullOrEmpty(_AllowEdit) = True) Then
                    _AllowEdit = CustomerHelper.AllowEditCreditCardProperties(ProfileDate, CCExpirationDate, PaymentHandlerString)
                End If

                If (_AllowEdit = "NONE") Then Return String.Empty
                Return _AllowEdit
            End Get
        End Property

    End Class
End Namespace
