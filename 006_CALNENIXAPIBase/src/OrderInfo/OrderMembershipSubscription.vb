' Defines three order business objects that extend generated base classes: a membership
' subscription line, a payment schedule row and a payor audit row. The subscription keeps its
' digital-subscription email in step with its customer, address and product, makes a cancelled
' line read-only after fill, and asks a question before a delete. It moves a line between print
' and digital editions by adding a sibling line to its own container and linking the two through
' transfer codes and product ids. The payment schedule keeps its amount and percentage in step,
' and the audit row exposes the names of two payors.
Imports CALNENIX.Common
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Core.Validation

Namespace OrderInfo

    <Global.System.Serializable()> _
    Public Class OrderMembershipSubscription
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMembershipSubscription

        ''' <summary>
        ''' Holds the last Product.ShortName that was read, so SubscriptionProductName still returns
        ''' it after Product becomes Nothing.
        ''' </summary>
        Private _ProductName As String
        ''' <summary>
        ''' Holds the last Customer.LabelName that was read; CustomerName falls back to it when
        ''' Customer is Nothing.
        ''' </summary>
        Private _CustomerName As String
        ''' <summary>
        ''' Nothing means the cancelled status has not been looked up yet; IsLineCancelled fills it
        ''' once and reuses it for the object's lifetime.
        ''' </summary>
        Private _IsLineCancelled As Boolean?
        Private _SubscriptionProductList As SortedList

        ''' <summary>
        ''' Starts as String.Empty so the property never returns Nothing before GetEmailAddress
        ''' first runs; GetEmailAddress itself returns String.Empty when it finds no address.
        ''' </summary>
        Private _DigitalSubscriptionEmailAddress As String = String.Empty
        ' Alternate Product Id
        Private _AlternateProduct As Long

        ''' <summary>
        ''' Deserialization constructor that hands the stored state to the generated base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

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

        ''' <summary>
        ''' The base builds the new row first, then OptedOutDate is nulled, so a new subscription
        ''' has no opt-out date until OptedOut is set True.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetNull("OptedOutDate")
        End Sub


        ''' <summary>
        ''' Opting out stamps the server date and opting in clears it. A line already transferred
        ''' (code "T") cannot opt out: the base value is set True first, then reverted to False and
        ''' announced, so bound views reread False.
        ''' </summary>
        Public Overrides Property OptedOut() As Boolean
            Get
                Return MyBase.OptedOut
            End Get
            Set(ByVal value As Boolean)
                MyBase.OptedOut = value
                If value Then
                    'if already transfered to digital edition donot allow opter out opt-in
                    If Me.TransferPrintDigitalCodeString = "T" Then
                        MyBase.OptedOut = False
                        NotifyPropertyChanged("OptedOut")
                    Else
                        ' Only the date part of the server time is kept, so the time of day is
                        ' dropped.
                        OptedOutDate = [Global].ServerDateTime.Date

                    End If

                Else
                    SetNull("OptedOutDate")
                End If
            End Set
        End Property


        ''' <summary>
        ''' On a cancelled order line, every value property becomes read-only except the
        ''' added/changed by/on fields and the concurrency id; the digital email is then recomputed
        ''' from the freshly filled customer data.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            Dim vpi As Core.IValuePropertyInfo

            If IsLineCancelled() Then
                For Each vpi In Schema.ValueProperties
                    ' Names are upper-cased before the comparison, so the case of a schema
                    ' property name does not affect the match.
                    If StringInArr(vpi.Name.ToUpper, "ADDEDBY", "ADDEDON", "CHANGEDBY", "CHANGEDON", "CONCURRENCYID") = False Then
                        Me.[ReadOnly](vpi.Name) = True
                    End If
                Next
            End If

            DigitalSubscriptionEmailAddress = GetEmailAddress(Me)

        End Sub

        ''' <summary>
        ''' Reads through to the live customer when one is loaded; otherwise returns the cached
        ''' name, or Nothing if no customer was ever read.
        ''' </summary>
        Public Overrides ReadOnly Property CustomerName() As String
            Get
                If Not Customer Is Nothing Then _CustomerName = Customer.LabelName
                Return _CustomerName
            End Get
        End Property

        ''This can be specfied thru action flag.
        Public Overrides Property RefreshDigitalEmailAddress() As Boolean
            Get
                Return MyBase.RefreshDigitalEmailAddress
            End Get
            Set(value As Boolean)
                If value = True Then
                    ' Populate the customer's email address list
                    Customer.Communications.Fill(False, True, False)
                    DigitalSubscriptionEmailAddress = GetEmailAddress(Me)
                    MyBase.RefreshDigitalEmailAddress = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Backed by a local field, not the base row; every set raises the change notification,
        ''' even when the value is unchanged.
        ''' </summary>
        Public Overrides Property DigitalSubscriptionEmailAddress() As String
            Get
                Return _DigitalSubscriptionEmailAddress
            End Get
            Set(value As String)
                _DigitalSubscriptionEmailAddress = value
                NotifyPropertyChanged("DigitalSubscriptionEmailAddress")
            End Set
        End Property

        Public Overrides ReadOnly Property SubscriptionProductName() As String
            Get
                If Not Product Is Nothing Then _ProductName = Product.ShortName
                Return _ProductName
            End Get
        End Property


        ''' <summary>
        ''' Setting the master id also sets SubCustomerId to 0, which runs that setter; with a value
        ''' of 0 that setter adds an issue or does nothing and never validates the address. The
        ''' customer child is then marked stale, so this setter's own checks see a refetched
        ''' customer.
        ''' </summary>
        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                MyBase.MasterCustomerId = value
                SubCustomerId = 0
                ' Runs after both key parts are set, so the next read of Customer is refilled and
                ' not served from the earlier fill.
                RefreshChildObject("Customer")

                If Customer Is Nothing Then
                    ValidationIssues.Add(New Base.CustomerInfo.InvalidCustomerKeysSpecified(Me, "", MasterCustomerId, SubCustomerId, "Invalid Subscription Customer"))
                Else
                    ValidateAndSetAddressInfo()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Ignored while no customer is loaded. Otherwise the chosen id is stored and validated
        ''' with AddressManuallyChanged True, so that address is looked up rather than replaced by
        ''' the primary one.
        ''' </summary>
        Public Overrides Property CustomerAddressId() As Long
            Get
                Return MyBase.CustomerAddressId
            End Get
            Set(value As Long)
                If Not Customer Is Nothing Then
                    MyBase.CustomerAddressId = value
                    ValidateAndSetAddressInfo(True)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Only a new subscription recomputes its email when the product changes; an existing one
        ''' keeps its stored address.
        ''' </summary>
        Public Overrides Property SubProductId() As Long
            Get
                Return MyBase.SubProductId
            End Get
            Set(value As Long)
                MyBase.SubProductId = value

                If Me.IsNewObjectFlag() Then
                    DigitalSubscriptionEmailAddress = GetEmailAddress(Me)
                End If
            End Set
        End Property

        ''' <summary>
        ''' The address is validated only for a complete key. For example, setting MasterCustomerId
        ''' drives this to 0 with no validation, and a later set to 1 validates against the primary
        ''' address.
        ''' </summary>
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(value As Integer)
                MyBase.SubCustomerId = value
                If Customer Is Nothing Then
                    ValidationIssues.Add(New Base.CustomerInfo.InvalidCustomerKeysSpecified(Me, "", MasterCustomerId, SubCustomerId, "Invalid Subscription Customer"))
                Else
                    If MasterCustomerId.Length > 0 _
                        AndAlso value > 0 Then
                        ValidateAndSetAddressInfo()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' False only when associate info exists and its status is not "ACTIVE"; a missing
        ''' associate counts as active.
        ''' </summary>
        Public Overrides ReadOnly Property IsActiveMembershipAssociate() As Boolean
            Get
                If MembershipAssociateInfo IsNot Nothing AndAlso StringsEqual(MembershipAssociateInfo.AssociateStatusCodeString, "ACTIVE") = False Then
                    Return False
                End If

                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' Reading this property has side effects: it adds and removes validation issues,
                ' and when deletion is allowed it can reset another subscription in the same
                ' container through ResetTrasferInfo.
                Dim res As Boolean = MyBase.CanDelete

                ' Both issues are cleared first, so a refusal from an earlier check does not
                ' linger when this check takes another path. An answered removal question is kept
                ' for the check below to read.
                If ValidationIssues(SubscriptionBenfitRemovalInformation.GetKey(Me)) Is Nothing OrElse Not ValidationIssues(SubscriptionBenfitRemovalInformation.GetKey(Me)).Responded Then SubscriptionBenfitRemovalInformation.Assert(False, Me)
                SubscriptionBenefitCannotBeDeletedIssue.Assert(False, Me)

                If res Then
                    ' determine whether or not we can delete.  We cannot delete
                    '  a subscription within the database.  Rather, we remove the
                    '  fulfillment.  However, the user may request to DELETE a
                    '  subscription via the GUI.  In this case, we inform the user
                    '  that by deleting the subscription, it essentially removes
                    '  the fulfillments.  In doing this, the system re-instates
                    '  the base pricing as though it was never set.
                    If Me.IsMarkedForDelete = False AndAlso Me.IsNewObjectFlag = False Then

                        ' checking for transfered to digital edition case.
                        If Me.TransferPrintDigitalCodeString = "T" Then

                            ' giving an issue to user asking to remove the alternate edition
                            SubscriptionBenefitCannotBeDeletedIssue.Assert(True, Me)
                            res = False
                        Else
                            Dim se As String = SubscriptionBenfitRemovalInformation.GetKey(Me)
                            ' The question is added only when absent, so a pending or answered
                            ' issue is reused instead of replaced.
                            If ValidationIssues.Item(se) Is Nothing Then SubscriptionBenfitRemovalInformation.Assert(True, Me)
                            ' Deleting needs a question and an answer. The first pass finds no
                            ' response, leaves the question for the user and refuses. Once the user
                            ' has responded, No refuses, any other answer allows the delete, and the
                            ' answered issue is removed either way.
                            If ValidationIssues.Item(se).Responded Then
                                ' Example: an answer of No gives False and removes the issue, so
                                ' the next read asks again; any other answer leaves res True.
                                If ValidationIssues.Item(se).Response.StandardResponseValue = StandardResponseEnum.No Then res = False
                                ValidationIssues.Remove(se)
                            Else
                                res = False
                            End If
                        End If
                    End If
                End If

                ' Transfer links are undone only when this read actually permits the delete and
                ' the line is not yet marked.
                If res AndAlso IsMarkedForDelete = False Then
                    ResetTrasferInfo()
                End If

                Return res
            End Get
        End Property

        ''' <summary>
        ''' Returns String.Empty unless a product id is set and the product is a digital edition.
        ''' Among the customer's EMAIL communications, the first one flagged for digital
        ''' subscription wins and ends the loop; otherwise the last primary one seen is used.
        ''' Example: primary A then digital B gives B; primary A alone gives A; no email gives "".
        ''' </summary>
        Private Function GetEmailAddress(oMbrSubscription As IOrderMembershipSubscription) As String
            Dim sEmailAddr As String = String.Empty
            Dim sEmailAddrPrimary As String = String.Empty

            ' If the product is a Digital Subscription Type, then look at the customer's email address list.
            ' If they are using an alternative email address (i.e. School Account), then use that. If not, use the primary email address.
            If SubProductId > 0 Then
                If oMbrSubscription.Product.SubscriptionProduct.DigitalEditionFlag = True Then
                    For Each cc As CALNENIX.API.CustomerInfo.ICustomerCommunication In oMbrSubscription.Customer.Communications

                        If cc.CommTypeCodeString = "EMAIL" Then

                            If cc.UseForDigitalSubscriptionFlag = True Then
                                sEmailAddr = cc.FormattedPhoneAddress
                                Exit For
                            ElseIf cc.PrimaryFlag = True Then
                                sEmailAddrPrimary = cc.FormattedPhoneAddress
                            End If

                        End If

                    Next

                    ' A digital-flagged address overrides any primary address found earlier.
                    If sEmailAddr.Length > 0 Then sEmailAddrPrimary = sEmailAddr
                End If
            End If

            Return sEmailAddrPrimary
        End Function

        ''' <summary>
        ''' Looks up the sibling whose product equals this line's TransferFromToProductId and sets
        ''' it back to untransferred. Deleting the "F" line made by CreateAlternateProduct therefore
        ''' finds the original "T" line, whose own delete CanDelete refuses, and resets it to "N"
        ''' with product 0.
        ''' </summary>
        Private Sub ResetTrasferInfo()
            Dim oSub As IOrderMembershipSubscription = Nothing
            Dim alparams As New Specialized.ListDictionary()

            ' Since we are back to earlier Transfer print digital indicator status.
            alparams.Add("MasterCustomerID", MasterCustomerId)
            alparams.Add("SubCustomerID", SubCustomerId)
            alparams.Add("SubProductID", TransferFromToProductId)

            oSub = DirectCast(DirectCast(Me.Container, IOrderMembershipSubscriptions).[FindObject](alparams), IOrderMembershipSubscription)

            ' With the JKey, the object will be found if and only if has been created in the current session.
            ' Do Not transfer this item if user changes sub customer product to current sub
            If oSub IsNot Nothing Then
                ' Nothing changes when no sibling matches.
                oSub.TransferPrintDigitalCodeString = "N"
                oSub.TransferFromToProductId = 0
            End If
        End Sub


        ''' <summary>
        ''' A name with no entry in Children is skipped without error.
        ''' </summary>
        Private Sub RefreshChildObject(ChildObjectName As String)
            ' Force a refresh from the server.
            ' Setting the IsFilled flag to false will
            ' cause the API to call the server to repopulate the
            ' object the next time it is accessed via the Children collection.
            If Not Children(ChildObjectName) Is Nothing Then
                Children(ChildObjectName).IsFilled = False
            End If

        End Sub

        ''' <summary>
        ''' A manual change with a nonzero id uses that address and reloads the details once on a
        ''' miss. Any other call uses the primary address and writes its id straight to the base.
        ''' Either way the email is recomputed, and then an invalid-address issue is added or an
        ''' existing one removed.
        ''' </summary>
        Private Sub ValidateAndSetAddressInfo(Optional ByVal AddressManuallyChanged As Boolean = False)

            Dim invalidAddressIssue As Boolean
            Dim addressStatusCodeString As String

            Dim invalidAddressIssueKey As String = String.Empty
            addressStatusCodeString = String.Empty

            If CustomerAddressId <> 0 AndAlso AddressManuallyChanged Then
                Dim oAddresDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail

                oAddresDetail = Customer.AddressDetails.FindObject("CustomerAddressId", CustomerAddressId)
                If oAddresDetail Is Nothing Then
                    ' Refilling once catches an address added since the last fill; a second miss
                    ' is treated as invalid.
                    Customer.AddressDetails.Fill(False, True, False)
                    oAddresDetail = Customer.AddressDetails.FindObject("CustomerAddressId", CustomerAddressId)
                End If

                If oAddresDetail Is Nothing Then
                    invalidAddressIssue = True
                Else
                    AddressTypeCode.Code = oAddresDetail.AddressTypeCodeString

                    addressStatusCodeString = oAddresDetail.AddressStatusCodeString
                End If
            Else
                If Customer.PrimaryAddress Is Nothing Then
                    invalidAddressIssue = True
                Else
                    AddressTypeCode.Code = Customer.PrimaryAddress.AddressTypeCodeString

                    ' Written through MyBase so the overriding CustomerAddressId setter, which
                    ' calls this method, is not re-entered.
                    MyBase.CustomerAddressId = Customer.PrimaryAddress.CustomerAddressId

                    addressStatusCodeString = Customer.PrimaryAddress.AddressStatusCodeString
                End If
            End If

            ' Set the email address if the produt is a Digital Edition only subscription.
            DigitalSubscriptionEmailAddress = GetEmailAddress(Me)

            ' Example: a status of "BAD", or the empty status left when no address was found, adds
            ' the issue and returns early; only "GOOD" clears an earlier issue.
            If invalidAddressIssue OrElse StringsEqual(addressStatusCodeString, "GOOD") = False Then
                ValidationIssues.Add(New Base.CustomerInfo.InvalidAddress(Me, "Address not found or the selected address is not deliverable"))
                Return
            Else
                invalidAddressIssueKey = Base.CustomerInfo.InvalidAddress.GetKey(Me)

                If ValidationIssues.Contains(invalidAddressIssueKey) = True Then ValidationIssues.Remove(invalidAddressIssueKey)
            End If
        End Sub

        ''' <summary>
        ''' Uses the parent order detail's line status when the parent is one; otherwise checks
        ''' whether ORDER_DETAIL has a row for this order and line with status "C". The cached
        ''' answer does not follow later status changes.
        ''' </summary>
        Private Function IsLineCancelled() As Boolean
            Dim alCols As Hashtable = Nothing

            If _IsLineCancelled.HasValue = False Then
                If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IOrderDetail Then
                    _IsLineCancelled = StringsEqual(CType(ParentObject, IOrderDetail).LineStatusCodeString, "C")
                Else
                    alCols = New Hashtable

                    alCols.Add("ORDER_NO", OrderNumber)
                    alCols.Add("ORDER_LINE_NO", OrderLineNumber)
                    alCols.Add("LINE_STATUS_CODE", "C")

                    _IsLineCancelled = FundRaisingInfo.FundRaisingCommon.IsRecordExist("ORDER_DETAIL", alCols, Nothing)
                End If
            End If

            Return _IsLineCancelled.Value
        End Function

        ''' <summary>
        ''' Finds the product rate code that matches this line's rate structure and rate code and
        ''' returns its back-issues flag. Returns False when there is no product, no rate codes or
        ''' no match.
        ''' </summary>
        Private Function GetBackIssueFlag() As Boolean
            Dim bBackIssueFlag As Boolean = False
            Dim alparams As New Specialized.ListDictionary

            If Not Product Is Nothing AndAlso Product.RateCodes.Count > 0 Then
                alparams.Add("RateStructure", SubRateStructureString)
                alparams.Add("RateCode", SubRateCodeString)

                Dim oProductCode As CALNENIX.API.ProductInfo.IProductRateCode = DirectCast(Product.RateCodes.FindObject(alparams), CALNENIX.API.ProductInfo.IProductRateCode)
                If oProductCode IsNot Nothing Then
                    bBackIssueFlag = oProductCode.BackIssuesFlag
                End If
            End If

            Return bBackIssueFlag
        End Function

        ''' <summary>
        ''' Sends the request through the application's GetData and unpacks the result set into a
        ''' DataSet.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.BaseRequest) As DataSet
            Dim returnDataSet As DataSet
            Dim oRequestSet As CALNENIX.DataAccess.RequestSet = New CALNENIX.DataAccess.RequestSet()
            Dim oResultSet As CALNENIX.Interfaces.IResultSet

            oResultSet = [Global].App.GetData(pSelectRequest)
            returnDataSet = oResultSet.Unpack()

            Return returnDataSet

        End Function

        ''' <summary>
        ''' Flags a zero quantity. A new line takes its back-issues flag from the rate code, so
        ''' later rate changes are picked up at each validation. The delete and transfer issues are
        ''' cleared, so they reflect only the latest action.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            OrderQuanityCannotBeZeroIssue.Assert(OrderQuantity = 0, Me)

            If IsNewObjectFlag Then
                BackIssuesFlag = GetBackIssueFlag()
            End If

            SubscriptionBenefitCannotBeDeletedIssue.Assert(False, Me)

            SubscriptionAlreadyTransferedToAlternateEditionIssue.Assert(False, Me)
            TransferSubscriptionToAlternateEditionFailedIssue.Assert(False, Me, "")
        End Sub

        ' Transfer Alternate Edition
        Public Overrides Function TransferToAlternateEdition() As Boolean
            ' Clears earlier transfer issues, then refuses an opted-out line or one whose code is
            ' neither "N" nor empty. A new line is created only when GetAlternateProduct finds a
            ' product id above 0, and the result is True only in that case.
            Dim oSub As IOrderMembershipSubscription = Nothing
            Dim bTransfered As Boolean = False

            SubscriptionAlreadyTransferedToAlternateEditionIssue.Assert(False, Me)
            TransferSubscriptionToAlternateEditionFailedIssue.Assert(False, Me, "")

            ' Cannot transfer opted out products.
            If (Me.OptedOut = True) Then
                TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "The product you are trying to transfer has been opted out. Please Opt-in before you proceed to transfer this edition to an alternate edition.")
                Return bTransfered
            End If


            ' "N" or empty means not yet transferred; "T" and "F" are set by
            ' CreateAlternateProduct, and any other value is reported as already transferred.
            If Me.TransferPrintDigitalCodeString = "N" OrElse Me.TransferPrintDigitalCodeString.Length = 0 Then


                ' Check for alternate edition is exists
                If Me.GetAlternateProduct() > 0 Then
                    CreateAlternateProduct()

                    bTransfered = True
                Else
                    TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "Alternate product for this edition does not exists. Alternate product must exists to transfer.")
                End If

            Else
                SubscriptionAlreadyTransferedToAlternateEditionIssue.Assert(True, Me)
            End If

            Return bTransfered
        End Function


        ''' <summary>
        ''' Adds a sibling subscription in the same container that copies this line's order,
        ''' customer, rate, address, shipping and comments, uses the alternate product and is opted
        ''' in. The order of assignments matters: setting MasterCustomerId resets SubCustomerId, so
        ''' the sub customer and address are set after it.
        ''' </summary>
        Private Sub CreateAlternateProduct()
            Dim oSub As IOrderMembershipSubscription = Nothing

            oSub = CType(Me.Container, IOrderMembershipSubscriptions).AddNew()

            With oSub
                .OrderNumber = OrderNumber
                .OrderLineNumber = OrderLineNumber
                .MasterCustomerId = MasterCustomerId
                .SubCustomerId = SubCustomerId
                .SubProductId = _AlternateProduct
                .SubRateStructureString = SubRateStructureString
                .SubRateCodeString = SubRateCodeString
                .CustomerAddressId = CustomerAddressId
                .AddressTypeCodeString = AddressTypeCodeString
                .BackIssuesFlag = BackIssuesFlag
                .ShipViaCodeString = ShipViaCodeString
                .OptedOut = False
                .OptedOutDate = Nothing
                .Comments = Comments

                ' An unfulfilled original is marked for delete and only the new line is stamped. A
                ' fulfilled one stays: it gets code "T" pointing to the new product, and the new
                ' line gets "F" pointing back.
                If Not OrderDetail.IsIssueAlreadyFulfilled(SubProductId) Then
                    ' delete the existing membership subscription if it is not fulfilled.
                    Me.IsMarkedForDelete = True

                    .TransferPrintDigitalDate = [Global].ServerDateTime
                Else
                    ' Mark from transfer from this product to which product
                    .TransferFromToProductId = Me.SubProductId
                    .TransferPrintDigitalCodeString = "F"


                    ' Set from transfer prop to var for fulfilled orders
                    Me.TransferPrintDigitalDate = [Global].ServerDateTime
                    Me.TransferPrintDigitalCodeString = "T"

                    ' Mark the obsolete product
                    Me.TransferFromToProductId = _AlternateProduct
                End If

                ' Only digital-only products get an email: the alert flag is turned on unless the
                ' product offers an opt-out, and the address is looked up for the new line.
                If (.Product.SubscriptionProduct.DigitalEditionFlag = True _
                        AndAlso .Product.SubscriptionProduct.PrintEditionFlag = False) Then


                    If (.Product.SubscriptionProduct.ProvideEmailAlertOptOut = False) Then
                        .EmailNotificationForDigitalSubscriptionFlag = True
                    End If

                    .DigitalSubscriptionEmailAddress = GetEmailAddress(oSub)
                End If


            End With
        End Sub


        ''' <summary>
        ''' Also stores the found id in _AlternateProduct for a later CreateAlternateProduct.
        ''' Returns False when there is no product or it is not a subscription product.
        ''' </summary>
        Public Overrides Function AlternateProductExists() As Boolean
            Dim isExists As Boolean
            ' Check for alternate edition is exists
            If Not Me.Product Is Nothing AndAlso Me.Product.IsSubscriptionProduct Then

                _AlternateProduct = Me.GetAlternateProduct()  ' Check Alternate Product ID Exists
                isExists = _AlternateProduct > 0
            End If

            Return isExists
        End Function


        ''' <summary>
        ''' Accepts SUB_PRINT_DIGITAL relations for this product that have started by the order date
        ''' and are either unexpired or have an unset (default) expiration date, and whose related
        ''' product the order detail accepts. The loop never exits early, so the last qualifying
        ''' relation wins, and 0 means none.
        ''' </summary>
        Private Function GetAlternateProduct() As Long
            _AlternateProduct = 0

            InvalidTransferProductSelectedIssue.Assert(False, Me, "")

            For Each relation As CALNENIX.API.ProductInfo.IProductRelation In Me.Product.Relations
                If (StringsEqual(relation.RelationTypeCodeString, "SUB_PRINT_DIGITAL") AndAlso _
                        relation.ProductId = Me.SubProductId _
                        AndAlso relation.StartDate <= Me.OrderDetail.OrderDate) _
                            AndAlso (relation.ExpirationDate = Nothing OrElse relation.ExpirationDate >= Me.OrderDetail.OrderDate) Then

                    ' Only allow the transfer if the alternate edition product is valid
                    If (Me.OrderDetail.IsAlternateEditionProductValid(relation.RelatedProductId) = True) Then
                        _AlternateProduct = relation.RelatedProductId
                    End If
                End If
            Next

            Return _AlternateProduct
        End Function

    End Class


    <Global.System.Serializable()> _
    Public Class OrderPaymentSchedule
        Inherits CALNENIX.API.Generated.OrderInfo.OrderPaymentSchedule

        Private _ResultingBalance As Decimal

        ''' <summary>
        ''' Caches the parent order detail the first time the container yields one; after that the
        ''' cached object is returned.
        ''' </summary>
        Private _oDetail As IOrderDetail = Nothing

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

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

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' New rows start as PENDING, which CanEditSchedule requires before a schedule can be
            ' edited.
            PaymentStatusCode.Code = "PENDING"
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()

            ' Copies the order master's currency only when it is nonempty, resolving it through
            ' the currency code list.
            If Not OrderDetail Is Nothing AndAlso Not OrderDetail.OrderMaster Is Nothing AndAlso OrderDetail.OrderMaster.CurrencyCodeString <> String.Empty Then
                CurrencyCode.Code = CurrencyCode.List(OrderDetail.OrderMaster.CurrencyCodeString).Code
            End If
        End Sub


        ''' <summary>
        ''' IsAutoChange stops the two setters from recursing. Example: with a total of 200, setting
        ''' 50 gives a percentage of 25, and with Xrate 1.25, DueAmount is 40. ActualTotalAmount and
        ''' Xrate must be nonzero, because Decimal division by zero throws.
        ''' </summary>
        Public Overrides Property ActualDueAmount() As Decimal
            Get
                Return MyBase.ActualDueAmount
            End Get
            Set(ByVal value As Decimal)
                MyBase.ActualDueAmount = value

                ' Added this check to load new fulfillment screen
                If Not OrderDetail Is Nothing Then
                    ' We want to call the auto action flag ONLY if the amount is changed from the front end.
                    ' The amount is set via the back END of the system as well.
                    If Not IsAutoChange Then
                        IsAutoChange = True
                        PercentageDue = CALNENIX.Common.Currency.Round((ActualDueAmount / OrderDetail.ActualTotalAmount) * 100, OrderDetail.OrderMaster.CurrencyCodeString)
                        IsAutoChange = False
                    End If

                    ' DueAmount is recomputed even during an automatic change, so setting the
                    ' percentage still updates it.
                    DueAmount = CALNENIX.Common.Currency.Round(value / OrderDetail.Xrate, OrderDetail.OrderMaster.CurrencyCodeString)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Example: with a total of 200, setting 10 percent sets ActualDueAmount to 20 while
        ''' IsAutoChange is True, so the percentage is not recalculated from the rounded amount.
        ''' </summary>
        Public Overrides Property PercentageDue() As Decimal
            Get
                Return MyBase.PercentageDue
            End Get
            Set(ByVal value As Decimal)
                MyBase.PercentageDue = value

                ' Added this check to load new fulfillment screen
                If Not OrderDetail Is Nothing Then
                    ' We want to call the auto action flag ONLY if the amount is changed from the front end.
                    ' The percentage is set via the back END of the system as well.

                    If Not IsAutoChange Then
                        IsAutoChange = True
                        ActualDueAmount = CALNENIX.Common.Currency.Round((value / 100) * OrderDetail.ActualTotalAmount, OrderDetail.OrderMaster.CurrencyCodeString)
                        IsAutoChange = False
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' A schedule must be PENDING; when the parent is an order detail, that detail must also
        ''' allow schedule edits. String.Equals compares case-sensitively.
        ''' </summary>
        Public Overrides ReadOnly Property CanEditSchedule() As Boolean
            Get
                If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IOrderDetail Then
                    Return CType(ParentObject, IOrderDetail).CanEditPaymentSchedule AndAlso String.Equals(PaymentStatusCodeString, "PENDING")
                Else
                    Return String.Equals(PaymentStatusCodeString, "PENDING")
                End If

            End Get
        End Property

        Public Overrides ReadOnly Property IsSchedulePaid() As Boolean
            Get
                Return String.Equals(PaymentStatusCodeString, "PAID")
            End Get
        End Property

        ''' <summary>
        ''' Sums the percentages of every schedule on the order detail that is PAID or WRITE_OFF,
        ''' this one included. Example: 30 paid, 20 written off and 50 pending give 50; with no
        ''' order detail the result is 0.
        ''' </summary>
        Private Function PaidWriteOffPercentage() As Decimal
            Dim res As Decimal = 0

            Dim ops As IOrderPaymentSchedule
            If Not Me.OrderDetail Is Nothing Then
                For Each ops In Me.OrderDetail.PaymentSchedules
                    If StringInArr(ops.PaymentStatusCodeString, "PAID", "WRITE_OFF") Then
                        res += ops.PercentageDue
                    End If
                Next
            End If
            Return res
        End Function


        Private ReadOnly Property OrderDetail() As IOrderDetail
            Get
                If _oDetail Is Nothing AndAlso Not Me.Container Is Nothing AndAlso Not Me.Container.ParentObject Is Nothing AndAlso TypeOf Me.Container.ParentObject Is IOrderDetail Then
                    _oDetail = DirectCast(Me.Container.ParentObject, IOrderDetail)
                End If
                Return _oDetail
            End Get
        End Property


    End Class


    <Global.System.Serializable()> _
    Public Class OrderPayorAudit
        Inherits CALNENIX.API.Generated.OrderInfo.OrderPayorAudit


        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()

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

        ''' <summary>
        ''' Both names come from the related payor objects' LastFirstName.
        ''' </summary>
        Public Overrides ReadOnly Property OriginalPayorName() As String
            Get
                Return OriginalPayor.LastFirstName
            End Get
        End Property

        Public Overrides ReadOnly Property NewPayorName() As String
            Get
                Return NewPayor.LastFirstName
            End Get
        End Property

    End Class
End Namespace
