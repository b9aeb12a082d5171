#Region " Imports "
Imports System.Collections.Specialized
Imports CALNENIX.API
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AddressInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
#End Region

Namespace ProductInfo

    Partial Public Class Product
        Inherits CALNENIX.API.Generated.ProductInfo.Product

#Region " Private Member "

        'This Variable indicates whether the current Product object has Order Pricig filled with required product data
        ' for which its being Requested based on SubSystems

        'Tells whether Subsystem Changed is Triggered as result of Cloing a Product Object of other Subsystem

        'Holds the Pricing Information for the current product object

#End Region

#Region " Custom Properties/Methods "

#Region " Public Method "
        ''' <summary>
        ''' This function fills the Pricing for the current product for the required subsystem by constructing the OrderLine object
        ''' </summary>
        ''' <param name="ProductID"></param>
        ''' <param name="MasterCustomerID"></param>
        ''' <param name="SubCustomerID"></param>
        ''' <param name="RateStructure"></param>
        ''' <param name="RateCode"></param>
        ''' <param name="OrderDate"></param>
        ''' <remarks></remarks>
        Public Overrides Sub GetOrderPricing(ByVal ProductID As Integer, _
                               Optional ByVal MasterCustomerID As String = Nothing, _
                               Optional ByVal SubCustomerID As Integer = Nothing, _
                               Optional ByVal RateStructure As String = Nothing, _
                               Optional ByVal RateCode As String = Nothing, _
                               Optional ByVal OrderDate As DateTime = Nothing, _
                               Optional ByVal Quantity As Integer = 1)

            Dim tempOrderMaster As IOrderMaster
            Dim tempOrderMasters As IOrderMasters = Nothing
            tempOrderMaster = Nothing

            Try
                'construct the order attributes for processing the order
                tempOrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)

                'If the collection returned not null then set pricing filled flag as true
                If Not tempOrderMasters Is Nothing Then
                    ' The flag is set before OrderPricing is read below. That read goes through
                    ' GetOrderMaster, which then returns _OrderMaster instead of calling this
                    ' method again. If building the order throws, the flag is cleared again, so
                    ' GetOrderMaster tries again.
                    _IsOrderPricingFilled = True

                    'If the Previous OrderMaster is not nothing then 
                    ' clear the data in container before creating new orderMaster object
                    If Not _OrderMaster Is Nothing Then
                        ' The previous order's container is emptied before a new order replaces
                        ' it, so repeated calls do not leave earlier pricing objects behind.
                        _OrderMaster.Container.ClearAll()
                    End If

                    'Use this order maste to obtain pricing and launch the pricing display
                    _OrderMaster = tempOrderMasters.CreateNewOrder(MasterCustomerID, SubCustomerID, ProductID, RateStructure, RateCode, Nothing, Quantity, Nothing, 0)

                    'sort the orderline based on the OrderlineNumber
                    If Not OrderPricing Is Nothing AndAlso OrderPricing.Details.Count > 0 Then
                        CType(OrderPricing.Details, CALNENIX.API.Core.IBusinessObjectCollection).Sort("OrderLineNumber", System.ComponentModel.ListSortDirection.Ascending)
                    End If
                End If 'tempOrderMaster
                'This command is just for to hide the container tab when there is no Data
                If Not Container Is Nothing Then
                    ' Raised whether or not pricing was built, so bound lists refresh even when
                    ' they are empty.
                    CType(Container, CALNENIX.API.Core.BusinessObjectCollection).RaiseListChanged()
                End If
            Catch ex As Exception
                _IsOrderPricingFilled = False
                Throw
            Finally
                tempOrderMaster = Nothing
                tempOrderMasters = Nothing
            End Try
        End Sub

#End Region

#Region " Private Function "

        Private Function GetDuplicateImage() As String
            ' Only a dirty image collection is checked. Otherwise an empty string is returned.
            If ProductImages.IsDirty Then
                Dim ReturnString As New System.Text.StringBuilder
                Dim Counter1 As Integer
                Dim Counter2 As Integer

                For Counter1 = 0 To ProductImages.Count - 1
                    For Counter2 = Counter1 + 1 To ProductImages.Count - 1
                        ' Each pair of equal names adds one line. A name used three times is
                        ' listed three times, for pairs 0-1, 0-2 and 1-2.
                        If ProductImages(Counter1).FileName = ProductImages(Counter2).FileName Then
                            ReturnString.AppendFormat(" - {0}{1}", ProductImages(Counter1).FileName, Environment.NewLine)
                        End If
                    Next
                Next

                Return ReturnString.ToString
            Else
                Return String.Empty
            End If
        End Function

        'Returns the Order Master Object performs by the current product object
        Private Function GetOrderMaster() As IOrderMaster

            'If the order pricing is not done so far then call a function to fill the order pricing
            If Not _IsOrderPricingFilled Then
                'Most recent addition to the code
                GetOrderPricing(ProductId)
            End If

            Return _OrderMaster
        End Function

        Private Sub EnableDisableFundExclusiveFlags()
            ' Each exclusive flag stays read-only while its fund, campaign or appeal string is
            ' null or empty.
            Me.ReadOnly("FundExclusiveFlag") = String.IsNullOrEmpty(FundString)
            Me.ReadOnly("CampaignExclusiveFlag") = String.IsNullOrEmpty(CampaignString)
            Me.ReadOnly("AppealExclusiveFlag") = String.IsNullOrEmpty(AppealString)
        End Sub
        Private Sub EnableDisableRebateExclusiveFlags()
            If StringsEqual(ProductTypeCodeString, "REBATE") Then

                ' This method only locks these flags. It never unlocks them when the type is not
                ' REBATE.
                Me.ReadOnly("MasterProductFlag") = True
                Me.ReadOnly("ZeroPriceFlag") = True
                Me.ReadOnly("MembersOnlyFlag") = True
                Me.ReadOnly("DirectPriceUpdateFlag") = True
                Me.ReadOnly("RenewableFlag") = True
                Me.ReadOnly("EligibleForCommissionFlag") = True
                Me.ReadOnly("HasAssignedSalesRepFlag") = True
                Me.ReadOnly("EligibleForAgencyCommissionFlag") = True
            End If
        End Sub
#End Region

#End Region

#Region " Overridden Public Property/Methods "

        ''' <summary>
        ''' This function creates a ProductText object for the required text type
        ''' </summary>
        ''' <param name="TextType"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function AddProductText(ByVal TextType As String) As IProductText
            Dim oProductText As IProductText = Nothing
            oProductText = TextList.CreateText(String.Empty, TextType, 0)
            ' Raises change collection event as its not being called in Textlist Create Method. So refreshing the list.

            ' Force an update on the list

            GetTextList(TextType)

            Return oProductText
        End Function
    
        ''' <summary>
        ''' This function creates a ProductText object for the required text type 
        ''' </summary>
        ''' <param name="TextType"></param>
        ''' <param name="RelatedProductId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function AddProductText(ByVal TextType As String, ByVal RelatedProductId As Long) As IProductText
            Dim oProductText As IProductText = Nothing
            oProductText = TextList.CreateText(RelatedProductId, String.Empty, TextType, 0)
            ' Raises change collection event as its not being called in Textlist Create Method. So refreshing the list.

            ' Force an update on the list

            GetTextList(TextType)

            Return oProductText
        End Function

        ''' <summary>
        ''' This function removes the ProductText object based on UniqueId
        ''' </summary>
        ''' <param name="UniqueId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function RemoveProductText(ByVal UniqueId As Integer) As Boolean
            Dim nIndex As Integer
            Dim bResult As Boolean
            Dim sTextType As String = String.Empty

            nIndex = TextList.IndexOfUniqueId(UniqueId)
            If nIndex > -1 Then
                If TextList.Count > nIndex Then
                    ' The text type is read before RemoveAt because the item is gone afterwards.
                    sTextType = TextList.Item(nIndex).TextTypeCodeString
                    TextList.RemoveAt(nIndex)
                    If TextList.IndexOfUniqueId(UniqueId) < 0 Then   'Checking if the Object is removed from the collection
                        'If the deleted object is WEB_SHORT or WEB_LONG then delete the TextId from Webcontrol object
                        '-- Refreshing Webcontrol to refresh the link and loading on UI for respective Text objects
                        If Not WebControl Is Nothing Then
                            ' Only the web text id matching the removed type is reset.
                            ' UpdateWebControl below runs only for WEB_SHORT and WEB_LONG.
                            If StringsEqual(sTextType, "WEB_LONG") Then WebControl.WebLongTextId = 0
                            If StringsEqual(sTextType, "WEB_SHORT") Then WebControl.WebShortTextId = 0
                        End If

                        GetTextList(sTextType)

                        If StringInArr(sTextType, {"WEB_SHORT", "WEB_LONG"}) Then
                            UpdateWebControl()
                        End If
                        bResult = True
                    End If
                End If
            End If

            ' False when the id is not found, or when the item is still present after removal.
            Return bResult
        End Function

        ''' <summary>
        ''' This function removes the ProductText object for related product
        ''' </summary>
        ''' <param name="oProductText"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function RemoveProductTextForRelatedProducts(ByVal oProductText As IProductText) As Boolean
            Dim bResult As Boolean
            TextList.Remove(oProductText)

            GetTextList("RELATED_PROD")

            ' Always True, even when oProductText was not in the list.
            bResult = True
            Return bResult
        End Function

        ''' <summary>
        ''' This function computes the Advertiser and Amount based on the Product Review Advertiser Collection
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub ComputeTotalAdvertiserAndAmount()
            Dim oProductReviewAdvertiserView As IProductReviewAdvertiserView
            oProductReviewAdvertiserView = Nothing
            Dim MasterCustomerSubCustomerKey As String = ""
            Dim os() As ISortPropertyInfo = {New SortPropertyInfo("MasterCustomerId", CALNENIX.Enumerations.SortDirection.Ascending), New SortPropertyInfo("SubCustomerId", CALNENIX.Enumerations.SortDirection.Ascending)}
            Dim oProductReviewAdvertiserViewList As List(Of Core.IBusinessObject) = ProductReviewAdvertiserViewList.GetSortedList(os)

            _TotalAdvertiser = 0
            _TotalAmount = 0

            If oProductReviewAdvertiserViewList.Count > 0 Then
                For k As Integer = 0 To oProductReviewAdvertiserViewList.Count - 1
                    oProductReviewAdvertiserView = CType(oProductReviewAdvertiserViewList(k), IProductReviewAdvertiserView)
                    If Not oProductReviewAdvertiserView Is Nothing Then
                        With oProductReviewAdvertiserView
                            ' The rows were sorted by MasterCustomerId and then SubCustomerId, so
                            ' equal pairs are adjacent. Counting each change of key gives the
                            ' number of distinct advertisers. Example: keys A-0, A-0, A-1, B-0
                            ' give 3 advertisers, while the amount adds up all four rows.
                            If Not StringsEqual(MasterCustomerSubCustomerKey, String.Format("{0}-{1}", .MasterCustomerId, .SubCustomerId.ToString)) Then
                                _TotalAdvertiser += 1
                            End If
                            _TotalAmount += .BaseTotalAmount
                            MasterCustomerSubCustomerKey = String.Format("{0}-{1}", .MasterCustomerId, .SubCustomerId.ToString)
                        End With
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' This function returns a string based on the list/WebSale price existence in the member product
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetGroupWebSalePriceInfo() As String
            'Code adedd to show the GroupSalePrice & WebSalePrice based on Org Radio Button selection
            If IsUmbrellaProduct() Then
                If MemberPriceExistForUmbrellaProduct() = True Then
                    Return "BOTH"
                Else
                    Return "LIST"
                End If
            Else
                Return "NONE"
            End If
        End Function

        ''' <summary>
        ''' This function Sets the deleted flag for the File and records the deleted file into collection to used in DeleteServerSideProductFile method
        ''' </summary>
        ''' <param name="FileTypeCode"></param>
        ''' <param name="FileSpec"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function DeleteProductFile(ByVal FileTypeCode As String, ByVal FileSpec As String) As Boolean
            Dim hLDictionary As New ListDictionary() 'Hashtable has to be implemented to use this since Listdictiory is legacy method (and result could be different)
            Dim oProductFile As CALNENIX.API.ProductInfo.IProductFile = Nothing
            Dim deletedFlag As Boolean = False
            Dim ctr As Integer


            ' The file must match both the type code and the file spec.
            hLDictionary.Add("FileTypeCode", FileTypeCode)
            hLDictionary.Add("FileSpec", FileSpec)

            'Getting the product Files based on the Requesting FileSpec & FileTypeCode.
            oProductFile = CType(Files.FindObject(hLDictionary), CALNENIX.API.ProductInfo.IProductFile)

            'If the Result is not NULL Then
            If Not oProductFile Is Nothing Then

                'check for the currentObject State that to be New or Extending
                If ObjectState = BusinessObjectState.[New] OrElse ObjectState = BusinessObjectState.Extending Then

                    'Get the Next Available Free Index in which the Physical File can be stored
                    ctr = GetNextAvailableIndex()

                    ' A file is queued only while the product itself is New or Extending. For a
                    ' product in any other state the record is removed below but not queued for
                    ' physical deletion.
                    fileNameToDelete(ctr) = oProductFile.FileSpec
                    _IsProductFileDeleteRequired = True
                End If

                'Most recent addition to it----
                Files.Remove(oProductFile)

                'Updated the flag as file found and record deleted
                deletedFlag = True

            End If

            'Returning the Result as whether file record is deleted or not
            Return deletedFlag
        End Function

        ''' <summary>
        ''' This function deletes the physical file from back end for the files records deleted via UI
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function DeleteServerSideProductFile() As Boolean
            Dim status As Boolean
            status = False
            'Checking if the Delete file array is not empty
            If IsArrayEmpty() = False Then

                'Looping the Product File Delete collection which is constructed when Delete Method is called 
                'and physical file deletion will done for the files created from UI (which are not saved to the DB)
                For ctr As Integer = 0 To maxLengthForProductFiles
                    ' In Visual Basic a Nothing string compares equal to "", so null slots are
                    ' skipped as well.
                    If fileNameToDelete(ctr) <> "" Then

                        Dim fileDeletionStatus As String = ""
                        'Call the framework method to delete the file from server based on the FileName and UniqueKey of the object

                        fileDeletionStatus = CALNENIX.ThirdPartyInterfaces.FileOperation.DeleteFile(UploadResourceType.ProductFiles, fileNameToDelete(ctr), Me.UniqueKey)

                        'Assigning the Deleted file name to empty
                        fileNameToDelete(ctr) = ""
                        ' True when at least one queued file was sent for deletion.
                        status = True
                    End If
                Next
            End If

            'Return the status of deleted file
            Return status
        End Function

        ''' <summary>
        ''' This Function Cascades the Attendance Flag to the Subordinate Products and saves the data in Back DB using StoredProcedure.
        ''' </summary>
        ''' <param name="MTGOrderDetail">This the orderline deatils which send's list of Subordinate Product Orderlines</param>
        ''' <param name="UserId">Current Logged in User Id</param>
        ''' <returns>Boolean value to indicate whether Attendance flag has been Cascade successufully or not</returns>
        ''' <remarks></remarks>
        Public Overrides Function SaveMTGOrderDetail(ByVal MTGOrderDetail As System.Data.DataTable, ByVal UserId As String) As Boolean
            ' Define Database calling parameters
            Dim request As CALNENIX.SqlObjects.IQueryRequest
            Dim result As CALNENIX.SqlObjects.IQueryResult = Nothing
            Dim spRequest As IStoredProcedureRequest = Nothing
            request = Nothing
            Dim xmlOrderDetail As String = String.Empty

            ' An empty table gives an empty string, which is still sent to the procedure.
            xmlOrderDetail = BuildMTGOrderDetailXMLString(MTGOrderDetail)

            spRequest = New StoredProcedureRequest("usp_UpdateOrderDetail")
            With spRequest
                .InvocationParameters.Add(New StoredProcedureParameterItem("@ip_xml", xmlOrderDetail, ParameterDirection.Input))
                .InvocationParameters.Add(New StoredProcedureParameterItem("@ip_userId", UserId, ParameterDirection.Input))
            End With

            request = New QueryRequest(spRequest, Nothing)

            ' Now run the query
            result = App.Execute(request)
            ' False only when the query reports failure.
            If result.Success = False Then
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Creating the XMlString to pass for the StoredProcedure to Cascade Attentance Flag
        ''' </summary>
        ''' <param name="dtOrderDetail">DataTable which contains the Subordinates Information</param>
        ''' <returns>XmlString which contains the orderline information which needs to be updated with the Attendance Flag</returns>
        ''' <remarks></remarks>
        Private Function BuildMTGOrderDetailXMLString(ByVal dtOrderDetail As DataTable) As String
            Dim XMLString As New System.Text.StringBuilder
            ' Each row becomes one self-closing ORDERDETAIL element with quoted attributes, and
            ' there is no root element. Example: <ORDERDETAIL ORDER_NO="1001" ORDER_LINE_NO="2"
            ' ATTENDANCE_FLAG="Y" GRADE_CODE="A" />. Every row must have all four columns, because
            ' the DataRow indexer throws for a missing one. A DBNull value becomes an empty
            ' attribute.
            For Each oRow As DataRow In dtOrderDetail.Rows
                With XMLString
                    .AppendFormat("<{0} ", "ORDERDETAIL")
                    .AppendFormat("ORDER_NO={1}{0}{1}", oRow("ORDER_NO").ToString(), Chr(34))
                    .Append(" ")
                    .AppendFormat("ORDER_LINE_NO={1}{0}{1}", oRow("ORDER_LINE_NO").ToString(), Chr(34))
                    .Append(" ")
                    .AppendFormat("ATTENDANCE_FLAG={1}{0}{1}", oRow("ATTENDANCE_FLAG").ToString(), Chr(34))
                    .Append(" ")
                    .AppendFormat("GRADE_CODE={1}{0}{1}", oRow("GRADE_CODE").ToString(), Chr(34))
                    .Append(" />")
                End With
            Next

            Return XMLString.ToString
        End Function




#End Region

#Region " Overridden Public Property/Methods "

        Public Overrides ReadOnly Property IsCCBillingDescription() As Boolean
            Get
                ' The interface parameters are read once per object, and the result is cached even
                ' when it is False.
                If Not _IsVantivVerified Then
                    Dim orgIntDefaults As Hashtable

                    orgIntDefaults = [Global].InterfaceParameters.GetInterfaceParamDetailValues("VANTIV", "ACTIVE")
                    ' Any VANTIV ACTIVE parameter value of Y makes this True.
                    If orgIntDefaults.ContainsValue("Y") Then
                        _IsCCBillingDescription = True
                    End If
                    _IsVantivVerified = True
                End If
                Return _IsCCBillingDescription
            End Get
        End Property

        Public Overrides Property CCBillingDescription() As String
            Get
                Return MyBase.CCBillingDescription
            End Get
            Set(ByVal value As String)
                ' The pattern matches any character other than letters, digits, space, comma, *,
                ' -, ', #, & and the period, so the issue is raised when such a character is
                ' present. Commas inside the class are literal. Regex.IsMatch throws on Nothing,
                ' so the value must not be null.
                InvalidBillingDescriptionIssue.Assert(System.Text.RegularExpressions.Regex.IsMatch(value, "[^A-Z,a-z,0-9, ,\*,,,\-,',#,&,.]+"), Me, "Description", "Billing Description has invalid Character(s)")
                MyBase.CCBillingDescription = value.Trim
            End Set
        End Property

        Public Overrides Property CCPhoneBillingDescription() As String
            Get
                Return MyBase.CCPhoneBillingDescription
            End Get
            Set(ByVal value As String)
                ' Any non-digit raises the issue, spaces included. The check runs before Trim, so
                ' leading or trailing spaces count too.
                InvalidBillingDescriptionIssue.Assert(System.Text.RegularExpressions.Regex.IsMatch(value, "[^0-9]+"), Me, "Phone", "Billing Phone Description has invalid Character(s)")
                MyBase.CCPhoneBillingDescription = value.Trim
            End Set
        End Property

        Public Overrides Property CCURLBillingDescription() As String
            Get
                Return MyBase.CCURLBillingDescription
            End Get
            Set(ByVal value As String)
                ' Allowed are letters, digits, /, -, _, the period and the comma. A space is not
                ' allowed, and the check runs before Trim, so untrimmed surrounding spaces raise
                ' the issue.
                InvalidBillingDescriptionIssue.Assert(System.Text.RegularExpressions.Regex.IsMatch(value, "[^A-Z,a-z,0-9,/,\-,_,.]+"), Me, "URL", "Billing URL Description has invalid Character(s)")
                MyBase.CCURLBillingDescription = value.Trim
            End Set
        End Property

        Public Overrides Property CCCityBillingDescription() As String
            Get
                Return MyBase.CCCityBillingDescription
            End Get
            Set(ByVal value As String)
                MyBase.CCCityBillingDescription = value.Trim
            End Set
        End Property

        Public Overrides ReadOnly Property IsWebEnabled() As Boolean

            Get
                Return Not Me.WebControl Is Nothing
            End Get
        End Property

        Public Overrides Property CurrencyLockCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.CurrencyLockCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                ' Value must not be Nothing, because its Code is read. The issue check runs before
                ' the code is stored.
                OtherCurrencyPricingExists.Assert(IsPriceExistsForAnotherCurrency(Value.Code), Me)
                MyBase.CurrencyLockCode = Value
            End Set
        End Property

        Public Overrides Property DirectPriceUpdateFlag() As Boolean
            Get
                Return MyBase.DirectPriceUpdateFlag
            End Get

            Set(ByVal value As Boolean)
                'Adding if condition to allow the DirectPriceUpdateFlag to be imported for FND Products [Mantis 8130]
                If StringsEqual(SubsystemString.ToUpper(), "FND") Then
                    ' For FND the value is accepted only when the product is not zero-priced and
                    ' creates transactions. Otherwise the assignment is ignored without notice.
                    If Not ZeroPriceFlag AndAlso CreateTransactionFlag Then
                        MyBase.DirectPriceUpdateFlag = value
                    End If
                Else
                    MyBase.DirectPriceUpdateFlag = value
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property UploadBatchId() As String
            Get
                Return _UploadBatchId
            End Get
        End Property

        Public Overrides ReadOnly Property CertificationCodeList() As CALNENIX.API.Core.ICodeList
            Get
                Dim oCertificationCode As Core.CertificationCode = Nothing

                ' Created on first read and reused afterwards.
                If _CertificationCodeList Is Nothing Then
                    oCertificationCode = New Core.CertificationCode(Nothing, Nothing, Me, String.Empty, String.Empty)
                    _CertificationCodeList = oCertificationCode.List
                End If

                Return _CertificationCodeList
            End Get
        End Property

        Public Overrides ReadOnly Property CertificationCustomerRequirementDetails() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails
            Get
                Return _CertificationCustomerRequirementDetails
            End Get
        End Property

        Public Overrides Property MeetingBadgeConfigMasterId() As Long
            Get
                Return MyBase.MeetingBadgeConfigMasterId
            End Get
            Set(ByVal value As Long)
                MyBase.MeetingBadgeConfigMasterId = value

                'Most recent addition to the code
                _BadgeInfo = Nothing
                ' Dropping the cache makes this BadgeInfo read query again at once with the new
                ' id.
                If Not BadgeInfo Is Nothing Then
                    BadgeInfo.ResetCollection(Nothing)
                End If

            End Set
        End Property

        Public Overrides ReadOnly Property BadgeInfo() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters
            Get
                ' Filled once and cached until MeetingBadgeConfigMasterId changes.
                If _BadgeInfo Is Nothing Then
                    Dim oBadgeConfigMasters As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters
                    Dim select1 As New System.Text.StringBuilder
                    'Keep a reference to the property 
                    oBadgeConfigMasters = GetCollection(NamespaceEnum.MeetingInfo, "MeetingBadgeConfigMasters")
                    select1 = New System.Text.StringBuilder
                    With select1
                        .Append(" MTG_BADGE_CONFIG_MASTER_ID =   ")
                        ' The id is a Long converted to text, so only a number goes into the
                        ' filter.
                        .Append(CStr(MeetingBadgeConfigMasterId))
                    End With
                    With oBadgeConfigMasters
                        .Filter.Add(New Core.FilterItem(select1.ToString()))
                        .Fill(True)
                    End With
                    _BadgeInfo = oBadgeConfigMasters
                End If

                Return _BadgeInfo
            End Get
        End Property

        Public Overrides Property ZeroPriceFlag() As Boolean
            Get
                Return MyBase.ZeroPriceFlag
            End Get
            Set(ByVal value As Boolean)

                If GetOrdersCountForProduct() = 0 Then
                    If value Then
                        If DirectPriceUpdateFlag Then
                            ' The field is made writable before it is cleared. Its read-only state
                            ' is then set to match the new value further down.
                            If Not CanWrite("DirectPriceUpdateFlag") Then
                                Me.ReadOnly("DirectPriceUpdateFlag") = False
                            End If
                            ' DirectPriceUpdateFlag is cleared before CreateTransactionFlag is
                            ' cleared and before the base flag is written. For FND products its
                            ' setter only accepts a change while ZeroPriceFlag is off and
                            ' CreateTransactionFlag is on.
                            DirectPriceUpdateFlag = False
                        End If
                        CreateTransactionFlag = False

                        ' These checks run before the base flag is written, so they see the old
                        ' value. ValidFlag is cleared only when the flag goes from off to on, and
                        ' MembersOnlyFlag only when it was already on.
                        If Not ZeroPriceFlag Then ValidFlag = False

                        If ZeroPriceFlag Then MembersOnlyFlag = False
                    End If

                    Me.ReadOnly("DirectPriceUpdateFlag") = value

                    MyBase.ZeroPriceFlag = value

                    If ZeroPriceFlag Then OnePriceOnlyFlag = False
                Else
                    ' When orders exist the new value is not stored. The change notification makes
                    ' bound controls read back the unchanged value, and the issue records why.
                    If MyBase.ZeroPriceFlag <> value Then
                        NotifyPropertyChanged("ZeroPriceFlag")
                        'to Log Message and status
                        CannotMarkZeroPriceFlagIssue.Assert(True, Me)
                    End If
                End If

                ' This runs whether or not the value was accepted. Every rate code of a zero-price
                ' product ends up with shipping waived and the field locked.
                If MyBase.ZeroPriceFlag Then
                    Dim rateCode As IProductRateCode
                    For Each rateCode In RateCodes
                        rateCode.WaiveShippingFlag = True
                        rateCode.ReadOnly("WaiveShippingFlag") = True
                    Next
                End If
            End Set
        End Property

        Public Overrides Property OrderPricing() As CALNENIX.API.OrderInfo.IOrderMaster
            ' Property whichcreates the pricing only when requested and once created stores the pricing for the future requests

            Get
                'Returns the functiona to process the pricing
                Return GetOrderMaster()
            End Get

            Set(ByVal value As CALNENIX.API.OrderInfo.IOrderMaster)
                'Most recent addition to the code
                MyBase.OrderPricing = value
            End Set
        End Property

        Public Overrides Property Subsystem() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.Subsystem
            End Get
            'Setting the subsystem property
            Set(ByVal value As CALNENIX.API.Core.ICode)
                Dim tempSubSystem As String = String.Empty

                ' The product type code is captured before the base subsystem changes. It is
                ' written back below only for new objects, so a new package or umbrella product
                ' keeps its type.
                If IsPackageProduct() Then tempSubSystem = ProductTypeCodeString
                If IsUmbrellaProduct Then tempSubSystem = ProductTypeCodeString

                ' value must not be Nothing, because its Code is read below.
                MyBase.Subsystem = value

                If Not String.IsNullOrEmpty(tempSubSystem) AndAlso IsNewObjectFlag Then ProductTypeCode.Code = tempSubSystem

                'Flagging the Product Donation flag as true if the product subsystem is FND
                IsDonationFlag = StringsEqual(SubsystemString, "FND")

                'Checking if the Subsystem value changed ?
                'OR : the Object is created via clone as result of clone _IsSubsystemAlreadySet will be false
                If (value.Code.Length > 0 AndAlso (ObjectState = BusinessObjectState.Modified OrElse IsNewObjectFlag) _
                   AndAlso Not _IsSubsystemAlreadySet) OrElse IsPackageProduct() Then

                    'Fill the Product PricingMethodCode as COMP if ProductTypeCode is Package 
                    If value.Code = "PCK" Then
                        ' PCK forces product type P, pricing method COMP and the master flag, and
                        ' makes PackageSelectionTypeCode required. Any other code makes it
                        ' optional.
                        ProductTypeCode = ProductTypeCode.List.Item("P").ToCodeObject
                        PricingMethodCode.Code = "COMP"
                        MasterProductFlag = True
                        Schema("PackageSelectionTypeCode").IsRequired = True
                    Else
                        Schema("PackageSelectionTypeCode").IsRequired = False
                    End If

                    'Modified the code to make it reusable 
                    If IsSubsystemValid() Then

                        'If the Product is Package or Umbrella type then no need to call the below commands
                        If IsPackageProduct Or IsUmbrellaProduct() Then Exit Property

                        'Set the Subsystem Defaults
                        SetDefaultsBySubSystem(value.Code)

                        'Adding Default Rate here
                        If IsDefaultStructureAvailable AndAlso IsDefaultRateDefined() Then
                            For Each subsystemRateDefault As IRateStructureDefaultRate In SubsystemRateDefaults
                                ' One rate code is added for each subsystem default rate.
                                RateCodes.AddRateCode(subsystemRateDefault.RateStructureString, subsystemRateDefault.DefaultRateCodeString)
                            Next
                        End If

                        ' Get GL System Subsystem Defaults collection
                        If Not GLSubsystemAccountDefaults Is Nothing Then
                            ' FND products get an account only when
                            ' IsAccountSetupRequiredForFNDProduct is set. All other products get
                            ' one whenever subsystem GL defaults exist.
                            If Not IsFNDProduct() OrElse IsAccountSetupRequiredForFNDProduct Then
                                Accounts.AddNew()
                            End If
                        End If

                        Dim oRevenueAccountPair As IGLRevenueAccountPair
                        Dim oRevenueAssignmentMaster As IProductRevenueDistributionMaster
                        oRevenueAccountPair = CType(RevenueAccountPairs.FindObject("SystemDefaultFlag", True), IGLRevenueAccountPair)
                        ' A revenue distribution master with one revenue account is added only
                        ' when a system-default revenue account pair exists.
                        If oRevenueAccountPair IsNot Nothing Then
                            oRevenueAssignmentMaster = RevenueDistributionMasters.AddNew()
                            oRevenueAssignmentMaster.RevenueAccounts.AddNew()
                        End If

                        ' This is set only after the defaults have run, so a later assignment on a
                        ' Modified object does not add rate codes, accounts and revenue masters
                        ' again. Package and umbrella products leave earlier and never set it.
                        _IsSubsystemAlreadySet = True 'To regsiter that subsystem value is aleady set for this object [to avoid executing the defualts again for clone objects]
                    Else
                        ' A subsystem that fails IsSubsystemValid is cleared rather than kept.
                        Me.Setter("SubSystem", "")
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ProductId() As Long
            Get
                Return MyBase.ProductId
            End Get
            Set(ByVal value As Long)
                'to avoid initial object check
                DuplicateObjectCheckEnabled = False
                ' The duplicate check is off only while the base id is assigned, so setting the id
                ' does not trigger it. It is turned back on right after.
                MyBase.ProductId = value
                'to check now
                DuplicateObjectCheckEnabled = True
            End Set
        End Property

        Public Overrides Property LongName() As String
            Get
                Return MyBase.LongName
            End Get
            Set(ByVal value As String)
                MyBase.LongName = value
                ' ShortName is filled from LongName only while ShortName is empty, and it is cut
                ' to 500 characters. Example: a 620-character long name gives its first 500
                ' characters.
                If value.Length > 0 AndAlso ShortName.Length = 0 Then
                    If value.Length > 500 Then
                        ShortName = value.Substring(0, 500)
                    Else
                        ShortName = value
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Course code Propery to set the CourseCode Value
        ''' </summary>
        ''' <value>string containing the CourseCode</value>
        Public Overrides Property CourseCode() As String
            Get

                Return CType(Getter("CourseCode"), String)

            End Get
            Set(ByVal Value As String)
                Dim chkVal As String = MyBase.CourseCode
                ' The new code is stored before IsCourseCodeValid runs, and the previous value is
                ' put back if it fails. Outside TRN a non-empty code is always cleared. An empty
                ' code is stored for any subsystem.
                Setter("CourseCode", Value)
                If Value.Length > 0 Then
                    If StringsEqual(Me.SubsystemString, "TRN") Then
                        If Not IsCourseCodeValid() Then
                            'retain the original value
                            Setter("CourseCode", chkVal)
                        End If
                    Else
                        Setter("CourseCode", "")
                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Exam code Property to set the ExamCode value
        ''' </summary>
        Public Overrides Property ExamCode() As String
            Get

                Return CType(Getter("ExamCode"), String)
            End Get
            Set(ByVal Value As String)
                Dim chkVal As String = MyBase.ExamCode
                ' Same rule as CourseCode: stored first, put back if IsExamCodeValid fails,
                ' cleared outside TRN, empty kept.
                Setter("ExamCode", Value)
                If Value.Length > 0 Then
                    If StringsEqual(SubsystemString, "TRN") Then
                        If Not IsExamCodeValid() Then
                            Setter("ExamCode", (chkVal))
                        End If
                    Else
                        Setter("ExamCode", "")
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ProductCode() As String
            Get
                Return MyBase.ProductCode
            End Get
            Set(ByVal Value As String)
                'If its Saving the Code first time
                If SubsystemString.Length > 0 Then
                    ' The code is stored only once a subsystem is set. Before that the assignment
                    ' is dropped.
                    MyBase.ProductCode = Value

                    ' A parent is taken from the code only while no parent is set and the product
                    ' is not an MBR product.
                    If MyBase.ParentProduct = String.Empty AndAlso Not IsMBRProduct() Then

                        'Logic behind the Code: If the Code you are assigning to is Meeting product Code
                        ' then you caused the Parent to be automatically assigned to it
                        If IsMTGProduct Then
                            'Added logic to ignore code change when M/COURSE/EXAMPROCT below 4 products have been assigned Value at Gui
                            If StringsEqual(MyBase.ProductTypeCodeString, "M") OrElse StringsEqual(MyBase.ProductTypeCodeString, "COURSE") OrElse StringsEqual(MyBase.ProductTypeCodeString, "EXAMPROCT") Then
                                ' For meeting types M, COURSE and EXAMPROCT the product becomes
                                ' its own parent.
                                MyBase.ParentProduct = Value
                            Else
                                If StringsEqual(MyBase.ParentProduct, Value) Then MyBase.ParentProduct = String.Empty
                            End If

                            'Set ParentProductID in MeetingProduct to ParentProduct, if it is zero.
                            If Not ParentProductInfo Is Nothing AndAlso Not ParentProductInfo.MeetingProduct Is Nothing Then
                                ' The meeting's parent id is filled from the parent product only
                                ' when it is still zero.
                                If MeetingProduct.ParentProductID = 0 Then MeetingProduct.ParentProductID = ParentProductInfo.ProductId
                            End If
                        ElseIf IsXBTProduct() Then
                            If StringsEqual(MyBase.ProductTypeCodeString.ToUpper(), "EXHIBITION") Then
                                ' An EXHIBITION product becomes its own parent.
                                MyBase.ParentProduct = Value
                            Else
                                If StringsEqual(MyBase.ParentProduct, Value) Then MyBase.ParentProduct = String.Empty
                            End If
                        ElseIf IsADVProduct Then
                            'ADV products keep their parent product unchanged
                        Else
                            ParentProduct = Value
                        End If

                    ElseIf IsMTGProduct Then
                        'Set ParentProductID in MeetingProduct to ParentProduct, if it is zero.
                        If Not ParentProductInfo Is Nothing AndAlso Not ParentProductInfo.MeetingProduct Is Nothing Then
                            If MeetingProduct.ParentProductID = 0 Then MeetingProduct.ParentProductID = ParentProductInfo.ProductId
                        End If
                    End If
                End If 'PD-6569
                ' Once both the code and the parent are filled, both become read-only. This check
                ' also runs when the assignment above was dropped.
                If MyBase.ProductCode.Length > 0 AndAlso MyBase.ParentProduct.Length > 0 Then
                    Me.ReadOnly("ProductCode") = True
                    Me.ReadOnly("ParentProduct") = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' Function to identify Duplicate Meeting Registration Fulfilled by the Member (or) Sales Rep already exists
        ''' </summary>
        ''' <param name="ProductId"></param>
        ''' <param name="ShipMasterCustomerId"></param>
        ''' <param name="ShipSubCustomerId"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function IsMeetingAlreadyRegisteredForMember(ByVal ProductId As Long, ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer) As Boolean
            Dim Result As Boolean = False
            Dim oExistsRequest As New ExistsRequest("order_detail")
            Dim oExistQueryResult As IQueryResult

            With oExistsRequest
                .Tables.Add("order_detail")
                .QueryParameters.Add("order_detail", "product_id", "p_product_id", ProductId, System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.EqualTo)
                .QueryParameters.Add("order_detail", "ship_master_customer_id", "p_ship_master_customer_id", ShipMasterCustomerId, System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.EqualTo)
                .QueryParameters.Add("order_detail", "ship_sub_customer_id", "p_ship_sub_customer_id", ShipSubCustomerId, System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.EqualTo)
                ' Lines whose line status is c or r, or whose fulfill status is x, are excluded.
                ' Any other line for this product and ship-to customer counts as a registration.
                .QueryParameters.Add("order_detail", "line_status_code", "p_line_status_code1", "c", System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.NotEqualTo)
                .QueryParameters.Add("order_detail", "line_status_code", "p_line_status_code2", "r", System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.NotEqualTo)
                .QueryParameters.Add("order_detail", "fulfill_status_code", "p_fulfill_status_code", "x", System.Data.ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.NotEqualTo)
                oExistQueryResult = App.Execute(oExistsRequest)
                ' A failed query returns False, the same as when no registration is found.
                If oExistQueryResult.Success Then
                    Result = oExistQueryResult.DataSet.Tables(0).Rows.Count > 0
                End If
            End With


            Return Result
        End Function

        Public Overrides ReadOnly Property CanCommitMeetingCount() As Boolean
            Get
                Dim oApplicationOrganizationUnit As IApplicationOrganizationUnit
                oApplicationOrganizationUnit = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId)
                ' False only when the unit does not commit meeting inventory and its default
                ' meeting status is not A.
                If oApplicationOrganizationUnit.CommitMeetingInventoryFlag = False AndAlso Not StringsEqual(oApplicationOrganizationUnit.DefaultMeetingStatusCodeString, "A") Then
                    Return False
                Else
                    Return True
                End If
            End Get
        End Property

#End Region

    End Class

End Namespace
