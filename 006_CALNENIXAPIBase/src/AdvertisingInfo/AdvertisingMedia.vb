Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.MailingInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Base.CustomerInfo

Namespace AdvertisingInfo
'-------------------------------------------------------------------------------
<Serializable()> _
Public Class AdvertisingMedia
  Inherits CALNENIX.API.Generated.AdvertisingInfo.AdvertisingMedia

#Region " Member Variables "

  '''' Boundary Dates 
  Private _CycleBeginDate As Date = Date.MinValue
  Private _CycleEndDate As Date = Date.MinValue

  ''''   UNDER DEVELOPMENT for ISSUE BASED
  Private _IssueDate As Date = Date.MinValue
  '''' Issue Date

  Private _SupplementSeq As Long = 0

  ''''   Analysis Type 
  Private _AnalysisType As String = String.Empty

  ''''   Advertising Media Purchase Order 
  Private _oAdvertisingMediaPurchaseAnalysis As IPurchaseAnalysis = Nothing

  ''''   Advertising Products of Advertising Media 
  Private _oAdvertisingProducts As IProducts

  ''''   Calculated Ad Pages 
  Private _CalculatedClassifiedAdPages As Decimal
  Private _CalculatedDisplayAdPages As Decimal

#End Region

#Region "Constructors"
  ''' <summary>
  ''' BaseAdvertisingMedia constructor
  ''' </summary>
  ''' <param name="info"></param>
  ''' <param name="context"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' BaseAdvertisingMedia constructor
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' BaseAdvertisingMedia constructor
  ''' </summary>
  ''' <param name="Container"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  ''' <summary>
  ''' BaseAdvertisingMedia constructor
  ''' </summary>
  ''' <param name="Container"></param>
  ''' <param name="Row"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' BaseAdvertisingMedia constructor
  ''' </summary>
  ''' <param name="Schema"></param>
  ''' <remarks></remarks>
  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region "Public Functions"

  ''' <summary>
   ''' Calculate Classified Ad Pages based upon the Collection of Advertising amount by Issue-Supplement.
   ''' </summary>
   ''' <value>Decimal</value>
   ''' <returns></returns>
   ''' <remarks>
   ''' Date: June 18, 2012
   ''' </remarks>
  Public Overrides ReadOnly Property CalculatedClassifiedAdPages() As Decimal
    Get
      '' Initialize Calculated Page and CIRC 
      _CalculatedClassifiedAdPages = Decimal.Zero
      '' Set Calculated Page and CIRC based upon the amount of Issue-Supplement
      Dim loIssueSupplementView As IAdvMediaAdvertisingPagesView
      ' An empty view list gives zero.
      For Each loIssueSupplementView In AdvMediaAdPagesViewList
        _CalculatedClassifiedAdPages += loIssueSupplementView.ClassifiedAdPages
      Next
      ' The sum is rounded once at the end, halves to even: 1.125 + 2.000 gives 3.12.
      Return Decimal.Round(_CalculatedClassifiedAdPages, 2)
    End Get
  End Property

  ''' <summary>
   ''' Calculate Display Ad Pages based upon the Collection of Advertising amount by Issue-Supplement
   ''' </summary>
   ''' <value>Decimal</value>
   ''' <returns></returns>
   ''' <remarks>
   ''' Date: June 18, 2012
   ''' </remarks>
  Public Overrides ReadOnly Property CalculatedDisplayAdPages() As Decimal
    Get
      '' Initialize Calculated Page and CIRC 
      _CalculatedDisplayAdPages = Decimal.Zero
      '' Set Calculated Page and CIRC based upon the amount of Issue-Supplement
      Dim loIssueSupplementView As IAdvMediaAdvertisingPagesView
      For Each loIssueSupplementView In AdvMediaAdPagesViewList
        _CalculatedDisplayAdPages += loIssueSupplementView.DisplayAdPages
      Next
      Return Decimal.Round(_CalculatedDisplayAdPages, 2)
    End Get
  End Property

  ''' <summary>
   ''' Calculate Advertising Pages based on Classified Ad Pages and Display Ad Pages
   ''' </summary>
   ''' <value>Decimal</value>
   ''' <returns></returns>
   ''' <remarks>
   ''' Date: April 29, 2011
   ''' </remarks>
  Public Overrides ReadOnly Property CalculatedAdvertisingPages() As Decimal
    Get
      ' Each part is already rounded to two places, so the total is the sum of rounded values.
      Return CalculatedClassifiedAdPages + CalculatedDisplayAdPages
    End Get
  End Property

  ''' <summary>
   ''' Calculate Advertising Percent based on Advertising Pages and Pages
   ''' </summary>
   ''' <value>Decimal</value>
   ''' <returns></returns>
   ''' <remarks>
   ''' Date: May 30, 2008
   ''' </remarks>
  Public Overrides ReadOnly Property CalculatedAdvertisingPercent() As Decimal
    Get
      ' When Pages is zero or negative, the property returns the default 0.
      If Pages > 0 Then
        ' For example, 12.5 advertising pages out of 50 pages gives 25.00.
        Return Decimal.Round(CalculatedAdvertisingPages * 100 / Pages, 2)
      End If
    End Get
  End Property

  ''' <summary>
   ''' Calculate AdvertisingPercent based on AdvertisingPages and Pages
   ''' </summary>
   ''' <value>Decimal</value>
   ''' <returns></returns>
   ''' <remarks>
   ''' Date: March 9, 2007
   ''' </remarks>
  Public Overrides ReadOnly Property AdvertisingPercent() As Decimal
    Get
      If Pages > 0 Then
        ' The division yields a Double before rounding: 7 of 30 pages gives 23.33.
        Return CDec(Math.Round(AdvertisingPages * 100 / Pages, 2))
      End If
    End Get
  End Property

  ''' <summary>
   ''' Sets the Classified Ad Pages and recalculates the Advertising Pages
   ''' </summary>
   ''' <value>Integer</value>
   ''' <remarks>
   ''' </remarks>
  Public Overrides Property AdvertisingClassifiedAdPages() As Integer
    Set(ByVal Value As Integer)
      MyBase.AdvertisingClassifiedAdPages = Value
      ' Advertising pages are recalculated as classified plus display, and the percent is
      ' re-notified since it divides by them.
      AdvertisingPages = AdvertisingClassifiedAdPages + AdvertisingDisplayAdPages
      NotifyPropertyChanged("AdvertisingPercent")
    End Set
    Get
      Return MyBase.AdvertisingClassifiedAdPages
    End Get
  End Property

  ''' <summary>
  ''' Sets the Pages and notifies the dependent percentages
  ''' </summary>
  ''' <value>Integer</value>
  ''' <remarks>
  ''' Date: March 9, 2007
  ''' </remarks>
  Public Overrides Property Pages() As Integer
    Set(ByVal Value As Integer)
      MyBase.Pages = Value
      ' Both percentages divide by Pages, so both are re-notified.
      NotifyPropertyChanged("AdvertisingPercent")
      NotifyPropertyChanged("CalculatedAdvertisingPercent")
    End Set
    Get
      Return MyBase.Pages
    End Get
  End Property

#Region "Properties"

  ''' <summary>
  ''' Gets/Sets the LinkedProductId of Advertising Media
  ''' </summary>
  ''' <value>Long</value>
  ''' <returns>Long</returns>
  ''' <remarks>
  ''' Date: Feb 05, 2008
  ''' </remarks>
  Public Overrides Property LinkedProductId As Long
    Get
      Return MyBase.LinkedProductId
    End Get
    Set(ByVal value As Long)
      Dim lngOriginalValue As Long = MyBase.LinkedProductId

      MyBase.LinkedProductId = value

      ' Zero is stored as null, so an unset link and an explicit zero look the same to the data
      ' layer.
      If MyBase.LinkedProductId = 0 Then
        SetNull("LinkedProductId")
      End If

      '' If Linked Product Id is not valid then Raise "Invalid Product ID" Issue
      InvalidLinkedProductIssue.Assert(MyBase.LinkedProductId > 0 AndAlso Not IsLinkedProductValid(), Me)

      '' If Order exists for the Advertising Media of the trying to change Linked Product Id then Raise "Open Orders Exists" Issue
      OrdersExistForLinkedProductIssue.Assert(Me.[ReadOnly]("LinkedProductId"), Me)

      ' Linked product fields and media type are defaulted only on a real change, so re-assigning
      ' the same id keeps any values edited since.
      If lngOriginalValue <> MyBase.LinkedProductId Then
        '' Set LinkedProduct values
        DefaultOtherProductInfo()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Gets/Sets the MediaTypeCode
  ''' If value of Media Type Code is Term Based then set "Internet Media" flag = true & Invoice Rule "TERM_START_DATE"
  ''' If value of Media Type Code is Standalone Ad then set "Internet Media" flag = false & Invoice Rule "ORDER_DATE"
  ''' If value of Media Type Code is Issue Based then set "Internet Media" flag = false & Invoice Rule "FULFILL_DATE"
  ''' If value of Media Type Code is Meeting/Exhibition Based then set "Internet Media" flag = false & Invoice Rule "ORDER_DATE"
  ''' If value of Media Type Code is Product Based Based then set "Internet Media" flag = false & Invoice Rule "AVAILABLE_DATE"
  ''' </summary>
  ''' <value>ICode</value>
  ''' <returns>ICode</returns>
  ''' <remarks>
  ''' Date:  July 09 2009
  ''' </remarks>
  Public Overrides Property MediaTypeCode As ICode
    Get
      Return MyBase.MediaTypeCode
    End Get
    Set(ByVal value As ICode)
      MyBase.MediaTypeCode = value
      ' Any code not listed leaves the invoice rule and internet flag as they were.
      Select Case MediaTypeCodeString
        Case "TERM_BASED"
          ' Assigning through the property runs the invoice rule setter, which also clears
          ' AvailableToInvoiceDate and recomputes required fields.
          InvoiceRuleCode = InvoiceRuleCode.List("TERM_START_DATE").ToCodeObject
          ' The flag is unlocked before it is set; SetReadOnlyFields below leaves it writable only
          ' for "TERM_BASED".
          Me.[ReadOnly]("InternetMediaFlag") = False
          InternetMediaFlag = True
        Case "STANDALONE_ADV"
          InvoiceRuleCode = InvoiceRuleCode.List("ORDER_DATE").ToCodeObject
          InternetMediaFlag = False
        Case "ISSUE_BASED"
          InvoiceRuleCode = InvoiceRuleCode.List("FULFILL_DATE").ToCodeObject
          InternetMediaFlag = False
        Case "MEETING_BASED", "EXHIBITION_BASED"
          InvoiceRuleCode = InvoiceRuleCode.List("ORDER_DATE").ToCodeObject
          InternetMediaFlag = False
        Case "PRODUCT_BASED"
          InvoiceRuleCode = InvoiceRuleCode.List("AVAILABLE_DATE").ToCodeObject
          InternetMediaFlag = False
      End Select

      SetRequiredFields()
      ' Issue and term based media lock the page counts and material due dates.
      SetReadOnlyFields(StringInArr(MediaTypeCodeString, "ISSUE_BASED", "TERM_BASED"))
    End Set
  End Property

  ''' <summary>  
  ''' If Invoice_Rule_Code is changed then set available_to_invoice_date = null  
  ''' </summary>
  ''' <value></value>
  '''<remarks>  
  ''' Date: July 09, 2009  
  ''' </remarks>  
  Public Overrides Property InvoiceRuleCode As ICode
    Get
      Return MyBase.InvoiceRuleCode
    End Get
    Set(ByVal value As ICode)
      MyBase.InvoiceRuleCode = value
      ' The date is cleared on every assignment, even when the rule is unchanged.
      AvailableToInvoiceDate = Nothing
      ' Only the "CUSTOM" rule leaves the date editable.
      Me.[ReadOnly]("AvailableToInvoiceDate") = Not StringsEqual(InvoiceRuleCodeString, "CUSTOM")

      '' Set the Required fields based on the Issue-Supplements as per Rules 
      SetRequiredFields()
    End Set
  End Property

  ''' <summary>  
  ''' If RequiresContractFlag is changed then to false and our AutoAddToNewContractFlag is checked,
  ''' AutoAddToNewContractFlag is automatically unchecked 
  ''' </summary>
  ''' <value></value>
  ''' <remarks></remarks>
  ''' <history>
  ''' Date:  Dec. 14, 2010
  ''' </history>
  Public Overrides Property RequiresContractFlag As Boolean
    Get
      Return MyBase.RequiresContractFlag
    End Get
    Set(ByVal value As Boolean)
      MyBase.RequiresContractFlag = value

      ''   validate changing RequiresContractFlag value 
      CheckRequiresContractFlag()

      If Not MyBase.RequiresContractFlag Then
        If MyBase.AutoAddToNewContractFlag = True Then
          AutoAddToNewContractFlag = False
        End If
      End If

      ' Auto-add can only be edited while a contract is required; turning the requirement off also
      ' clears it.
      Me.[ReadOnly]("AutoAddToNewContractFlag") = Not (MyBase.RequiresContractFlag)
    End Set

  End Property

  ''' <summary>
  ''' Sets the LinkedProduct values if Media Code is present in the List of Linked Products
  ''' </summary>
  ''' <value>String</value>
  ''' <returns>String</returns>
  ''' <remarks>
  ''' Date:    April 29, 2010
  ''' </remarks>
  Public Overrides Property MediaCode As String
    Get
      Return MyBase.MediaCode
    End Get
    Set(ByVal value As String)
      MyBase.MediaCode = value

      '''' Gets the LinkedProduct values if Media Code is present in the List of Linked Products
      SetLinkedProduct()
    End Set
  End Property

#End Region


#Region "Private readonly properties"

  ''' <summary>
  ''' Is Object delete validation. Reject deletion if IsDepedencyExisting condition is satisfied.
  '''    1. Reject if object is new (is not saved into database yet) 
  '''    2. Reject if IsDepedencyExisting condition is satisfied.
  ''' 
  '''  Rejected deletion is happened in the following case:
  '''    1. Media having same Organization ID, Organization Unit ID, Subystem (as "ADV"), Parent Product having same value as this media's Media Code  value
  ''' </summary>
  ''' <value>Boolean</value>
  ''' <returns>Boolean</returns>
  ''' <remarks>
  ''' Date: Feb 11, 2008
  ''' </remarks>
  Public Overrides ReadOnly Property CanDelete As Boolean
    Get
      ' New media skip the database lookup because of the short-circuit.
      Dim boolCannotDelete As Boolean = (Not (IsNewObjectFlag) AndAlso IsDepedencyExisting)
      Dim boolCanDelete As Boolean = (MyBase.CanDelete AndAlso Not (boolCannotDelete))

      '' When Delete is rejected then Raise "Media has associated Products so cannot be deleted" Issue
      CannotDeleteIssue.Assert(boolCannotDelete, Me)

      Return boolCanDelete
    End Get
  End Property

  ''' <summary>
  ''' Gets the Advertising Media Purchase Analysis Information
  ''' </summary>
  ''' <value>PurchaseAnalysis</value>
  ''' <returns>PurchaseAnalysis</returns>
  ''' <remarks>
  ''' Date: Feb 11, 2008
  ''' </remarks>
  Public Overrides ReadOnly Property AdvertisingMediaPurchaseAnalysis() As IPurchaseAnalysis
    Get
      ' The analysis is cached; an unrecognised type leaves it Nothing and it is rebuilt on each
      ' read.
      If _oAdvertisingMediaPurchaseAnalysis Is Nothing Then
        'fix for the velocity defect #329370
        If StringsEqual(_AnalysisType.ToLower, "NONISSUEANDTERMBASEDMEDIA".ToLower) Then
          _oAdvertisingMediaPurchaseAnalysis = New PurchaseAnalysis(MediaCode)
        ElseIf StringsEqual(_AnalysisType.ToLower, "ISSUEBASEDMEDIA".ToLower) Then
          _oAdvertisingMediaPurchaseAnalysis = New PurchaseAnalysis(MediaCode, _IssueDate, _SupplementSeq)
        ElseIf StringsEqual(_AnalysisType.ToLower, "TERMBASEDMEDIA".ToLower) Then
          _oAdvertisingMediaPurchaseAnalysis = New PurchaseAnalysis(MediaCode, _CycleBeginDate, _CycleEndDate)
        End If
      End If
      Return _oAdvertisingMediaPurchaseAnalysis
    End Get
  End Property

  ''' <summary>
  ''' Gets Advertising Products of Advertising Media 
  ''' </summary>
  ''' <value></value>
  ''' <returns>IProducts</returns>
  ''' <remarks>
  ''' Date:   August 7, 2009
  ''' </remarks>
  Public Overrides ReadOnly Property AdvertisingProducts() As IProducts
    Get
      ' The lazily loaded list uses no filters, so it holds every "ADV" product of the media.
      If _oAdvertisingProducts Is Nothing Then
        GetAdevertisingProducts(False, False, False)
      End If
      Return _oAdvertisingProducts
    End Get
  End Property

#End Region

#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Validate AdvertisingMedia
  ''' </summary>
  ''' <remarks>
  ''' Date: Feb 05, 2008
  ''' </remarks>
  Public Overrides Sub Validate()
    MyBase.Validate()

    ''   check and decide about discontinuing related products 
    CheckAndDiscontinueADVProducts()

    '' Validate the Media Type Code 
    ValidateMediaTypeCode()

    '' Validate the Invoice Rule Code 
    ValidateInvoiceRuleCode()

    ' The publisher customer is checked only when an id is given.
    If PublisherMasterCustomerId.Length > 0 Then
      CustomerValidator.Assert(Me, "PublisherMasterCustomerId", "PublisherSubCustomerId", "", "", True)
    End If

  End Sub

  ''' <summary>
   ''' Set Required fields based upon the Media Type Code and Invoice Rule Code
   ''' </summary>
   ''' <remarks>
   ''' Date: May 23, 2008
   ''' </remarks>
  Public Overrides Sub OnFillComplete()
    MyBase.OnFillComplete()

    ' Required and read-only states are not stored, so they are rebuilt after every fill.
    SetRequiredFields()

    SetLinkedProductReadOnlyFields(True)

    SetReadOnlyFields(StringInArr(MediaTypeCodeString, "ISSUE_BASED", "TERM_BASED"))

    'linkedproductid field raise error in VELO B566, firstly set its readonly property true in onfillComplete event
    Me.[ReadOnly]("LinkedProductId") = DoesADVOrderExistsForMedia()
  End Sub

  ''' <summary>
  ''' Insert an empty AdvertisingMedia Instance into the Database.
  ''' </summary>
  ''' <remarks>
  ''' Date: May 19, 2008
  ''' </remarks>
  Protected Overrides Sub BuildRow()
    MyBase.BuildRow()

    'set readonly property of next latter fields to prevent the red X from appearing on the new InvalidPropertyValueIssue
    'at the first save return after being generated by validate
    SetLinkedProductReadOnlyFields(True)
    Me.[ReadOnly]("AvailableToInvoiceDate") = Not StringsEqual(InvoiceRuleCodeString, "CUSTOM")

    ' The media type setter also sets the "ORDER_DATE" invoice rule and clears the internet flag.
    MediaTypeCode = MediaTypeCode.List("STANDALONE_ADV").ToCodeObject
    InvoiceRuleCode = InvoiceRuleCode.List("ORDER_DATE").ToCodeObject
  End Sub

  Public Overrides Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(ByVal Type As String)
    InitializePurchaseAnalysisRelatedFields()
    _AnalysisType = Type
  End Sub

  ''' <summary>
  ''' Parameter order here is end date first, then begin date, unlike the cycle order used for the
  ''' analysis itself; swapping arguments at a call site silently builds the wrong range.
  ''' </summary>
  Public Overrides Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(ByVal CycleEndDate As Date, ByVal CycleBeginDate As Date, ByVal Type As String)
    InitializePurchaseAnalysisRelatedFields()
    _CycleBeginDate = CycleBeginDate
    _CycleEndDate = CycleEndDate
    _AnalysisType = Type
  End Sub

  Public Overrides Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(ByVal IssueDate As Date, ByVal SupplementSeq As Long, ByVal Type As String)
    InitializePurchaseAnalysisRelatedFields()
    _IssueDate = IssueDate
    _SupplementSeq = SupplementSeq
    _AnalysisType = Type
  End Sub

#Region "Advertising Products"
  ''' <summary>
  ''' Get All Active/Valid Advertising Products of Advertising Media
  ''' </summary>
  ''' <param name="boolActive"></param>
  ''' <param name="boolValid"></param>
  ''' <param name="boolExpired"></param>
  ''' <remarks></remarks>
  Public Overrides Sub GetAdevertisingProducts(ByVal boolActive As Boolean, ByVal boolValid As Boolean, ByVal boolExpired As Boolean)
    Dim blnExclude As Boolean = False

    '' Add all products
    _oAdvertisingProducts = GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products")

    '' Add product if it meets the criteria which is set as function parameter 
    For Each loProduct As IProduct In AdvertisingProductsInfo
      blnExclude = False
      With loProduct

        ' Products outside the "ADV" subsystem are never added, whatever the filters.
        If StringsEqual(.SubsystemString.ToLower(), "adv") Then ''SIC: we only support advertising products in the advertising grid
          ' The exclusion was just reset, so this excludes exactly when the active filter is on
          ' and the status is not "a".
          blnExclude = (Not blnExclude) AndAlso boolActive AndAlso Not StringsEqual(.ProductStatusCodeString.ToLower(), "a")
          If (Not blnExclude) AndAlso boolValid AndAlso Not (.ValidFlag) Then blnExclude = True

          If (Not blnExclude) Then
            ' Products with no expiration date always pass the expiry filter; one expiring today
            ' is kept.
            If (boolExpired AndAlso Not (.ExpirationDate = Nothing)) Then
              If (.ExpirationDate < App.ServerDateTime.Date) Then blnExclude = True
            End If
          End If
          If Not blnExclude Then
            _oAdvertisingProducts.Add(loProduct)
          End If
        End If

      End With
    Next
  End Sub

#End Region

#End Region

#Region "Private Functions"
  ''' <summary>
   ''' Method to return true if dependency exists
  ''' </summary>
  ''' <value>Boolean</value>
  ''' <returns>Boolean</returns>
  ''' <remarks>
  ''' Date: Feb 20, 2008
  ''' </remarks>
  Private ReadOnly Property IsDepedencyExisting() As Boolean
    Get
      Dim boolIsDepedencyExisting As Boolean = False
      Dim hshWhereConditions As Hashtable = New Hashtable()
      hshWhereConditions.Add("ORG_ID", OrganizationId)
      hshWhereConditions.Add("ORG_UNIT_ID", OrganizationUnitId)
      hshWhereConditions.Add("SUBSYSTEM", "ADV")
      hshWhereConditions.Add("PARENT_PRODUCT", MediaCode)
      boolIsDepedencyExisting = AdvertisingCommon.IsRecordExist("PRODUCT", hshWhereConditions, Nothing)

      Return boolIsDepedencyExisting
    End Get

  End Property

  ''' <summary>
  ''' Sets readonly fields according to other fields' values
  ''' </summary>
  ''' <remarks>
  ''' Date:   May 16, 2008
  ''' </remarks>
  Private Sub SetReadOnlyFields(ByVal boolEnable As Boolean)
    '' If Invoice Rule Code is not "CUSTOM" then set the "Available to Invoice Date" ReadOnly 
    Me.[ReadOnly]("AvailableToInvoiceDate") = Not StringsEqual(InvoiceRuleCodeString, "CUSTOM")
    Me.[ReadOnly]("AutoAddToNewContractFlag") = Not (MyBase.RequiresContractFlag)
    ' The ad space close date is locked only for issue based media.
    Me.[ReadOnly]("AdSpaceCloseDate") = StringsEqual(MediaTypeCodeString, "ISSUE_BASED")
    Me.[ReadOnly]("DigitalFileDueDate") = boolEnable
    Me.[ReadOnly]("ArtDueDate") = boolEnable
    Me.[ReadOnly]("CopyDueDate") = boolEnable
    Me.[ReadOnly]("CameraReadyDueDate") = boolEnable
    Me.[ReadOnly]("Pages") = boolEnable
    Me.[ReadOnly]("StartPage") = boolEnable
    Me.[ReadOnly]("AdvertisingPages") = boolEnable
    Me.[ReadOnly]("AdvertisingDisplayAdPages") = boolEnable
    Me.[ReadOnly]("AdvertisingClassifiedAdPages") = boolEnable
    ' The web material lead days and internet flag are editable only for term based media.
    Me.[ReadOnly]("DaysBeforeStartWebAdMaterialDue") = Not StringsEqual(MediaTypeCodeString, "TERM_BASED")
    Me.[ReadOnly]("InternetMediaFlag") = Not StringsEqual(MediaTypeCodeString, "TERM_BASED")
  End Sub

  ''' <summary>
  ''' Media Type Code should match the Linked Product validated by Subsystem
  '''  1. If Linked Product Subsystem is "Sub" then Media Type Code should be "Issue Based" & if not raise error
  '''  2. If Linked Product Subsystem is "Mtg" then Media Type Code should be "Meeting Based" & if not raise error
  '''  3. If Linked Product Subsystem is "Xbt" then Media Type Code should be "Exhibition Based" & if not raise error
  '''  4. If Linked Product Subsystem is "Inv","Ecd","Fac","Fnd","Crt","Trn","Mbr" or "Misc" then Media Type Code should be "Product Based" & if not raise error
  '''  5. If Linked Product Subsystem is "Adv" then Media Type Code should be either to "Standalone Ad" or "Term Based" & if not raise error
  '''  6. If Linked Product is blank then Media Type Code should be either to "Standalone Ad" or "Term Based" & if not raise error
  '''  7. Raise "Invalid Media Type with Linked Product Subsystem" Issue
  ''' </summary>
  ''' <remarks>
  ''' Date: May 19, 2008
  ''' </remarks>
  Private Sub ValidateMediaTypeCode()
    Dim boolValid As Boolean = False

    If String.IsNullOrEmpty(LinkedProductSubsystem) Then
      '' 6.
      boolValid = Not StringInArr(MediaTypeCodeString, "STANDALONE_ADV", "TERM_BASED")
      InvalidPropertyValueIssue.Assert(boolValid, Me, "Media Type")
    Else
      ' When a subsystem is set but no linked product is loaded, or the media type is none of
      ' those listed, the value stays False.
      If Not LinkedProductInfo Is Nothing Then
        Select Case MediaTypeCodeString
          Case "ISSUE_BASED"
            '' 1.
            boolValid = Not (LinkedProductInfo.IsSubscriptionProduct AndAlso ((LinkedProductInfo.ExpirationDate = Nothing OrElse LinkedProductInfo.ExpirationDate > App.ServerDateTime.Date)))
          Case "MEETING_BASED"
            '' 2.
            boolValid = Not (LinkedProductInfo.IsMTGProduct AndAlso ((LinkedProductInfo.ExpirationDate = Nothing OrElse LinkedProductInfo.ExpirationDate > App.ServerDateTime.Date)))
          Case "EXHIBITION_BASED"
            '' 3.
            boolValid = Not (LinkedProductInfo.IsXBTProduct AndAlso ((LinkedProductInfo.ExpirationDate = Nothing OrElse LinkedProductInfo.ExpirationDate > App.ServerDateTime.Date)))
          Case "PRODUCT_BASED"
            '' 4.
            boolValid = Not (Not StringInArr(LinkedProductSubsystem.ToUpper(), "MTG", "SUB", "XBT") AndAlso ((LinkedProductInfo.ExpirationDate = Nothing OrElse LinkedProductInfo.ExpirationDate > App.ServerDateTime.Date)))
          Case "STANDALONE_ADV", "TERM_BASED"
            '' 5.
            boolValid = True
        End Select
      End If

      InvalidPropertyValueIssue.Assert(boolValid, Me, "Linked Product")
    End If
  End Sub

  ''' <summary>
  ''' Invoice Rule Code should match the Linked Product validated by Subsystem
  '''  1. If Linked Product Subsystem is "Sub" then Invoice Rule Code should be "FULFILL_DATE/ORDER_DATE/CUSTOM" & if not raise error
  '''  2. If Linked Product Subsystem is "Mtg" then Invoice Rule Code should be "MTG_START_DATE/ORDER_DATE/CUSTOM" & if not raise error
  '''  3. If Linked Product Subsystem is "Xbt" then Invoice Rule Code should be "XBT_START_DATE/ORDER_DATE/CUSTOM" & if not raise error
  '''  4. If Linked Product Subsystem is "Inv","Ecd","Fac","Fnd","Crt","Trn","Mbr" or "Misc" then Invoice Rule Code should be "AVAILABLE_DATE/ORDER_DATE/CUSTOM" & if not raise error
  '''  5. If Linked Product is blank then Invoice Rule Code should be "TERM_START_DATE/ORDER_DATE/CUSTOM" & if not raise error
  '''  6. Raise "Invalid Invoice Rule with Linked Product Subsystem" Issue
  ''' </summary>
  ''' <remarks>
  ''' Date: May 19, 2008
  ''' </remarks>
  Private Sub ValidateInvoiceRuleCode()
    Dim boolValid As Boolean = False

    ' A subsystem outside every listed case, such as "ADV", leaves the value False; subsystem
    ' matching ignores case.
    If Not String.IsNullOrEmpty(LinkedProductSubsystem) Then
      Select Case LinkedProductSubsystem.ToUpper()
        Case "SUB"
          '' 1.
          boolValid = Not StringInArr(InvoiceRuleCodeString, "FULFILL_DATE", "ORDER_DATE", "CUSTOM")
        Case "MTG"
          '' 2.
          boolValid = Not StringInArr(InvoiceRuleCodeString, "MTG_START_DATE", "ORDER_DATE", "CUSTOM")
        Case "XBT"
          '' 3.
          boolValid = Not StringInArr(InvoiceRuleCodeString, "XBT_START_DATE", "ORDER_DATE", "CUSTOM")
        Case "INV", "ECD", "FAC", "FND", "CRT", "TRN", "MBR", "MISC"
          '' 4.
          boolValid = Not StringInArr(InvoiceRuleCodeString, "AVAILABLE_DATE", "ORDER_DATE", "CUSTOM")
      End Select
    Else
      '' 5.
      boolValid = Not StringInArr(InvoiceRuleCodeString, "TERM_START_DATE", "ORDER_DATE", "CUSTOM")
    End If
    '' 6.
    InvalidPropertyValueIssue.Assert(boolValid, Me, "Invoice Rule")
  End Sub

  ''' <summary>
  '''   Based on  RequiresContract  True/False may generate Warning Issue.
  '''If AdvertisingMedia.ObjectState = BusinessObjectState.Edited then
  '''  If AdvertisingMedia original RequiresContractFlag  = True and current value ="N" and
  '''  then one or more Advertising Products exist 
  '''  Then generate Warning Issue 
  '''End If   
  ''' </summary>
  ''' <remarks>
  ''' Date:   Dec. 16, 2010
  ''' </remarks>
  Private Sub CheckRequiresContractFlag()
    ' This is raised only for an edited media that has products, whose flag was "Y" when loaded
    ' and is now off.
    ContractFlagIssue.Assert(ObjectState = BusinessObjectState.Edited AndAlso ProductInfo.Count > 0 AndAlso RequiresContractFlag = False AndAlso GetOriginalPropertyValue("RequiresContractFlag") = "Y", _
    Me, "Requires Contract will be set to 'N' for existing advertising products.Proceed?")
    Dim loCache As Validation.IIssue = ValidationIssues(ContractFlagIssue.GetKey(Me))

    If loCache IsNot Nothing AndAlso loCache.Responses.SelectedResponse IsNot Nothing Then
      ' Ad products have their contract flag cleared only when the chosen response is Yes; any
      ' selected response then removes the cached issue.
      If loCache.Responses.SelectedResponse.Value = loCache.Responses(Validation.StandardResponseEnum.Yes).Value Then
        For Each loProd As IProduct In AdvertisingProductsInfo
          If Not loProd.AdvertisingProduct Is Nothing Then loProd.AdvertisingProduct.RequiresContractFlag = False
        Next
      End If
      ValidationIssues.Remove(loCache)
    End If


  End Sub

  ''' <summary>
  '''  Valid if all of the following condition match:
  '''    1. LinkedProductInfo is present
  '''    2. OrganizationId == LinkedProductInfo.OrganizationId
  '''    3. OrganizationUnitId == LinkedProductInfo.OrganizationUnitId
  '''    4. LinkedProductInfo.ProductStatusCodeString == ACTIVE
  '''    5. LinkedProductInfo.ValidFlag == True
  '''    6. LinkedProductInfo.SubsystemString def "ADV"
  ''' </summary>
  ''' <returns>Boolean</returns>
  ''' <remarks></remarks>
  Private Function IsLinkedProductValid() As Boolean
    If LinkedProductInfo Is Nothing OrElse
       Not StringsEqual(OrganizationId, LinkedProductInfo.OrganizationId) OrElse
       Not StringsEqual(OrganizationUnitId, LinkedProductInfo.OrganizationUnitId) OrElse
       Not StringsEqual(LinkedProductInfo.ProductStatusCodeString, "A") OrElse
       Not LinkedProductInfo.ValidFlag OrElse
       StringsEqual(LinkedProductInfo.SubsystemString, "ADV") Then
      Return False
    Else
      Return True
    End If
  End Function

  ''' <summary>
  ''' Assign the Linked Product values except for "Linked Product ID" which is already assigned by UI
  ''' and call the set method of "MediaTypeCode" for CALNENIX UI GUI
  ''' </summary>
  ''' <remarks>
  ''' Date: March 14, 2008
  ''' </remarks>
  Private Sub DefaultOtherProductInfo()
    ' The linked fields are unlocked while they are written and locked again at the end.
    SetLinkedProductReadOnlyFields(False)

    If Not LinkedProductInfo Is Nothing Then
      LinkedProductCode = LinkedProductInfo.ProductCode
      LinkedParentProduct = LinkedProductInfo.ParentProduct
      LinkedProductSubsystem = LinkedProductInfo.SubsystemString
      LinkedProductShortName = LinkedProductInfo.ShortName
    Else
      LinkedProductCode = String.Empty
      LinkedParentProduct = String.Empty
      LinkedProductSubsystem = String.Empty
      LinkedProductShortName = String.Empty
    End If

    ' The media type is unlocked so SetMediaCodeInfo can assign it; the final lock call relocks it
    ' when a subsystem is set.
    Me.[ReadOnly]("MediaTypeCode") = False

    '' Set Media code information
    SetMediaCodeInfo()

    SetLinkedProductReadOnlyFields(True)
  End Sub

  ''' <summary>
  ''' Assign "Media Type Code" value by LinkedProductSubsystem. 
  ''' Assign "Media Code" and "Description" values if "Media code" is empty
  ''' 1. If LinkedProductSubsystem = SUB then Media Type Code should be "ISSUE_BASED" 
  ''' 2. If LinkedProductSubsystem = MTG then Media Type Code should be "MEETING_BASED" 
  ''' 3. If LinkedProductSubsystem = XBT then Media Type Code should be "EXHIBITION_BASED
  ''' 4. If LinkedProductSubsystem = INV/ECD/FAC/FND/CRT/TRN/MBR/MISC then Media Type Code should be "PRODUCT_BASED" 
  ''' 5. If LinkedProductSubsystem is empty then Media Type Code should be "STANDALONE_ADV" 
  ''' 6. If Media Code is empty then assign value of LinkedProductInfo.ParentProduct to Media Code and value of LinkedProductInfo.ShortName to Description
  ''' </summary>
  ''' <remarks>
  ''' Date: March 14, 2008
  ''' </remarks>
  Private Sub SetMediaCodeInfo()
    If Not LinkedProductSubsystem Is Nothing AndAlso LinkedProductSubsystem.Length > 0 Then
      ' A subsystem outside the listed ones, such as "ADV", leaves the media type unchanged.
      Select Case LinkedProductSubsystem.ToUpper()
        Case "SUB"
          '' 1.
          MediaTypeCode = MediaTypeCode.List("ISSUE_BASED").ToCodeObject
        Case "MTG"
          '' 2.
          MediaTypeCode = MediaTypeCode.List("MEETING_BASED").ToCodeObject
        Case "XBT"
          '' 3.
          MediaTypeCode = MediaTypeCode.List("EXHIBITION_BASED").ToCodeObject
        Case "INV", "ECD", "FAC", "FND", "CRT", "TRN", "MBR", "MISC"
          '' 4.
          MediaTypeCode = MediaTypeCode.List("PRODUCT_BASED").ToCodeObject
      End Select
    Else
      '' 5.
      MediaTypeCode = MediaTypeCode.List("STANDALONE_ADV").ToCodeObject
    End If

    ' An existing media code is never overwritten.
    If String.IsNullOrEmpty(MediaCode) AndAlso Not LinkedProductInfo Is Nothing Then
      MediaCode = LinkedProductInfo.ParentProduct
      Description = LinkedProductInfo.ShortName
      '' 6.
    End If
  End Sub

  ''' <summary>
  '''   check active flag status of advertising media 
  '''   if changed from true to false then discontinue related ADV products 
  ''' </summary>
  ''' <remarks>
  ''' Date:   August 30, 2010
  ''' </remarks>
  Private Sub CheckAndDiscontinueADVProducts()
    If ObjectState = BusinessObjectState.Edited Then
      'check for ActiveFlag status 
      If ActiveFlag = False AndAlso SourceRow("Active_Flag", DataRowVersion.Original) = "Y" AndAlso AdvertisingProductsInfo.Count > 0 Then

        For Each loProduct As IProduct In AdvertisingProductsInfo
          If StringsEqual(loProduct.SubsystemString.ToUpper(), "ADV") Then
            ' Only products in the "ADV" subsystem get status "D"; others linked to the media keep
            ' their status.
            loProduct.ProductStatusCode.Code = "D"
          End If
        Next

      End If

    End If
  End Sub

  ''' <summary>
  ''' check if any orders associated with the given media code exists
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function DoesADVOrderExistsForMedia() As Boolean
    Dim oDataSet As DataSet = Nothing
    Dim oSelectReq As SimpleRequest
    Dim sbQueryBuilder As System.Text.StringBuilder = New System.Text.StringBuilder()
    oSelectReq = Nothing
    With sbQueryBuilder
      ' Only existence matters, so at most one row is fetched.
      .Append(" Select top 1 order_date from order_detail where parent_product = '")
      ' Single quotes are doubled for the SQL literal, so a code such as O'Neil becomes 'O''Neil';
      ' Nothing is treated as an empty code.
      .Append(If(MediaCode, String.Empty).Replace("'", "''"))
      .Append("' and subsystem='ADV'")
    End With

    oSelectReq = New SimpleRequest("OrderCount", sbQueryBuilder.ToString(), Nothing)
    oDataSet = ReturnDataTableQuery(oSelectReq)

    If Not oDataSet Is Nothing Then
      If oDataSet.Tables.Count > 0 Then
        If oDataSet.Tables(0).Rows.Count > 0 Then
          Return True
        End If
      End If
    End If

    Return False
  End Function

  ''' <summary>
  ''' Method that takes SimpleRequest builds a RequestSet and a dataset
  ''' </summary>
  ''' <param name="pSelectRequest">SimpleRequest object to execute</param>
  ''' <returns>Dataset</returns>
  ''' <remarks></remarks>
  Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
    Dim oSet As RequestSet = Nothing
    Dim oResults As IResultSet = Nothing
    Dim oData As DataSet = Nothing

    Try
      oSet = New RequestSet()
      oResults = App.GetData(pSelectRequest)
      ' Errors from the data request propagate to the caller.
      oData = oResults.Unpack()
    Catch ex As Exception
      Throw ex
    Finally
      If Not oSet Is Nothing Then
        oSet.Clear()
        oSet = Nothing
      End If
    End Try

    Return oData
  End Function

  ''' <summary>
   ''' Set the required property of AdvertisingMedia BO Fields 
  ''' </summary>
  ''' <remarks>
  ''' Date: May 07, 2008
  ''' Set the Required fields based on the Issue Based 
  ''' </remarks>
  Private Sub SetRequiredFields()
    ' A linked product is required for issue based media and for rules that invoice from the
    ' product's own dates.
    Me.Required("LinkedProductId") = StringsEqual(MediaTypeCodeString, "ISSUE_BASED") OrElse StringInArr(InvoiceRuleCodeString, "MTG_START_DATE", "XBT_START_DATE", "AVAILABLE_DATE")
  End Sub

  ''' <summary>
  ''' Set the LinkedProduct Related properties readonly or not
  ''' </summary>
  ''' <param name="boolReadOnly"></param>
  ''' <remarks></remarks>
  Private Sub SetLinkedProductReadOnlyFields(ByVal boolReadOnly As Boolean)
    Me.[ReadOnly]("LinkedProductCode") = boolReadOnly
    Me.[ReadOnly]("LinkedParentProduct") = boolReadOnly
    Me.[ReadOnly]("LinkedProductSubsystem") = boolReadOnly
    Me.[ReadOnly]("LinkedProductShortName") = boolReadOnly
    ' The media type lock follows the subsystem, not the parameter: a linked subsystem fixes the
    ' type.
    Me.[ReadOnly]("MediaTypeCode") = LinkedProductSubsystem.Length > 0
  End Sub 

  ''' <summary>
  ''' The method used to create the LinkedProduct Readonly Fields
  ''' </summary>
  ''' <remarks>
  ''' Date:   May 01, 2008
  ''' </remarks>
  Private Sub SetLinkedProduct()
    ' Nothing is linked when product info is not loaded.
    If Not ProductInfo Is Nothing Then
      Dim loParentProduct As IProduct
      Dim loPrimaryProductBO As IBusinessObject
      Dim lhshWhereConditions As Specialized.ListDictionary = New Specialized.ListDictionary()

      ' Products are filtered on both ParentProduct and ProductCode equal to the media code.
      lhshWhereConditions.Add("ParentProduct", MyBase.MediaCode)
      lhshWhereConditions.Add("ProductCode", MyBase.MediaCode)

      Dim loPrimaryProducts() As IBusinessObject = ProductInfo.FindAll(lhshWhereConditions)

      If Not loPrimaryProducts Is Nothing AndAlso loPrimaryProducts.Length > 0 Then
        For Each loPrimaryProductBO In loPrimaryProducts
          loParentProduct = CType(loPrimaryProductBO, IProduct)

          ' Every match in these subsystems overwrites the id, so the last one in the result wins.
          If StringInArr(loParentProduct.SubsystemString.ToUpper(), "SUB", "MTG", "XBT", "INV") Then
            Me.LinkedProductId = loParentProduct.ProductId
          End If
        Next
      End If
    End If

  End Sub

  ''' <summary>
  ''' Initialize the Variables those are used to create the field values of PurchaseAnalysis
  ''' </summary>
  ''' <remarks>
  ''' Date: Nov 24, 2008
  ''' </remarks>
  Private Sub InitializePurchaseAnalysisRelatedFields()
    ' Nothing for a Date is Date.MinValue, matching the field defaults.
    _CycleBeginDate = Nothing
    _CycleEndDate = Nothing
    _IssueDate = Nothing
    _SupplementSeq = 0
    _AnalysisType = String.Empty
    ' Clearing the cache makes the next read build the analysis from the new values.
    _oAdvertisingMediaPurchaseAnalysis = Nothing
  End Sub

#End Region

End Class
End Namespace
