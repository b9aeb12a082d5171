' Holds the web listing settings for one product and adds derived defaults, image handling and
' validation on top of a generated base class. A chosen image file is resized to a small and a
' large size and stored through the image byte properties. Each byte setter stamps a read-only
' file name built from ProductId, and LoadImageBytes later uses those names to download the bytes
' again. Validate runs the base checks, then begin dates, then end dates, then group sale prices,
' and stops at the first date stage that fails. The group sale checks query the lowest and highest
' prices of the grouped products and ask yes/no questions. A Yes answer is remembered in a flag so
' the question is not asked again until that price changes. AllowGroupPurchase and
' ShowEmployeesToNonManagersFlag share a guard so that a change made in code to the latter is not
' taken as a user choice.
Imports System.Text
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.Types
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Base.OrderInfo
Imports System.Web.HttpContext
Imports CALNENIX.API.ProductInfo
Imports System.Drawing
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.DataAccess
Imports CALNENIX.ThirdPartyInterfaces

Namespace ProductInfo

  ''' <summary>
  ''' Web listing settings for one product, reached through the Product child; ProductId can only be
  ''' set while the object is still empty, and the image, date and price rules below all read
  ''' Product.
  ''' </summary>
  <Serializable()>
  Public Class ProductWebControl

    Inherits Generated.ProductInfo.ProductWebControl

#Region "Constructor"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the serialized state to the base class; this constructor restores none of the fields
    ''' declared in this class itself.
    ''' </summary>
    Public Sub New(ByVal Info As System.Runtime.Serialization.SerializationInfo, ByVal Context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(Info, Context)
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

#End Region
#Region "Private Properties"
    ''' <summary>
    ''' Cached rate code string; while it is empty DefaultRateCode searches again on each read, and
    ''' once a match is stored it is returned without searching.
    ''' </summary>
    Private _DefaultRateCode As String = ""
    Private _DefaultRateStructure As String = "'"

    ''' <summary>
    ''' This value represents the minimum and maximum LIST comparison price
    ''' for associated products used to notify the user if the LIST comparison
    ''' price is less than what is displayed in the associated products.
    ''' </summary>
    ''' <remarks></remarks>
    Private _MinGroupListComparisonAmount As Decimal
    Private _MaxGroupListComparisonAmount As Decimal

    ''' <summary>
    ''' This value represents the minimum and maximum MEMBER comparison price
    ''' for associated products used to notify the user if the MEMBER comparison
    ''' price is less than what is displayed in the associated products.
    ''' </summary>
    ''' <remarks></remarks>
    Private _MinGroupMemberComparisonAmount As Decimal
    Private _MaxGroupMemberComparisonAmount As Decimal

    ''' <summary>
    ''' Each flag is True when the user answered Yes to the matching "Do you want to proceed?"
    ''' question on that price, and while True validation does not ask that question again; changing
    ''' the price, or reading a new answer in RemoveIssueIfResponded, resets it.
    ''' </summary>
    Private _MinGroupListAmountIssueRaised As Boolean
    Private _MaxGroupListAmountIssueRaised As Boolean
    Private _MinGroupMemberAmountIssueRaised As Boolean
    Private _MaxGroupMemberAmountIssueRaised As Boolean

#End Region

    Public Overrides Property WebShortTextId() As Long
      Get
        Return MyBase.WebShortTextId
      End Get
      Set(ByVal Value As Long)
        ' Assigns through the base; an ArgumentException from the first assignment leads to one
        ' more identical assignment, and any exception from that second attempt reaches the
        ' caller.
        Try
          MyBase.WebShortTextId = Value
        Catch ex As ArgumentException
          MyBase.WebShortTextId = Value
        End Try
      End Set
    End Property

    Public Overrides Property WebLongTextId() As Long
      Get
        Return MyBase.WebLongTextId
      End Get
      Set(ByVal Value As Long)
        ' Same assignment and single retry on ArgumentException as WebShortTextId, applied to the
        ' long text id.
        Try
          MyBase.WebLongTextId = Value
        Catch ex As ArgumentException
          MyBase.WebLongTextId = Value
        End Try
      End Set
    End Property

    Public Overrides ReadOnly Property DefaultRateCode() As String
      Get
        'NODS-4057
        If (Not Product Is Nothing) Then
          ' Searches only while nothing is cached and the product has rate codes. The web default
          ' within the default rate structure is preferred, and the general default in the same
          ' structure is used when no code has the web flag. Example: codes A (default) and B (web
          ' default) give B; with only A flagged the result is A.
          If _DefaultRateCode.Length = 0 AndAlso Product.RateCodes.Count > 0 Then
            Dim crit As New Collections.Specialized.ListDictionary()
            crit.Add("RateStructure", DefaultRateStructure)
            crit.Add("DefaultRateWebFlag", True)
            Dim rateCode As IProductRateCode = Product.RateCodes.FindObject(crit)
            ' Reuses the same criteria dictionary and swaps the web flag key for the general
            ' default flag, so the rate structure filter still applies.
            If rateCode Is Nothing Then
              crit.Remove("DefaultRateWebFlag")
              crit.Add("DefaultRateFlag", True)
              rateCode = Product.RateCodes.FindObject(crit)
              If Not rateCode Is Nothing Then
                _DefaultRateCode = rateCode.RateCodeString
              End If
            Else
              _DefaultRateCode = rateCode.RateCodeString
            End If
          End If
        End If
        ' Empty when there is no product, no rate codes or no flagged default; an empty result is
        ' not cached, so later reads search again.
        Return _DefaultRateCode
      End Get
    End Property

    Public Overrides ReadOnly Property DefaultRateStructure() As String
      Get
        ' The cache lookup runs only while the stored value has zero length; once it holds a
        ' value, that value is returned unchanged for the life of this object.
        If _DefaultRateStructure.Length = 0 Then
          _DefaultRateStructure = CachedApplicationData.ApplicationDataCache.DefaultRateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId).RateStructure
        End If
        Return _DefaultRateStructure
      End Get
    End Property

    Public Overrides Property ProductId() As Long
      Get
        Return Getter("ProductId")
      End Get
      Set(ByVal Value As Long)
        ' Assignments are accepted only while the object is in the empty state; after that,
        ' setting ProductId is silently ignored.
        If ObjectState = BusinessObjectState.BusinessObjectStateEmpty Then
          Setter("ProductId", Value)
          ' Marking the Product child as unfilled makes the next read of Product load the product
          ' for the new id, so the issue check below sees that product and not the one loaded
          ' before.
          ResetIsFilledForChildObject("Product")
          ' Raises the invalid product issue, with the id as text, when no product is found for
          ' the id.
          InvalidProductIssue.Assert(Product Is Nothing, Me, CStr(Value))
        End If
      End Set
    End Property

    ''' <summary>
    ''' Default Large Image in Bytes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used to upload Control to Web</remarks>
    Dim _DefaultLargeImageBytes As Byte()
    Public Overrides Property DefaultLargeImageBytes As Byte()
      Get
        Return _DefaultLargeImageBytes
      End Get
      Set(value As Byte())
        ' Stores the bytes, then stamps the file name "<ProductId>.Def.L.png" (product 1234 gives
        ' "1234.Def.L.png"), unlocking the normally read-only name only for the assignment.
        ' ProductId must be set first, or the name uses whatever value it holds. The other five
        ' byte setters follow the same pattern, each with its own image segment and size letter.
        _DefaultLargeImageBytes = value
        Me.ReadOnly("LargeImageFileName") = False
        Me.LargeImageFileName = ""
        Me.LargeImageFileName = Me.ProductId.ToString() & ".Def.L.png"
        Me.ReadOnly("LargeImageFileName") = True
      End Set
    End Property

    ''' <summary>
    ''' Default Small Image in Bytes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used to upload Control to Web</remarks>
    Dim _DefaultSmallImageBytes As Byte()
    Public Overrides Property DefaultSmallImageBytes As Byte()
      Get
        Return _DefaultSmallImageBytes
      End Get
      Set(value As Byte())
        _DefaultSmallImageBytes = value
        Me.ReadOnly("SmallImageFileName") = False
        Me.SmallImageFileName = ""
        Me.SmallImageFileName = Me.ProductId.ToString() & ".Def.S.png"
        Me.ReadOnly("SmallImageFileName") = True
      End Set
    End Property

    ''' <summary>
    ''' Alt 1 Large Image in Bytes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used to upload Control to Web</remarks>
    Dim _Alt1LargeImageBytes As Byte()
    Public Overrides Property Alt1LargeImageBytes As Byte()
      Get
        Return _Alt1LargeImageBytes
      End Get
      Set(value As Byte())
        _Alt1LargeImageBytes = value
        Me.ReadOnly("Alt1LargeImageFileName") = False
        Me.Alt1LargeImageFileName = ""
        Me.Alt1LargeImageFileName = Me.ProductId.ToString() & ".Alt1.L.png"
        Me.ReadOnly("Alt1LargeImageFileName") = True
      End Set
    End Property

    ''' <summary>
    ''' Alt 1 Small Image in Bytes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used to upload Control to Web</remarks>
    Dim _Alt1SmallImageBytes As Byte()
    Public Overrides Property Alt1SmallImageBytes As Byte()
      Get
        Return _Alt1SmallImageBytes
      End Get
      Set(value As Byte())
        _Alt1SmallImageBytes = value
        Me.ReadOnly("Alt1SmallImageFileName") = False
        Me.Alt1SmallImageFileName = ""
        Me.Alt1SmallImageFileName = Me.ProductId.ToString() & ".Alt1.S.png"
        Me.ReadOnly("Alt1SmallImageFileName") = True
      End Set
    End Property

    ''' <summary>
    ''' Alt 2 Large Image in Bytes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used to upload Control to Web</remarks>
    Dim _Alt2LargeImageBytes As Byte()
    Public Overrides Property Alt2LargeImageBytes As Byte()
      Get
        Return _Alt2LargeImageBytes
      End Get
      Set(value As Byte())
        _Alt2LargeImageBytes = value
        Me.ReadOnly("Alt2LargeImageFileName") = False
        Me.Alt2LargeImageFileName = ""
        Me.Alt2LargeImageFileName = Me.ProductId.ToString() & ".Alt2.L.png"
        Me.ReadOnly("Alt2LargeImageFileName") = True
      End Set
    End Property

    ''' <summary>
    ''' Alt 2 Small Image in Bytes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Used to upload Control to Web</remarks>
    Dim _Alt2SmallImageBytes As Byte()
    Public Overrides Property Alt2SmallImageBytes As Byte()
      Get
        Return _Alt2SmallImageBytes
      End Get
      Set(value As Byte())
        _Alt2SmallImageBytes = value
        Me.ReadOnly("Alt2SmallImageFileName") = False
        Me.Alt2SmallImageFileName = ""
        Me.Alt2SmallImageFileName = Me.ProductId.ToString() & ".Alt2.S.png"
        Me.ReadOnly("Alt2SmallImageFileName") = True
      End Set
    End Property

    Public Overrides Property DisplayGroupSalePriceFlag() As Boolean
      Get
        Return MyBase.DisplayGroupSalePriceFlag
      End Get
      Set(ByVal Value As Boolean)
        ' Acts only on a real change, so assigning the same value again neither warns nor touches
        ' the required rule.
        If MyBase.DisplayGroupSalePriceFlag <> Value Then
          MyBase.DisplayGroupSalePriceFlag = Value
          If Value Then
            GenericWarning.Assert(Me, "Group sale settings will override individual promotional price settings in the online product listing. Individual products in the group will not appear on sale separately from the group listing.")
          End If
          ' The minimum list comparison price is required exactly while group sale display is on;
          ' OnFillComplete applies the same rule after loading.
          Me.Required("MinimumGroupListComparisonPrice") = DisplayGroupSalePriceFlag
        End If
      End Set
    End Property

    ''' <summary>
    ''' 'NODS-3317 NODS-3672
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property AllowGroupPurchase() As Boolean
      Get
        Return MyBase.AllowGroupPurchase
      End Get
      Set(ByVal Value As Boolean)
        MyBase.AllowGroupPurchase = Value
        ' The guard stops the ShowEmployeesToNonManagersFlag setter from recording the changes
        ' made below as a user choice.
        _PreventRecursion = True
        ' Turning group purchase off also clears the employee display flag, and the next line
        ' locks it.
        If Value = False AndAlso Me.ShowEmployeesToNonManagersFlag Then
          Me.ShowEmployeesToNonManagersFlag = False
        End If
        Me.ReadOnly("ShowEmployeesToNonManagersFlag") = Not Me.AllowGroupPurchase
        ' Turning group purchase on sets the employee flag to True by default, unless a user has
        ' earlier set it to False; that earlier choice is kept.
        If Value AndAlso Not _ShowEmployeesToNonManagersFlagChanged Then
          Me.ShowEmployeesToNonManagersFlag = True
        End If
        _PreventRecursion = False
      End Set
    End Property

    Public Overrides Property MinimumGroupListComparisonPrice() As Decimal
      Get
        Return MyBase.MinimumGroupListComparisonPrice
      End Get
      Set(ByVal Value As Decimal)
        ' A changed amount removes any pending question on this price and forgets an earlier Yes,
        ' so the next validation compares the new value afresh. Example: after accepting 8 against
        ' a lowest product price of 10, entering 7 makes validation ask again. The three other
        ' comparison setters work the same way.
        If Value <> MyBase.MinimumGroupListComparisonPrice Then
          RemoveIssueIfResponded("MinimumGroupListComparisonPrice", _MinGroupListAmountIssueRaised)
          _MinGroupListAmountIssueRaised = False
        End If
        MyBase.MinimumGroupListComparisonPrice = Value
      End Set
    End Property

    Public Overrides Property MaximumGroupListComparisonPrice() As Decimal
      Get
        Return MyBase.MaximumGroupListComparisonPrice
      End Get
      Set(ByVal Value As Decimal)
        If Value <> MyBase.MaximumGroupListComparisonPrice Then
          RemoveIssueIfResponded("MaximumGroupListComparisonPrice", _MaxGroupListAmountIssueRaised)
          _MaxGroupListAmountIssueRaised = False
        End If
        MyBase.MaximumGroupListComparisonPrice = Value
      End Set
    End Property

    Public Overrides Property MinimumGroupMemberComparisonPrice() As Decimal
      Get
        Return MyBase.MinimumGroupMemberComparisonPrice
      End Get
      Set(ByVal Value As Decimal)
        If Value <> MyBase.MinimumGroupMemberComparisonPrice Then
          RemoveIssueIfResponded("MinimumGroupMemberComparisonPrice", _MinGroupMemberAmountIssueRaised)
          _MinGroupMemberAmountIssueRaised = False
        End If
        MyBase.MinimumGroupMemberComparisonPrice = Value
      End Set
    End Property

    Public Overrides Property MaximumGroupMemberComparisonPrice() As Decimal
      Get
        Return MyBase.MaximumGroupMemberComparisonPrice
      End Get
      Set(ByVal Value As Decimal)
        If Value <> MyBase.MaximumGroupMemberComparisonPrice Then
          RemoveIssueIfResponded("MaximumGroupMemberComparisonPrice", _MaxGroupMemberAmountIssueRaised)
          _MaxGroupMemberAmountIssueRaised = False
        End If
        MyBase.MaximumGroupMemberComparisonPrice = Value
      End Set
    End Property

    ''' <summary>
    ''' Becomes True the first time the employee flag is set to False outside AllowGroupPurchase,
    ''' and nothing here resets it, so from then on enabling group purchase leaves the flag as the
    ''' user set it.
    ''' </summary>
    Dim _ShowEmployeesToNonManagersFlagChanged As Boolean
    Dim _PreventRecursion As Boolean
    Public Overrides Property ShowEmployeesToNonManagersFlag() As Boolean
      Get
        Return MyBase.ShowEmployeesToNonManagersFlag
      End Get
      Set(ByVal Value As Boolean)
        MyBase.ShowEmployeesToNonManagersFlag = Value
        If Not _PreventRecursion Then
          If Value = False Then
            _ShowEmployeesToNonManagersFlagChanged = True
          End If
        End If
      End Set
    End Property

    'NODS-2911 -NODS-3273
    Private Function BeginDateIsValid(ByVal DateToValidate As Date, ByVal Message As String) As Boolean
      ' Without a product there is nothing to compare against, so the date counts as valid.
      If Product Is Nothing = False Then
        With Product
          ' CDate(Nothing) is the minimum Date value and stands for "not set" here, so an unset
          ' date skips every check. A set date must fall on or after the product's availability
          ' date.
          If DateToValidate <> CDate(Nothing) AndAlso DateToValidate < .AvailableDate Then
            InvalidBeginDateIssue.Assert(Me, True, Message & " cannot be less than Product Availability Date")
            Return False
          End If
          ' The upper bound applies only when the product has an expiration date.
          If DateToValidate <> CDate(Nothing) AndAlso .ExpirationDate <> CDate(Nothing) AndAlso DateToValidate > .ExpirationDate Then
            InvalidBeginDateIssue.Assert(Me, True, Message & " cannot be greater than Product Expiration Date")
            Return False
          End If

          ' For Web Display Begin Date itself this test compares the date with itself and cannot
          ' fail; for the featured and promo begin dates it keeps them from starting before web
          ' display does.
          If DateToValidate <> CDate(Nothing) AndAlso DateToValidate < EcommerceBeginDate Then
            InvalidBeginDateIssue.Assert(Me, True, Message & " cannot be less than Web Display Begin Date")
            Return False
          End If
        End With
      End If
      Return True

    End Function

    Public Overrides Sub Validate()
      ' Base validation runs first. Each date stage stops the method when it fails, so the group
      ' sale checks run only when every begin and end date has passed.
      MyBase.Validate()
      If ValidateBeginDates() = False Then
        Exit Sub
      End If

      If ValidateEndDates() = False Then
        Exit Sub
      End If

      'NODS-4527
      ValidateWebControlGroupSaleFields()

    End Sub

    Private Sub GetGroupListComparisonAmounts()
      Dim sSql As New StringBuilder
      Dim results As DataSet = Nothing
      Dim selReq As SimpleRequest = Nothing
      Dim sIDs As String = String.Empty

      'Initialize Value
      _MinGroupListComparisonAmount = 0
      ' The zeros remain when no grouped option has an id or the query returns nothing usable;
      ' validation treats 0 as "no prices to compare".
      _MaxGroupListComparisonAmount = 0

      ' Product must not be Nothing here. Ids greater than zero are joined with ", ", so options
      ' with ids 12, 0 and 57 give "12, 57". The ids come from numeric ToString, so the IN list
      ' holds only digits and separators.
      For Each record As CALNENIX.API.ProductInfo.IProductOption In Product.ProductMultiGroupOptions
        If record.OptionProductId > 0 Then
          If Not String.IsNullOrEmpty(sIDs) Then
            sIDs = sIDs & ", "
          End If
          sIDs = String.Concat(sIDs, record.OptionProductId.ToString())
        End If
      Next

      If String.IsNullOrEmpty(sIDs) Then
        Exit Sub
      End If

      'Create Sql using passed in string
      sSql = New StringBuilder()

      With sSql
        ' Takes the lowest and highest price among rate codes flagged as default or web default
        ' for those products; ISNULL turns an empty match into 0 for both.
        .Append(" SELECT ISNULL(min(PRICE), 0), ISNULL(max(PRICE), 0) FROM PRODUCT_PRICING INNER JOIN PRODUCT_RATE_CODE ON PRODUCT_PRICING.PRODUCT_ID = ")
        .Append(" PRODUCT_RATE_CODE.PRODUCT_ID AND PRODUCT_PRICING.RATE_STRUCTURE = PRODUCT_RATE_CODE.RATE_STRUCTURE AND ")
        .Append(" PRODUCT_PRICING.RATE_CODE = PRODUCT_RATE_CODE.RATE_CODE WHERE (PRODUCT_RATE_CODE.DEFAULT_RATE_FLAG = 'Y' ")
        .Append(" OR PRODUCT_RATE_CODE.DEFAULT_RATE_WEB_FLAG = 'Y') AND PRODUCT_PRICING.PRODUCT_ID IN ( ")
        .Append(sIDs)
        .Append(" )")
      End With

      'Create Simple Request
      selReq = New SimpleRequest("GetGroupListComparisonAmounts", sSql.ToString, Nothing)
      'Make Call to DB
      results = ReturnDataTableQuery(selReq)

      If Not results Is Nothing Then
        If results.Tables.Count > 0 Then
          If results.Tables(0).Rows.Count > 0 Then
            ' Values are read only when at least one row with two columns comes back; otherwise
            ' the zeros set above remain.
            If results.Tables(0).Columns.Count > 1 Then
              _MinGroupListComparisonAmount = CType(results.Tables(0).Rows(0)(0), Decimal)
              _MaxGroupListComparisonAmount = CType(results.Tables(0).Rows(0)(1), Decimal)
            End If
          End If
        End If
      End If

    End Sub

    ''' <summary>
    ''' Runs the request through the application's GetData and unpacks the result set into a
    ''' DataSet. Exceptions from the call reach the caller after the Finally block clears the
    ''' locally created RequestSet.
    ''' </summary>
    Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
      Dim DataRequests As CALNENIX.DataAccess.RequestSet = Nothing
      Dim DataResults As CALNENIX.Interfaces.IResultSet = Nothing
      Dim dsResults As DataSet = Nothing

      Try
        DataRequests = New CALNENIX.DataAccess.RequestSet()
        DataResults = [Global].App.GetData(pSelectRequest)

        dsResults = DataResults.Unpack

      Finally

        If DataRequests IsNot Nothing Then
          DataRequests.Clear()
          DataRequests = Nothing
        End If
      End Try

      Return dsResults

    End Function

    Private Sub GetGroupMemberComparisonAmounts()
      Dim sSql As New StringBuilder
      Dim results As DataSet = Nothing
      Dim selReq As SimpleRequest = Nothing
      Dim sIDs As String = String.Empty

      'Initialize Value
      _MinGroupMemberComparisonAmount = 0
      _MaxGroupMemberComparisonAmount = 0

      Dim memberRateStructure = CachedApplicationData.ApplicationDataCache.MemberRateStructure(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
      ' When no member rate structure is set up for the current org and org unit, the member
      ' amounts stay at zero and no query runs.
      If memberRateStructure Is Nothing Then
        Exit Sub
      End If

      For Each record As CALNENIX.API.ProductInfo.IProductOption In Product.ProductMultiGroupOptions
        If record.OptionProductId > 0 Then
          If Not String.IsNullOrEmpty(sIDs) Then
            sIDs = sIDs & ", "
          End If
          sIDs = String.Concat(sIDs, record.OptionProductId.ToString())
        End If
      Next

      If String.IsNullOrEmpty(sIDs) Then
        Exit Sub
      End If

      'Create Sql using passed in string
      sSql = New StringBuilder()

      With sSql
        .Append(" SELECT ISNULL(min(PRICE), 0), ISNULL(max(PRICE), 0) FROM PRODUCT_PRICING INNER JOIN PRODUCT_RATE_CODE ON PRODUCT_PRICING.PRODUCT_ID = ")
        .Append(" PRODUCT_RATE_CODE.PRODUCT_ID AND PRODUCT_PRICING.RATE_STRUCTURE = PRODUCT_RATE_CODE.RATE_STRUCTURE AND ")
        ' Unlike the list query, no default flags filter the rows, so every rate code within the
        ' member rate structure counts. The structure name goes through Functions.QuoteString
        ' before it is joined into the SQL.
        .Append(" PRODUCT_PRICING.RATE_CODE = PRODUCT_RATE_CODE.RATE_CODE WHERE PRODUCT_PRICING.RATE_STRUCTURE = ")
        .Append(Functions.QuoteString(memberRateStructure.RateStructure))
        .Append(" AND PRODUCT_PRICING.PRODUCT_ID IN ( ")
        .Append(sIDs)
        .Append(" )")
      End With

      'Create Simple Request
      selReq = New SimpleRequest("GetGroupMemberComparisonAmounts", sSql.ToString, Nothing)
      'Make Call to DB
      results = ReturnDataTableQuery(selReq)

      If Not results Is Nothing Then
        If results.Tables.Count > 0 Then
          If results.Tables(0).Rows.Count > 0 Then
            If results.Tables(0).Columns.Count > 1 Then
              _MinGroupMemberComparisonAmount = CType(results.Tables(0).Rows(0)(0), Decimal)
              _MaxGroupMemberComparisonAmount = CType(results.Tables(0).Rows(0)(1), Decimal)
            End If
          End If
        End If
      End If

    End Sub

    Private Sub ValidateWebControlGroupSaleFields()

      ' Reads and clears the answers from the previous round first, so the flags below reflect any
      ' Yes given since the last validation.
      ProcessGroupSalePriceIssueResponses()
      ' Applies only to umbrella products with group sale display on. The list checks then run
      ' when the object is new, when the flag was originally stored as "N", or while either list
      ' question still lacks a Yes.
      If Me.Product.IsUmbrellaProduct AndAlso Me.DisplayGroupSalePriceFlag Then
        'Check if the original DisplayGroupSalePriceFlag value was off or if an issue was not answered Yes (that the user did want to retain the values)
        If Me.IsNewObjectFlag OrElse Me.GetOriginalPropertyValue("DisplayGroupSalePriceFlag") = "N" OrElse Not _MinGroupListAmountIssueRaised OrElse Not _MaxGroupListAmountIssueRaised Then
          'if a group object then make sure that the Promo/List price is not less than the lowest promo/sale/list price of any of the associated products.
          GetGroupListComparisonAmounts()
          ' Example: a lowest associated price of 10 with a minimum comparison price of 0 raises
          ' the missing-amount issue. A minimum of 8 raises the question unless it was already
          ' accepted. A minimum of 10 or 12 raises nothing, because the test is strictly less
          ' than.
          If _MinGroupListComparisonAmount > 0 AndAlso Me.MinimumGroupListComparisonPrice <= 0 Then
            'If the minimum LIST comparison amount is not greater than zero, then assert an issue for missing minimum comparison price
            AmountCannotBeZeroOrNegativeIssue.Assert(True, Me, "Please provide the comparison amount or range to display with the sale price.")
          ElseIf Not _MinGroupListAmountIssueRaised AndAlso Me.MinimumGroupListComparisonPrice < _MinGroupListComparisonAmount Then
            'if the minimum LIST comparison amount is less than the lowest active promo/sale/list
            GenericQuestion.Assert(True, Me, "MinimumGroupListComparisonPrice", "LIST Comparison amount is less than the lowest price currently set on associated products. Do you want to proceed?")
          End If
          ' The maximum check applies only when a maximum is given. With a highest associated
          ' price of 40, a maximum of 30 raises the question and 40 does not.
          If Not _MaxGroupListAmountIssueRaised AndAlso Me.MaximumGroupListComparisonPrice > 0 AndAlso Me.MaximumGroupListComparisonPrice < _MaxGroupListComparisonAmount Then
            'issue to advise maximum comparison price is lower
            GenericQuestion.Assert(True, Me, "MaximumGroupListComparisonPrice", "LIST Range Max Comparison Amount is less than the highest price currently set on associated products.  Do you want to proceed?")
          End If
        End If
        ' Member checks run unless both member questions were answered Yes. Unlike the list
        ' minimum, a member minimum of zero raises nothing.
        If (Not _MinGroupMemberAmountIssueRaised OrElse Not _MaxGroupMemberAmountIssueRaised) Then
          'if a group object then make sure that the Promo/Member price is not less than the lowest promo/sale/member price of any of the associated products.
          GetGroupMemberComparisonAmounts()
          If Not _MinGroupMemberAmountIssueRaised AndAlso Me.MinimumGroupMemberComparisonPrice > 0 AndAlso Me.MinimumGroupMemberComparisonPrice < _MinGroupMemberComparisonAmount Then
            GenericQuestion.Assert(True, Me, "MinimumGroupMemberComparisonPrice", "MEMBER Comparison amount is less than the lowest price currently set on associated products. Do you want to proceed?")
          End If
          If Not _MaxGroupMemberAmountIssueRaised AndAlso Me.MaximumGroupMemberComparisonPrice > 0 AndAlso Me.MaximumGroupMemberComparisonPrice < _MaxGroupMemberComparisonAmount Then
            'issue to advise maximum comparison price is lower
            GenericQuestion.Assert(True, Me, "MaximumGroupMemberComparisonPrice", "MEMBER Range Max Comparison Amount is less than the highest price currently set on associated products.  Do you want to proceed?")
          End If
        End If
      End If

    End Sub

    Private Sub ProcessGroupSalePriceIssueResponses()
      'resolve the issue so that we can assert a new one.
      AmountCannotBeZeroOrNegativeIssue.Assert(False, Me, String.Empty)
      ' Each question issue is removed whether it was answered or not. A Yes answer sets the
      ' matching flag, any other answer clears it, and when no issue is present the flag keeps its
      ' value.
      RemoveIssueIfResponded("MinimumGroupListComparisonPrice", _MinGroupListAmountIssueRaised)
      RemoveIssueIfResponded("MaximumGroupListComparisonPrice", _MaxGroupListAmountIssueRaised)
      RemoveIssueIfResponded("MinimumGroupMemberComparisonPrice", _MinGroupMemberAmountIssueRaised)
      RemoveIssueIfResponded("MaximumGroupMemberComparisonPrice", _MaxGroupMemberAmountIssueRaised)
    End Sub

    Private Sub RemoveIssueIfResponded(ByVal AdditionalIssueKey As String, ByRef Flag As Boolean)
      Dim issue As IIssue

      ' The key combines this object with the price name, so each of the four questions is looked
      ' up separately.
      issue = ValidationIssues(GenericQuestion.GetKey(Me, AdditionalIssueKey))
      If Not issue Is Nothing Then
        ' Flag is passed ByRef, so this writes straight into the caller's field.
        Flag = (issue.Responded AndAlso issue.Response.StandardResponseValue = StandardResponseEnum.Yes)
        ValidationIssues.Remove(issue)
      End If
    End Sub

    Private Function ValidateBeginDates() As Boolean
      Dim key As String
      ' Both the begin and the end date issues are removed before checking, so issues from a
      ' previous validation do not linger once the dates are valid. End date issues are raised
      ' again only if ValidateEndDates runs.
      key = InvalidBeginDateIssue.GetKey(Me)
      If ValidationIssues.Contains(key) Then
        ValidationIssues.Remove(key) 'resolve issues
      End If
      key = InvalidEndDateIssue.GetKey(Me)
      If ValidationIssues.Contains(key) Then
        ValidationIssues.Remove(key) 'resolve issues
      End If

      ' Begin dates are checked in the order web display, featured, promo. The first failure
      ' returns False and leaves only its own issue asserted; asserting False clears any issue
      ' under the same key.
      If BeginDateIsValid(EcommerceBeginDate, "Web Display Begin Date") Then
        InvalidBeginDateIssue.Assert(Me, False, "")
      Else
        Return False
      End If


      If BeginDateIsValid(SpecialFeatureBeginDate, "Featured Product Begin Date") Then
        InvalidBeginDateIssue.Assert(Me, False, "")
      Else
        Return False
      End If

      If BeginDateIsValid(SpecialPromoBeginDate, "Special Promo Begin Date") Then
        InvalidBeginDateIssue.Assert(Me, False, "")
      Else
        Return False
      End If

      Return True
    End Function

    Private Function ValidateEndDates() As Boolean
      ' Each end date is checked against its own begin date, and the first failing pair stops the
      ' checks.
      If EndDateIsValid(EcommerceEndDate, EcommerceBeginDate, "Web Display End Date") Then
        InvalidEndDateIssue.Assert(Me, False, "") 'resolve issues
      Else
        Return False
      End If
      If EndDateIsValid(SpecialFeatureEndDate, SpecialFeatureBeginDate, "Featured Product End Date") Then
        InvalidEndDateIssue.Assert(Me, False, "") 'resolve issues
      Else
        Return False
      End If
      If EndDateIsValid(SpecialPromoEndDate, SpecialPromoBeginDate, "Special Promo End Date") Then
        InvalidEndDateIssue.Assert(Me, False, "") 'resolve issues
      Else
        Return False
      End If

      Return True
    End Function

    'NODS-2911 -NODS-3273
    Private Function EndDateIsValid(ByVal NewEndDate As Date, ByVal BeginDate As Date, ByVal Message As String) As Boolean
      ' An end date needs its begin date: a set end with an unset begin raises the issue even when
      ' there is no product.
      If NewEndDate <> CDate(Nothing) AndAlso BeginDate = CDate(Nothing) Then
        InvalidEndDateIssue.Assert(Me, True, "Please specify a corresponding valid Begin date for " & Message)
        Return False
      End If
      If Product Is Nothing = False Then
        With Product
          If NewEndDate <> CDate(Nothing) Then
            ' An end before the availability date or before its own begin date fails; for example,
            ' a promo that ends three days before it begins raises the "cannot be less than"
            ' issue.
            If NewEndDate < .AvailableDate OrElse NewEndDate < BeginDate Then
              InvalidEndDateIssue.Assert(Me, True, Message & " cannot be less than Product Availability Date or Begin Date")
              Return False
            End If
          End If
          ' As with begin dates, the expiration limit applies only when the product has an
          ' expiration date.
          If NewEndDate <> CDate(Nothing) AndAlso .ExpirationDate <> CDate(Nothing) AndAlso NewEndDate > .ExpirationDate Then
            InvalidEndDateIssue.Assert(Me, True, Message & " cannot be greater than Product Expiry date")
            Return False
          End If
        End With
      End If
      Return True

    End Function

    Private Sub ResetIsFilledForChildObject(ByVal ChildObjectName As String)
      ' Does nothing when the child is absent; otherwise the child reloads on its next access.
      If (Not Me.Children(ChildObjectName) Is Nothing) Then
        Me.Children(ChildObjectName).IsFilled = False
      End If
    End Sub

    ''' <summary>
    ''' Set after a download pass completes; LoadImageBytes checks it so the downloads run at most
    ''' once per object.
    ''' </summary>
    Dim bImagesLoaded As Boolean = False
    Public Overrides Function LoadImageBytes() As Boolean

      Dim fileName As String = String.Empty
      Try
        ' The result is False on every path, because no other Return runs, so whether bytes were
        ' loaded is tracked only by bImagesLoaded.
        If Me.bImagesLoaded = True Then
          'Already loaded, Skipping
          Return False
        End If
        FileOperation.ResourceFileExist(UploadResourceType.Product, "", fileName, "")

        If Me.LargeImageFileName.Length > 0 Then
          ' Downloads write the backing fields directly instead of the byte properties, so the
          ' stored file names are left as they are. Images with an empty file name are skipped and
          ' keep their current bytes.
          Me._DefaultLargeImageBytes = FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.Product, Me.LargeImageFileName, "")
        End If
        If Me.SmallImageFileName.Length > 0 Then
          Me._DefaultSmallImageBytes = FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.Product, Me.SmallImageFileName, "")
        End If
        If Me.Alt1LargeImageFileName.Length > 0 Then
          Me._Alt1LargeImageBytes = FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.Product, Me.Alt1LargeImageFileName, "")
        End If
        If Me.Alt1SmallImageFileName.Length > 0 Then
          Me._Alt1SmallImageBytes = FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.Product, Me.Alt1SmallImageFileName, "")
        End If
        If Me.Alt2LargeImageFileName.Length > 0 Then
          Me._Alt2LargeImageBytes = FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.Product, Me.Alt2LargeImageFileName, "")
        End If
        If Me.Alt2SmallImageFileName.Length > 0 Then
          Me._Alt2SmallImageBytes = FileOperation.DownLoadFile(Server.BusinessMessages.FileUploadDownload.UploadResourceType.Product, Me.Alt2SmallImageFileName, "")
        End If

        ' When a download throws IOOperationException, the catch below discards it before this
        ' line runs, so the next call tries all the downloads again.
        Me.bImagesLoaded = True

      Catch ex As IOOperationException

      End Try
    End Function

    Private Sub SetInitialValuesForImageBytes()
      'These values can be populated once the UI understands the expetation
      Try
        Dim fileName As String = String.Empty
      Catch ex As IOOperationException

      End Try
    End Sub

    Protected Overrides Sub BuildRow()
      ' The base row is built first, then the English text ids are picked from the product's text
      ' lists.
      MyBase.BuildRow()
      Me.SetWebProductTextIDs()

      ' Group purchase is off for products whose subsystem is "MBR" or "FND" or whose type code is
      ' "U", and on otherwise. The assignment goes through the property setter, so it also clears
      ' and locks the employee display flag, or defaults it to True.
      Me.AllowGroupPurchase = If(Me.Product.SubsystemString = "MBR" OrElse Product.SubsystemString = "FND" OrElse Me.Product.ProductTypeCodeString = "U", False, True)

      'NODS-3341
      Me.ShippableFlag = If(Me.Product Is Nothing OrElse (Me.Product.SubsystemString <> "INV" AndAlso Me.Product.Shippings.Count <= 0), False, True)

      Me.ReadOnly("ShowEmployeesToNonManagersFlag") = Not Me.AllowGroupPurchase

    End Sub
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      ' After loading, the file names are locked; only the image byte setters and
      ' ClearImageNameValue unlock them briefly to write generated names.
      Me.ReadOnly("LargeImageFileName") = True
      Me.ReadOnly("SmallImageFileName") = True
      Me.ReadOnly("Alt1LargeImageFileName") = True
      Me.ReadOnly("Alt1SmallImageFileName") = True
      Me.ReadOnly("Alt2LargeImageFileName") = True
      Me.ReadOnly("Alt2SmallImageFileName") = True
      Me.Required("MinimumGroupListComparisonPrice") = DisplayGroupSalePriceFlag
      Me.ReadOnly("ShowEmployeesToNonManagersFlag") = Not Me.AllowGroupPurchase

      ' Alt text can be edited only for an image that has a large file name; SetProductImage and
      ' ClearImageNameValue keep this rule in step when images change.
      Me.ReadOnly("DefaultImageAltText") = If(Me.LargeImageFileName.Length > 0, False, True)
      Me.ReadOnly("Alt1ImageAltText") = If(Me.Alt1LargeImageFileName.Length > 0, False, True)
      Me.ReadOnly("Alt2ImageAltText") = If(Me.Alt2LargeImageFileName.Length > 0, False, True)

    End Sub

    Private Sub SetWebProductTextIDs()
      ' Only the exact code "EN-US" matches, since String.Equals compares ordinally and
      ' case-sensitively. The first matching entry in each list wins, and when none matches the
      ' current id stays.
      Dim language As String = "EN-US"
      For Each r As CALNENIX.API.ProductInfo.IProductText In Product.WebLongTextList
        If String.Equals(r.Language.Code, language) Then
          Me.WebLongTextId = r.ProductTextId
          Exit For
        End If
      Next
      For Each r As CALNENIX.API.ProductInfo.IProductText In Product.WebShortTextList
        If String.Equals(r.Language.Code, language) Then
          Me.WebShortTextId = r.ProductTextId
          Exit For
        End If
      Next
    End Sub

    Public Overrides Function AddShortText(ByVal Text As String) As CALNENIX.API.ProductInfo.IProductText
      Dim txt As CALNENIX.API.ProductInfo.IProductText

      ' The new text is created through the ProductInfo text collection with type "WEB_SHORT".
      ' When creation returns Nothing, the id is left as it is and Nothing is returned.
      Dim textList As CALNENIX.API.ProductInfo.IProductTextList = CType(GetCollection(NamespaceEnum.ProductInfo, "ProductTextList"), CALNENIX.API.ProductInfo.IProductTextList)
      txt = textList.CreateText(Text, "WEB_SHORT", 0)
      If Not txt Is Nothing Then
        Me.WebShortTextId = txt.ProductTextId
        ' Marks the WebShortText child as unfilled so its next access loads the text just created.
        Me.ResetIsFilledForChildObject("WebShortText")
      End If
      Return txt
    End Function

    Public Overrides Function AddLongText(ByVal Text As String) As CALNENIX.API.ProductInfo.IProductText
      Dim txt As CALNENIX.API.ProductInfo.IProductText
      ' Works like AddShortText, with type "WEB_LONG" and the WebLongText child.
      Dim textList As CALNENIX.API.ProductInfo.IProductTextList = CType(GetCollection(NamespaceEnum.ProductInfo, "ProductTextList"), CALNENIX.API.ProductInfo.IProductTextList)
      txt = textList.CreateText(Text, "WEB_LONG", 0)
      If Not txt Is Nothing Then
        Me.WebLongTextId = txt.ProductTextId
        Me.ResetIsFilledForChildObject("WebLongText")
      End If
      Return txt
    End Function

    Private Sub SetImageDimensions()
      ' Fallback sizes are 50 by 50 for small and 250 by 250 for large, used when no application
      ' code supplies both options.
      Me._SmallImageWidth = 50
      Me._SmallImageHeight = 50
      Me._LargeImageWidth = 250
      Me._LargeImageHeight = 250

      Dim appCode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("APP", "PROD_IMAGE_SIZE", "SMALL")

      If Not appCode Is Nothing Then
        ' Option1 is the width and Option2 the height, and both must be non-empty. Example: "120"
        ' and "80" give a small image 120 wide and 80 high. Convert.ToInt16 throws on non-numeric
        ' text or on values outside the Int16 range.
        If Not String.IsNullOrEmpty(appCode.Option2) AndAlso Not String.IsNullOrEmpty(appCode.Option1) Then
          Me._SmallImageWidth = Convert.ToInt16(appCode.Option1)
          Me._SmallImageHeight = Convert.ToInt16(appCode.Option2)
        End If
      End If

      appCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("APP", "PROD_IMAGE_SIZE", "LARGE")
      If Not appCode Is Nothing Then
        If Not String.IsNullOrEmpty(appCode.Option2) AndAlso Not String.IsNullOrEmpty(appCode.Option1) Then
          Me._LargeImageWidth = Convert.ToInt16(appCode.Option1)
          Me._LargeImageHeight = Convert.ToInt16(appCode.Option2)
        End If
      End If
    End Sub

    ''' <summary>
    ''' Filled by SetImageDimensions just before each resize in SetProductImage.
    ''' </summary>
    Dim _SmallImageWidth As Int16
    Dim _SmallImageHeight As Int16
    Dim _LargeImageWidth As Int16
    Dim _LargeImageHeight As Int16


    Private Sub ClearImageNameValue(ByVal ImageType As ProductImageType)
      ' Unlocks, blanks and relocks both file names for the chosen image, then blanks its alt text
      ' and locks it, matching the OnFillComplete rule that alt text needs a large file name.
      ' Other enum values change nothing.
      Select Case ImageType
        Case ProductImageType.DefaultProductImageType
          Me.ReadOnly("LargeImageFileName") = False
          Me.ReadOnly("SmallImageFileName") = False
          Me.LargeImageFileName = ""
          Me.SmallImageFileName = ""
          Me.ReadOnly("LargeImageFileName") = True
          Me.ReadOnly("SmallImageFileName") = True
          Me.DefaultImageAltText = ""
          Me.ReadOnly("DefaultImageAltText") = True
        Case ProductImageType.Alternate1ProductImageType
          Me.ReadOnly("Alt1LargeImageFileName") = False
          Me.ReadOnly("Alt1SmallImageFileName") = False
          Me.Alt1LargeImageFileName = ""
          Me.Alt1SmallImageFileName = ""
          Me.ReadOnly("Alt1LargeImageFileName") = True
          Me.ReadOnly("Alt1SmallImageFileName") = True
          Me.Alt1ImageAltText = ""
          Me.ReadOnly("Alt1ImageAltText") = True
        Case ProductImageType.Alternate2ProductImageType
          Me.ReadOnly("Alt2LargeImageFileName") = False
          Me.ReadOnly("Alt2SmallImageFileName") = False
          Me.Alt2LargeImageFileName = ""
          Me.Alt2SmallImageFileName = ""
          Me.ReadOnly("Alt2LargeImageFileName") = True
          Me.ReadOnly("Alt2SmallImageFileName") = True
          Me.Alt2ImageAltText = ""
          Me.ReadOnly("Alt2ImageAltText") = True
      End Select
    End Sub

    Public Overrides Function ClearProductImage(ByVal ImageType As ProductImageType) As Boolean
      Select Case ImageType
        Case ProductImageType.DefaultProductImageType
          ' Array.Clear throws ArgumentNullException when the image has no bytes, so bytes must be
          ' present before clearing. Array.Resize on a property argument writes the empty array
          ' back through the setter, which stamps the generated file name again, so
          ' ClearImageNameValue must run after these lines to blank it.
          Array.Clear(Me.DefaultLargeImageBytes, 0, Me.DefaultLargeImageBytes.Length)
          Array.Resize(Me.DefaultLargeImageBytes, 0)
          Array.Clear(Me.DefaultSmallImageBytes, 0, Me.DefaultSmallImageBytes.Length)
          Array.Resize(Me.DefaultSmallImageBytes, 0)
        Case ProductImageType.Alternate1ProductImageType
          Array.Clear(Me.Alt1LargeImageBytes, 0, Me.Alt1LargeImageBytes.Length)
          Array.Resize(Me.Alt1LargeImageBytes, 0)
          Array.Clear(Me.Alt1SmallImageBytes, 0, Me.Alt1SmallImageBytes.Length)
          Array.Resize(Me.Alt1SmallImageBytes, 0)
        Case ProductImageType.Alternate2ProductImageType
          Array.Clear(Me.Alt2LargeImageBytes, 0, Me.Alt2LargeImageBytes.Length)
          Array.Resize(Me.Alt2LargeImageBytes, 0)
          Array.Clear(Me.Alt2SmallImageBytes, 0, Me.Alt2SmallImageBytes.Length)
          Array.Resize(Me.Alt2SmallImageBytes, 0)
      End Select
      ClearImageNameValue(ImageType)
      ' Returns False for every image type.
      Return False
    End Function


    Public Overrides Function SetProductImage(ByVal ImagePath As String, ByVal ImageType As ProductImageType) As Boolean
      Dim fileBytes As Byte()

      Dim largeBytes As Byte()
      Dim smallBytes As Byte()
      Try
        ' A null or empty path does nothing, and the method still returns True.
        If Not String.IsNullOrEmpty(ImagePath) Then

          ' Read the file and convert it to Byte Array
          Dim fileStream As New IO.FileStream(ImagePath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          ' ReDim with an upper bound of Length - 1 gives an array of exactly Length bytes, and
          ' the whole file is requested in a single Read.
          ReDim fileBytes(CType(fileStream.Length, Long) - 1)
          fileStream.Read(fileBytes, 0, CInt(fileStream.Length))
          fileStream.Close()

          ' Sizes are read from the application codes on every call, so a configuration change
          ' applies to the next image that is set.
          Me.SetImageDimensions()

          'Resizing the image to large size and small size defined in appcode table
          largeBytes = [Global].ResizeImage(fileBytes, Me._LargeImageHeight, Me._LargeImageWidth)
          smallBytes = [Global].ResizeImage(fileBytes, Me._SmallImageHeight, Me._SmallImageWidth)

          Select Case ImageType
            Case ProductImageType.DefaultProductImageType
              ' Assigning through the byte properties stamps the generated file names, so the alt
              ' text for this image becomes editable right after.
              Me.DefaultLargeImageBytes = largeBytes
              Me.DefaultSmallImageBytes = smallBytes
              Me.ReadOnly("DefaultImageAltText") = If(Me.LargeImageFileName.Length > 0, False, True)
            Case ProductImageType.Alternate1ProductImageType
              Me.Alt1LargeImageBytes = largeBytes
              Me.Alt1SmallImageBytes = smallBytes
              Me.ReadOnly("Alt1ImageAltText") = If(Me.Alt1LargeImageFileName.Length > 0, False, True)
            Case ProductImageType.Alternate2ProductImageType
              Me.Alt2LargeImageBytes = largeBytes
              Me.Alt2SmallImageBytes = smallBytes
              Me.ReadOnly("Alt2ImageAltText") = If(Me.Alt2LargeImageFileName.Length > 0, False, True)
          End Select
        End If
      Catch ex As Exception
        ' Any failure, including a missing file, is thrown again to the caller.
        Throw ex
      End Try
      Return True
    End Function

    ''' <summary>
    ''' Builds the same names as the byte setters, for example product 1234, Alt1, small gives
    ''' "1234.Alt1.S.png"; an enum value not listed simply drops its segment.
    ''' </summary>
    Private Function GetImageName(ByVal ProductId As Long, ByVal ImageType As ProductImageType, ByVal ImageSize As ProductImageSize) As String
      Dim sb As New StringBuilder
      sb.AppendFormat("{0}.", ProductId.ToString())

      Select Case ImageType
        Case Enumerations.ProductImageType.DefaultProductImageType
          sb.AppendFormat("{0}.", "Def")
        Case Enumerations.ProductImageType.Alternate1ProductImageType
          sb.AppendFormat("{0}.", "Alt1")
        Case Enumerations.ProductImageType.Alternate2ProductImageType
          sb.AppendFormat("{0}.", "Alt2")
      End Select

      Select Case ImageSize
        Case Enumerations.ProductImageSize.LargeProductImageSize
          sb.AppendFormat("{0}.", "L")
        Case Enumerations.ProductImageSize.SmallProductImageSize
          sb.AppendFormat("{0}.", "S")
      End Select

      sb.Append("png")
      Return sb.ToString()
    End Function

  End Class
End Namespace
