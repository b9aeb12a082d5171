' Provides a bindable, serializable collection of order advertising detail objects, with a schema
' that maps them to the ORDER_ADV_DETAIL table and to related lookups. InitializeClass names the
' collection and resolves its concrete list and item types from their interfaces through
' Global.App. InitializeSchema then builds one Schema of column properties, AppCode lookups,
' related lists of at most one object and column-less properties, and registers it with the base
' collection; because it reads the _ListInterface field that InitializeClass sets, class
' initialization has to come first. Fill turns an order number and order line number into filter
' criteria and hands control to the inherited Fill, while Add, AddNew, CreateNew, Remove and the
' default Item property give typed access to the base collection's items. The shared
' PropertyDescriptors function returns the item type's property descriptors, preferring a public
' static method of that name on the item type over TypeDescriptor.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization
Namespace OrderInfo
''' <summary>
''' Serializable lets the collection be written out by .NET formatters, and the SerializationInfo
''' constructor further down is the one used to rebuild it. Bindable and ListBindable(True) tell
''' designers and data-binding tools that the class can be offered as a list data source. The
''' Description string is the text those tools show for the type.
''' </summary>
<System.Serializable(), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of Order Advertising Detail objects"), _
 System.ComponentModel.ListBindable(True)> _
Public Class OrderAdvertisingDetails
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails

    ' Default constructor
    Public Sub New()

        ' Adds nothing beyond the base constructor. No name is supplied on this path, so Name
        ' stays empty until InitializeClass runs, and InitializeClass then gives the collection
        ' its default name OrderAdvertisingDetails.
        MyBase.New()

    End Sub

    ' Constructor including required property values
    Public Sub New(OrgId As String, OrgUnitId As String)

        ' The organization and organization unit go straight to the base collection, and this
        ' class keeps no copy of them. The schema below declares OrganizationId and
        ' OrganizationUnitId as required, upper-cased and at most 8 characters, so values passed
        ' here are expected to fit those limits.
        MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

        ' Use this form when the collection is a named child of another business object.
        ' InitializeClass replaces Name only when it is empty, so a non-empty Name given here
        ' survives class initialization instead of becoming OrderAdvertisingDetails.
        MyBase.New(Name, ParentObject)

    End Sub

    ' Constructor for purposes of deserialization
    Public Sub New(ByVal info As SerializationInfo, _
                      ByVal context As StreamingContext)

        ' This is the constructor shape that .NET formatters call to rebuild an ISerializable
        ' object. This class reads nothing from info itself and has no fields of its own to
        ' restore, so the whole state comes back through the base constructor.
        MyBase.New(info, context)

    End Sub

    ' Description: Populates the TypeVar member with the type of the business entity to be created
    ' If overriding this method in a derived class, always call this base version FIRST!
    Protected Overrides Sub InitializeClass()

        ' A name supplied through the Name/ParentObject constructor is kept, because only an empty
        ' name is replaced. Name must not be Nothing when this runs, since .Length is read on it
        ' directly.
        If Me.Name.Length = 0 Then Me.Name = "OrderAdvertisingDetails"
        ' NamespaceEnum.OrderInfo matches the OrderInfo namespace of the list and item interfaces
        ' that are resolved just below.
        Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
        ' _ListInterface has to be assigned before the next line looks it up. InitializeSchema
        ' also uses _ListInterface.FullName as the schema name, so an override that skips this
        ' base call leaves the schema unable to be named.
        Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingDetails)
        ' The concrete list type is not written into this class: whatever type
        ' Global.App.GetAPITypeForInterface returns for IOrderAdvertisingDetails at run time
        ' becomes _ListType.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingDetail)
        ' The item type is resolved the same way, from IOrderAdvertisingDetail. The shared
        ' PropertyDescriptors function at the end repeats this lookup on its own, so both places
        ' depend on Global.App mapping that interface to the same concrete type.
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub

    ''' <summary>
    ''' This is the default property, so callers can write details(i). An index outside 0 to Count-1
    ''' returns Nothing instead of throwing. With three items, for example, indexes 0, 1 and 2
    ''' return items, while 3 or -1 return Nothing, so callers must test the result before using it.
    ''' </summary>
    Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails.Item

        Get

            ' The check uses And rather than AndAlso, so both comparisons are evaluated every
            ' time. Both are plain integer tests against Items.Count, so the outcome is the same
            ' as with short-circuiting.
            If (nIndex >= 0) And (nIndex < me.Items.Count) Then
                Return Me.Items.Item(nIndex)
            End If
            Return Nothing


        End Get

    End Property

    ' Description:  Fill the collection based on the values passed in
    Public Overridable Overloads Sub Fill(OrderNumber As String, _
                                OrderLineNumber As Decimal) Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails.Fill
        Me.Filter.Reset()
        Me.Filter.Add("OrderNumber", OrderNumber)
        ' OrderLineNumber arrives as a Decimal, matching the Decimal type the schema declares for
        ' that property. The schema limits it to -999 through 999, but no range check happens here
        ' before it goes into the filter.
        Me.Filter.Add("OrderLineNumber", OrderLineNumber)
        ' Control passes to the parameterless Fill inherited from the base collection, with the
        ' filter already in place. This overload is Overridable, so a subclass that overrides it
        ' has to build the same filter before delegating, or the inherited Fill will run with
        ' whatever the filter holds.
        Me.Fill()

    End Sub


    ' Description: Adds a new item (based on the template object) to the collection
    '              and returns the index of the added item
    Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail) _
                       As Integer Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails.Add

        ' Storage, and any checks on the item, are left entirely to the base collection's Add.
        MyBase.Add(Item)
        ' The index is computed from Count after the add, so it is the new item's position when
        ' the base Add appends it at the end. With 4 items already present, for example, Count
        ' becomes 5 and 4 is returned.
        Return Count - 1

    End Function

    ' Description: Adds a new item (based on the template object) to the collection
    '              and returns the new item
    Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail _
        Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails.AddNew

        ' Returns whatever the base AddNew produces, typed as the detail interface. Unlike
        ' CreateNew, this method sets no IsNewObjectFlag itself.
        Return MyBase.AddNew()

    End Function

    ' Description: Creates a new business object
    Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail _
                           Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails.CreateNew
        ' The object built here is never passed to Add by this method, so it does not appear in
        ' this collection. A caller that wants it listed must call Add with it afterwards.
        Dim item As IBusinessObject
        item = Me.BaseCreateNew()
        ' Setting IsNewObjectFlag is the only step CreateNew adds on top of BaseCreateNew.
        item.IsNewObjectFlag = True
        ' item is declared as IBusinessObject, so returning it as IOrderAdvertisingDetail relies
        ' on an implicit narrowing conversion. The object that BaseCreateNew builds must implement
        ' that interface, or the conversion fails at run time.
        Return item

    End Function

    ' Description: Removes the specified item from the collection
    Public Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderAdvertisingDetail) _
                     Implements CALNENIX.API.OrderInfo.IOrderAdvertisingDetails.Remove

        ' Everything about removal, including what happens for an item that is not in the
        ' collection, is left to MyBase.Remove; nothing here checks membership first.
        MyBase.Remove(Item)

    End Sub

    ' Description: Load the schema collection
    Protected Overrides Sub InitializeSchema()

        ' Builds a single Schema describing the item type's table columns, code lookups, related
        ' lists and properties with no column. oSchema stays local until the final Schemas.Add, so
        ' nothing added below can be seen through Schemas until the whole method has run.
        Dim oSchema As ISchema

        oSchema = New CALNENIX.API.Core.Schema
        ' The schema takes the list interface's full name as its Name. This only works after
        ' InitializeClass has set _ListInterface; if that field were still Nothing, this line
        ' would throw.
        oSchema.Name = Me._ListInterface.FullName
        oSchema.ItemCaption = "Order Advertising Detail"
        ' Value properties below that set ColumnName refer to columns of this table.
        ' DatabaseObjectType marks the source as a table rather than another kind of database
        ' object.
        oSchema.TableName = "ORDER_ADV_DETAIL"
        oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' ---- OrderNumber ----
        Dim OrderNumber As New StringValuePropertyInfo
        ' OrderNumber is required and is the first key part (KeyPosition 1). It allows at most 10
        ' characters, and it is one of the two properties Fill filters on.
        With OrderNumber
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order Number"
            .Description = "This value property displays the order number."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = 10
            ' Left padding with the character 0 and a PaddingPrefix of 1 are settings handed to
            ' StringValuePropertyInfo. This is the only property with a non-empty PaddingPrefix;
            ' AgencyMasterCustomerID also pads left with 0, but with an empty prefix.
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = CChar("0")
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "ORDER_NO"
        End With
        oSchema.Add(OrderNumber)
        ' ---- OrderLineNumber ----
        Dim OrderLineNumber As New DecimalValuePropertyInfo
        With OrderLineNumber
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Line"
            .Description = "This value property displays the order line number."
            .IsValueType = True
            .IsRequired = True
            ' OrderLineNumber is the second key part. Together with OrderNumber it forms a
            ' two-part key, and these are exactly the two properties the Fill overload puts in the
            ' filter. It is declared Decimal and bounded to -999 through 999.
            .KeyPosition = 2
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "numeric"
        End With
        oSchema.Add(OrderLineNumber)
        ' ---- OrganizationId ----
        Dim OrganizationId As New StringValuePropertyInfo
        ' OrganizationId and OrganizationUnitId are both required, capped at 8 characters,
        ' upper-cased and given the ORG TypeRef. They also act as match fields in the
        ' ExhibitionInfo and LinkedProductInfo relationships near the end of this method, so
        ' renaming either property means editing those RelationshipPair strings too.
        With OrganizationId
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "ORG"
        End With
        oSchema.Add(OrganizationId)
        ' ---- OrganizationUnitId ----
        Dim OrganizationUnitId As New StringValuePropertyInfo
        With OrganizationUnitId
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "ORG"
        End With
        oSchema.Add(OrganizationUnitId)
        ' ---- AdTypeCode ----
        Dim AdTypeCode As New StringValuePropertyInfo
        ' AdTypeCode, AdSizeCode, AdColorWebmediaCode, AdPremiumPositionCode,
        ' ReaderServiceCardNumber and BoothNumber share the varchar TypeRef and a MaxLength of
        ' 8000, and none of them sets a Capitalization rule. This sets them apart from the
        ' shorter, upper-cased code strings elsewhere in this schema.
        With AdTypeCode
            .Name = "AdTypeCode"
            .ColumnName = "AD_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ad Type"
            .Description = "This value property displays the advertisement type code."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(AdTypeCode)
        ' ---- AdSizeCode ----
        Dim AdSizeCode As New StringValuePropertyInfo
        ' AdSizeCode is the local side of the AdvertisingAdSize relationship defined later, where
        ' it is matched against AdSizeCode on IAdvertisingAdSizes. The link is made by the string
        ' name alone, so renaming this property requires the same change in that RelationshipPair.
        With AdSizeCode
            .Name = "AdSizeCode"
            .ColumnName = "AD_SIZE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ad Size"
            .Description = "This value property displays the advertisement size code."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(AdSizeCode)
        ' ---- AdColorWebmediaCode ----
        Dim AdColorWebmediaCode As New StringValuePropertyInfo
        With AdColorWebmediaCode
            .Name = "AdColorWebmediaCode"
            .ColumnName = "AD_COLOR_WEBMEDIA_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Color/Webmedia"
            .Description = "This value property displays the advertisement color WebMedia code."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(AdColorWebmediaCode)
        ' ---- AdPremiumPositionCode ----
        Dim AdPremiumPositionCode As New StringValuePropertyInfo
        With AdPremiumPositionCode
            .Name = "AdPremiumPositionCode"
            .ColumnName = "AD_PREMIUM_POSITION_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Prem. Position"
            .Description = "This value property displays the advertisement premium position code."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(AdPremiumPositionCode)
        ' ---- HouseAdFlag ----
        Dim HouseAdFlag As New BooleanValuePropertyInfo
        ' HouseAdFlag, PsaAdFlag and CreditsFulfillFreqFlag are Boolean, default to False and use
        ' the YES_NO TypeRef. MasterProductFlag shares that TypeRef but sets no DefaultValue.
        With HouseAdFlag
            .Name = "HouseAdFlag"
            .ColumnName = "HOUSE_AD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "House"
            .Description = "This value property allows for the setting of the House Advertisement flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(HouseAdFlag)
        ' ---- PsaAdFlag ----
        Dim PsaAdFlag As New BooleanValuePropertyInfo
        With PsaAdFlag
            .Name = "PsaAdFlag"
            .ColumnName = "PSA_AD_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "PSA"
            .Description = "This value property allows for the setting of the PSA Advertisement flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(PsaAdFlag)
        ' ---- IssueSeq ----
        Dim IssueSeq As New LongValuePropertyInfo
        ' IssueSeq, SupplementSeq, LinkedProductId, AdvertisementId and LinkedSubProductId share
        ' the NUMERIC_ID TypeRef and the range 0 to 999999999999 (twelve nines). That upper bound
        ' is far above Integer.MaxValue (2147483647), so these properties need the Long type they
        ' are declared with.
        With IssueSeq
            .Name = "IssueSeq"
            .ColumnName = "ISSUE_SEQ"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Issue"
            .Description = "This value property displays the issue sequence."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(IssueSeq)
        ' ---- SupplementSeq ----
        Dim SupplementSeq As New LongValuePropertyInfo
        With SupplementSeq
            .Name = "SupplementSeq"
            .ColumnName = "SUPPLEMENT_SEQ"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Supp Sequence"
            .Description = "This value property displays the supplement sequence."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(SupplementSeq)
        ' ---- IssueDescription ----
        Dim IssueDescription As New StringValuePropertyInfo
        With IssueDescription
            .Name = "IssueDescription"
            .ColumnName = "ISSUE_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Issue Description"
            .Description = "This value property displays the issue description."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(IssueDescription)
        ' ---- IssueDate ----
        Dim IssueDate As New DateValuePropertyInfo
        ' Date properties such as this one set no MinValue, MaxValue or DefaultValue. Among all
        ' the date properties in this schema, only AddedOn is marked IsRequired.
        With IssueDate
            .Name = "IssueDate"
            .ColumnName = "ISSUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Issue Date"
            .Description = "This value property displays the issue date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(IssueDate)
        ' ---- LinkedProductId ----
        Dim LinkedProductId As New LongValuePropertyInfo
        ' LinkedProductId is matched against ProductId on IProducts by the LinkedProductInfo
        ' relationship, together with the organization and unit.
        With LinkedProductId
            .Name = "LinkedProductId"
            .ColumnName = "LINKED_PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Linked Product ID"
            .Description = "This value property displays the linked product ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(LinkedProductId)
        ' ---- LinkedProductSubsystem ----
        Dim LinkedProductSubsystem As New StringValuePropertyInfo
        ' LinkedProductSubsystem holds at most 4 upper-cased characters. Its column name
        ' LINKED_PRODUCT_SUBSYSTEM is the value of the Subsystem parameter on the
        ' LinkedProductTypeCode code property further down, so renaming the column affects that
        ' lookup as well.
        With LinkedProductSubsystem
            .Name = "LinkedProductSubsystem"
            .ColumnName = "LINKED_PRODUCT_SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Linked Subsystem"
            .Description = "This value property displays the linked product subsystem."
            .IsValueType = True
            .MaxLength = 4
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        oSchema.Add(LinkedProductSubsystem)
        ' ---- LinkedParentProduct ----
        Dim LinkedParentProduct As New StringValuePropertyInfo
        With LinkedParentProduct
            .Name = "LinkedParentProduct"
            .ColumnName = "LINKED_PARENT_PRODUCT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Linked Parent Product"
            .Description = "This value property displays the linked parent product."
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "PRODUCT_CODE"
        End With
        oSchema.Add(LinkedParentProduct)
        ' ---- LinkedProductCode ----
        Dim LinkedProductCode As New StringValuePropertyInfo
        With LinkedProductCode
            .Name = "LinkedProductCode"
            .ColumnName = "LINKED_PRODUCT_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Linked Product"
            .Description = "This value property displays the linked product code."
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "PRODUCT_CODE"
        End With
        oSchema.Add(LinkedProductCode)
        ' ---- PositionRequest ----
        Dim PositionRequest As New StringValuePropertyInfo
        With PositionRequest
            .Name = "PositionRequest"
            .ColumnName = "POSITION_REQUEST"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Position Requested"
            .Description = "This value property displays the position requested."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(PositionRequest)
        ' ---- SpecialInstructions ----
        Dim SpecialInstructions As New StringValuePropertyInfo
        With SpecialInstructions
            .Name = "SpecialInstructions"
            .ColumnName = "SPECIAL_INSTRUCTIONS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Special Instructions"
            .Description = "This value property displays any special instructions."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(SpecialInstructions)
        ' ---- ReaderServiceCardNumber ----
        Dim ReaderServiceCardNumber As New StringValuePropertyInfo
        With ReaderServiceCardNumber
            .Name = "ReaderServiceCardNumber"
            .ColumnName = "READER_SERVICE_CARD_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Reader Service Card No"
            .Description = "This value property displays the reader service card number."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(ReaderServiceCardNumber)
        ' ---- BoothNumber ----
        Dim BoothNumber As New StringValuePropertyInfo
        With BoothNumber
            .Name = "BoothNumber"
            .ColumnName = "BOOTH_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Booth Number"
            .Description = "This value property displays the booth number."
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(BoothNumber)
        ' ---- EarnedPagePercent ----
        Dim EarnedPagePercent As New DecimalValuePropertyInfo
        ' EarnedPagePercent runs from -999.999 to 999.999, so a negative percentage stays within
        ' the schema limits. It uses the PERCENTAGE TypeRef, while AdSizePercent uses
        ' PERCENTAGE_LONG and a different range.
        With EarnedPagePercent
            .Name = "EarnedPagePercent"
            .ColumnName = "EARNED_PAGE_PCT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Earned Page"
            .Description = "This value property displays the earned parge percent."
            .IsValueType = True
            .MinValue = -999.999
            .MaxValue = 999.999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "PERCENTAGE"
        End With
        oSchema.Add(EarnedPagePercent)
        ' ---- BleedInstructions ----
        Dim BleedInstructions As New StringValuePropertyInfo
        With BleedInstructions
            .Name = "BleedInstructions"
            .ColumnName = "BLEED_INSTRUCTIONS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Bleed Instructions"
            .Description = "This value property displays the bleed instructions."
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(BleedInstructions)
        ' ---- AdvertisementId ----
        Dim AdvertisementId As New LongValuePropertyInfo
        ' AdvertisementId is the local side of the Advertisement relationship, where it is paired
        ' with AdvertisementId on IAdvertisements.
        With AdvertisementId
            .Name = "AdvertisementId"
            .ColumnName = "ADVERTISEMENT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Advertisement ID"
            .Description = "This value property displays the advertisement ID."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(AdvertisementId)
        ' ---- RedirectUrl ----
        Dim RedirectUrl As New StringValuePropertyInfo
        With RedirectUrl
            .Name = "RedirectUrl"
            .ColumnName = "REDIRECT_URL"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Redirect URL"
            .Description = "This value property displays the redirect URL."
            .IsValueType = True
            .MaxLength = 150
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "URL"
        End With
        oSchema.Add(RedirectUrl)
        ' ---- AdvertisementText ----
        Dim AdvertisementText As New StringValuePropertyInfo
        With AdvertisementText
            .Name = "AdvertisementText"
            .ColumnName = "ADVERTISEMENT_TEXT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ad Text"
            .Description = "This value property displays the advertisement text."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(AdvertisementText)
        ' ---- SignatureDate ----
        Dim SignatureDate As New DateValuePropertyInfo
        With SignatureDate
            .Name = "SignatureDate"
            .ColumnName = "SIGNATURE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Signature Date"
            .Description = "This value property displays the 'Signature' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(SignatureDate)
        ' ---- ArtDueDate ----
        Dim ArtDueDate As New DateValuePropertyInfo
        With ArtDueDate
            .Name = "ArtDueDate"
            .ColumnName = "ART_DUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Art Due"
            .Description = "This value property displays the 'Art Due' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(ArtDueDate)
        ' ---- ArtReceivedDate ----
        Dim ArtReceivedDate As New DateValuePropertyInfo
        With ArtReceivedDate
            .Name = "ArtReceivedDate"
            .ColumnName = "ART_RECEIVED_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Art Received"
            .Description = "This value property displays the 'Art Received' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(ArtReceivedDate)
        ' ---- CopyDueDate ----
        Dim CopyDueDate As New DateValuePropertyInfo
        With CopyDueDate
            .Name = "CopyDueDate"
            .ColumnName = "COPY_DUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Copy Due"
            .Description = "This value property displays the 'Copy Due' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(CopyDueDate)
        ' ---- CameraReadyDueDate ----
        Dim CameraReadyDueDate As New DateValuePropertyInfo
        With CameraReadyDueDate
            .Name = "CameraReadyDueDate"
            .ColumnName = "CAMERA_READY_DUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Camera Ready Due"
            .Description = "This value property displays the 'Camera Ready Due' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(CameraReadyDueDate)
        ' ---- CameraReadyReceivedDate ----
        Dim CameraReadyReceivedDate As New DateValuePropertyInfo
        With CameraReadyReceivedDate
            .Name = "CameraReadyReceivedDate"
            .ColumnName = "CAMERA_READY_RECEIVED_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Camera Ready Received"
            .Description = "This value property displays the 'Camera Ready Received' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(CameraReadyReceivedDate)
        ' ---- Comments ----
        Dim Comments As New StringValuePropertyInfo
        With Comments
            .Name = "Comments"
            .ColumnName = "COMMENTS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Comments"
            .Description = "This value property displays any comments."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(Comments)
        ' ---- ProofSheetSentDate ----
        Dim ProofSheetSentDate As New DateValuePropertyInfo
        With ProofSheetSentDate
            .Name = "ProofSheetSentDate"
            .ColumnName = "PROOF_SHEET_SENT_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Proof Sheet Sent"
            .Description = "This value property displays the 'Proof Sheet Sent' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(ProofSheetSentDate)
        ' ---- TearSheetSentDate ----
        Dim TearSheetSentDate As New DateValuePropertyInfo
        With TearSheetSentDate
            .Name = "TearSheetSentDate"
            .ColumnName = "TEAR_SHEET_SENT_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Tear Sheet Sent"
            .Description = "This value property displays the 'Tear Sheet Sent' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(TearSheetSentDate)
        ' ---- AdvertiserTearSheetQuantity ----
        Dim AdvertiserTearSheetQuantity As New DecimalValuePropertyInfo
        With AdvertiserTearSheetQuantity
            .Name = "AdvertiserTearSheetQuantity"
            .ColumnName = "ADVERTISER_TEAR_SHEET_QTY"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Advertiser Tear Sheet Quantity"
            .Description = "This value property displays the 'Advertiser Tear Sheet' quantity."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "numeric"
        End With
        oSchema.Add(AdvertiserTearSheetQuantity)
        ' ---- AgencyTearSheetQuantity ----
        Dim AgencyTearSheetQuantity As New DecimalValuePropertyInfo
        With AgencyTearSheetQuantity
            .Name = "AgencyTearSheetQuantity"
            .ColumnName = "AGENCY_TEAR_SHEET_QTY"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Agency Tear Sheet Quantity"
            .Description = "This value property displays the 'Agency Tear Sheet' quantity."
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "numeric"
        End With
        oSchema.Add(AgencyTearSheetQuantity)
        ' ---- AvailableToInvoiceDate ----
        Dim AvailableToInvoiceDate As New DateValuePropertyInfo
        With AvailableToInvoiceDate
            .Name = "AvailableToInvoiceDate"
            .ColumnName = "AVAILABLE_TO_INVOICE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Available on Invoice"
            .Description = "This value property displays the 'Available to Invoice' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(AvailableToInvoiceDate)
        ' ---- AddedBy ----
        Dim AddedBy As New StringValuePropertyInfo
        ' AddedBy and AddedOn are required, while ChangedBy and ChangedOn are not, so a record can
        ' meet the schema before it has ever been modified. Both user fields, AddedBy and
        ' ChangedBy, allow at most 20 characters, are upper-cased and use the USER_ID TypeRef.
        With AddedBy
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who created the record."
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(AddedBy)
        ' ---- AddedOn ----
        Dim AddedOn As New DateValuePropertyInfo
        With AddedOn
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(AddedOn)
        ' ---- ChangedBy ----
        Dim ChangedBy As New StringValuePropertyInfo
        With ChangedBy
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "USER_ID"
        End With
        oSchema.Add(ChangedBy)
        ' ---- ChangedOn ----
        Dim ChangedOn As New DateValuePropertyInfo
        With ChangedOn
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(ChangedOn)
        ' ---- ConcurrencyId ----
        Dim ConcurrencyId As New LongValuePropertyInfo
        ' ConcurrencyId is required and defaults to 0. Unlike the other Long ranges in this
        ' schema, it also accepts negative values down to -999999999999, and no other property
        ' uses its CONCURRENCY_ID TypeRef.
        With ConcurrencyId
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "CONCURRENCY_ID"
        End With
        oSchema.Add(ConcurrencyId)
        ' ---- CreditsFulfillFreqFlag ----
        Dim CreditsFulfillFreqFlag As New BooleanValuePropertyInfo
        With CreditsFulfillFreqFlag
            .Name = "CreditsFulfillFreqFlag"
            .ColumnName = "CREDITS_FULFILL_FREQ_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Fulfills Freq"
            .Description = "This value property allows for the setting of the Credits Fulfill Frequency flag."
            .IsValueType = True
            .DefaultValue = False
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(CreditsFulfillFreqFlag)
        ' ---- InsertionOrderNumber ----
        Dim InsertionOrderNumber As New StringValuePropertyInfo
        ' InsertionOrderNumber is marked IsRequired but sets no MaxLength, so this schema places
        ' no length limit on it, unlike the other required strings.
        With InsertionOrderNumber
            .Name = "InsertionOrderNumber"
            .ColumnName = "INSERTION_ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Insertion No"
            .Description = "This value property displays the insertion order number."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(InsertionOrderNumber)
        ' ---- DigitalFileReceivedDate ----
        Dim DigitalFileReceivedDate As New DateValuePropertyInfo
        With DigitalFileReceivedDate
            .Name = "DigitalFileReceivedDate"
            .ColumnName = "DIGITAL_FILE_RECEIVED_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Digital File Received Date"
            .Description = "This value property displays the 'Digital File Received' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(DigitalFileReceivedDate)
        ' ---- CopyReceivedDate ----
        Dim CopyReceivedDate As New DateValuePropertyInfo
        With CopyReceivedDate
            .Name = "CopyReceivedDate"
            .ColumnName = "COPY_RECEIVED_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Copy Received"
            .Description = "This value property displays the 'Copy Received' date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(CopyReceivedDate)
        ' ---- AgencyMasterCustomerID ----
        Dim AgencyMasterCustomerID As New StringValuePropertyInfo
        ' MaxLength is read from Global.App.ApplicationRuntimeParameters.CustomerIDLength at the
        ' moment the schema is built, so a run-time setting decides the width rather than a
        ' constant. The value is upper-cased and padded left with 0, with an empty prefix.
        With AgencyMasterCustomerID
            .Name = "AgencyMasterCustomerID"
            .ColumnName = "ADV_AGENCY_MAST_CUST_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Agency Master Customer ID"
            .Description = "This value property displays the agency customer ID."
            .IsValueType = True
            .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .PaddingDirection = StringPaddingDirectionEnum.Left
            .PaddingCharacter = "0"
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "CUSTOMER_ID"
        End With
        oSchema.Add(AgencyMasterCustomerID)
        ' ---- AgencySubCustomerID ----
        Dim AgencySubCustomerID As New IntegerValuePropertyInfo
        ' AgencySubCustomerID is the only Integer property in this schema: it runs from 0 to 999
        ' and defaults to 0. With AgencyMasterCustomerID, it forms the two-part match that the
        ' AgencyCustomerInfo relationship uses.
        With AgencySubCustomerID
            .Name = "AgencySubCustomerID"
            .ColumnName = "ADV_AGENCY_SUB_CUST_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Agency Sub ID"
            .Description = "This value property displays the agency subcustomer ID."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "SUB_SEQUENCE"
        End With
        oSchema.Add(AgencySubCustomerID)
        ' ---- FrequencyCreditQuantity ----
        Dim FrequencyCreditQuantity As New LongValuePropertyInfo
        ' FrequencyCreditQuantity and WordCount use the QUANTITY TypeRef with an upper bound of
        ' 9999999999 (ten nines), which is also outside Integer range, hence Long. Of the two,
        ' only WordCount sets a DefaultValue, of 0.
        With FrequencyCreditQuantity
            .Name = "FrequencyCreditQuantity"
            .ColumnName = "FREQUENCY_CREDIT_QTY"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Freq"
            .Description = "This property displays the Frequency Credit Quantity"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "QUANTITY"
        End With
        oSchema.Add(FrequencyCreditQuantity)
        ' ---- DirectoryName ----
        Dim DirectoryName As New StringValuePropertyInfo
        With DirectoryName
            .Name = "DirectoryName"
            .ColumnName = "DIRECTORY_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Directory Name"
            .Description = "This value property displays the directory name."
            .IsValueType = True
            .MaxLength = 200
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(DirectoryName)
        ' ---- DigitalFileDueDate ----
        Dim DigitalFileDueDate As New DateValuePropertyInfo
        With DigitalFileDueDate
            .Name = "DigitalFileDueDate"
            .ColumnName = "DIGITAL_FILE_DUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Digital File Due Date"
            .Description = "This value property displays the Digital File Due date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(DigitalFileDueDate)
        ' ---- AdSizePercent ----
        Dim AdSizePercent As New DecimalValuePropertyInfo
        ' AdSizePercent allows 0 through 999999.99999999, with eight decimal places, and defaults
        ' to 0. This range is wider than EarnedPagePercent's and, unlike it, does not go below
        ' zero.
        With AdSizePercent
            .Name = "AdSizePercent"
            .ColumnName = "AD_SIZE_PCT"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ad Size Percent"
            .Description = "This value property displays the advertisement size percentage."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999.99999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "PERCENTAGE_LONG"
        End With
        oSchema.Add(AdSizePercent)
        ' ---- AdDate ----
        Dim AdDate As New DateValuePropertyInfo
        With AdDate
            .Name = "AdDate"
            .ColumnName = "AD_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Ad Date"
            .Description = "This property displays the Ad Date for this Advertising detail record"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "datetime"
        End With
        oSchema.Add(AdDate)
        ' ---- DirectoryDescription ----
        Dim DirectoryDescription As New StringValuePropertyInfo
        With DirectoryDescription
            .Name = "DirectoryDescription"
            .ColumnName = "DIRECTORY_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Directory Description"
            .Description = "This value property displays the directory description."
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "COMMENTS_LONG"
        End With
        oSchema.Add(DirectoryDescription)
        ' ---- AssociatedProductTypeCode ----
        Dim AssociatedProductTypeCode As New StringValuePropertyInfo
        With AssociatedProductTypeCode
            .Name = "AssociatedProductTypeCode"
            .ColumnName = "ASSOCIATED_PRODUCT_TYPE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Associated Product Type"
            .Description = "This property displays the Associated Product Type Code"
            .IsValueType = True
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(AssociatedProductTypeCode)
        ' ---- MasterProductFlag ----
        Dim MasterProductFlag As New BooleanValuePropertyInfo
        With MasterProductFlag
            .Name = "MasterProductFlag"
            .ColumnName = "MASTER_PRODUCT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Master Product Flag"
            .Description = "This property is used to determine if this object is the Master Product"
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "YES_NO"
        End With
        oSchema.Add(MasterProductFlag)
        ' ---- StartPage ----
        Dim StartPage As New StringValuePropertyInfo
        ' StartPage and EndPage are strings of at most 12 characters rather than numbers, so the
        ' schema gives them no numeric range.
        With StartPage
            .Name = "StartPage"
            .ColumnName = "START_PAGE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Start Page"
            .Description = "This field identifies the page on which the ad appears. "
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(StartPage)
        ' ---- EndPage ----
        Dim EndPage As New StringValuePropertyInfo
        With EndPage
            .Name = "EndPage"
            .ColumnName = "END_PAGE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "End Page"
            .Description = "This field identifies the last page on which the ad appears."
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "varchar"
        End With
        oSchema.Add(EndPage)
        ' ---- WordCount ----
        Dim WordCount As New LongValuePropertyInfo
        With WordCount
            .Name = "WordCount"
            .ColumnName = "WORD_COUNT"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "WordCount"
            .Description = "Hold the number of words in the AdvertisementText"
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 9999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "QUANTITY"
        End With
        oSchema.Add(WordCount)
        ' ---- ExhibitionCode ----
        Dim ExhibitionCode As New StringValuePropertyInfo
        ' ExhibitionCode is upper-cased, at most 24 characters, and serves as the local side of
        ' ExhibitionInfo, where it is matched to ParentProduct on IProducts.
        With ExhibitionCode
            .Name = "ExhibitionCode"
            .ColumnName = "EXHIBITION_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Exhibition"
            .Description = "This value property displays exhibition code."
            .IsValueType = True
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "CODE_CODE"
        End With
        oSchema.Add(ExhibitionCode)
        ' ---- AdvertisementDescription ----
        Dim AdvertisementDescription As New StringValuePropertyInfo
        With AdvertisementDescription
            .Name = "AdvertisementDescription"
            .ColumnName = "ADVERTISEMENT_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Advertisement Description"
            .Description = "This property displays the Advertisement Description"
            .IsValueType = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        oSchema.Add(AdvertisementDescription)
        ' ---- LinkedSubProductId ----
        Dim LinkedSubProductId As New LongValuePropertyInfo
        With LinkedSubProductId
            .Name = "LinkedSubProductId"
            .ColumnName = "LINKED_SUBPRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Linked Sub Product Id"
            .Description = "This value property displays the linked sub product ID"
            .IsValueType = True
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .TypeRef = "NUMERIC_ID"
        End With
        oSchema.Add(LinkedSubProductId)
        ' ---- LinkedProductTypeCode ----
        Dim LinkedProductTypeCode As New CodePropertyInfo
        ' Code properties attach an AppCode lookup to a column, and each CodeParameter carries a
        ' parameter name, a value and a Boolean. In this property the Subsystem parameter is the
        ' only parameter in the schema passed True. Its value is the LINKED_PRODUCT_SUBSYSTEM
        ' column name of the property declared earlier, rather than a fixed subsystem such as the
        ' ADV used by later code properties.
        With LinkedProductTypeCode
            .Name = "LinkedProductTypeCode"
            .ColumnName = "LINKED_PRODUCT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Linked Product Type"
            .Description = "This code property displays the Linked Product Type code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Subsystem", "LINKED_PRODUCT_SUBSYSTEM", True))
            .Parameters.Add(New CodeParameter("Type", "PRODUCT_TYPE", False))
        End With
        oSchema.Add(LinkedProductTypeCode)
        ' ---- SectionCode ----
        Dim SectionCode As New CodePropertyInfo
        With SectionCode
            .Name = "SectionCode"
            .ColumnName = "SECTION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Section"
            .Description = "This code property displays the Section code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Type", "MEDIA_SECTION", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
        End With
        oSchema.Add(SectionCode)
        ' ---- WebDeliveryMethodCode ----
        Dim WebDeliveryMethodCode As New CodePropertyInfo
        With WebDeliveryMethodCode
            .Name = "WebDeliveryMethodCode"
            .ColumnName = "WEB_DELIVERY_METHOD_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Web Delivery Method"
            .Description = "This code property displays the Web Delivery Method code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Type", "WEB_DELIVERY_METHOD", False))
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
        End With
        oSchema.Add(WebDeliveryMethodCode)
        ' ---- AdvertisementStatusCode ----
        Dim AdvertisementStatusCode As New CodePropertyInfo
        ' AdvertisementStatusCode, NewReuseCode, InvoiceRuleCode and AdvertisementTypeCode pass
        ' only a Type parameter. SectionCode, WebDeliveryMethodCode, PageOrientationCode,
        ' PagePositionCode and AdvertisingRateCardYearCode also pass Subsystem ADV.
        With AdvertisementStatusCode
            .Name = "AdvertisementStatusCode"
            .ColumnName = "ADVERTISEMENT_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Advertisement Status"
            .Description = "This code property displays the Advertisement Status code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Type", "ADVERTISEMENT_STATUS", False))
        End With
        oSchema.Add(AdvertisementStatusCode)
        ' ---- NewReuseCode ----
        Dim NewReuseCode As New CodePropertyInfo
        With NewReuseCode
            .Name = "NewReuseCode"
            .ColumnName = "NEW_REUSE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "New Reuse"
            .Description = "This code property displays the New Reuse code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Type", "NEW_REUSE", False))
        End With
        oSchema.Add(NewReuseCode)
        ' ---- InvoiceRuleCode ----
        Dim InvoiceRuleCode As New CodePropertyInfo
        With InvoiceRuleCode
            .Name = "InvoiceRuleCode"
            .ColumnName = "INVOICE_RULE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Invoice Rule"
            .Description = "This code property displays the Invoice Rule code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Type", "INVOICE_RULE", False))
        End With
        oSchema.Add(InvoiceRuleCode)
        ' ---- AdvertisementTypeCode ----
        Dim AdvertisementTypeCode As New CodePropertyInfo
        With AdvertisementTypeCode
            .Name = "AdvertisementTypeCode"
            .ColumnName = "ADVERTISEMENT_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Ad Type"
            .Description = "This code property displays the Advertisement Type code."
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Type", "ADVERTISEMENT_TYPE", False))
        End With
        oSchema.Add(AdvertisementTypeCode)
        ' ---- PageOrientationCode ----
        Dim PageOrientationCode As New CodePropertyInfo
        With PageOrientationCode
            .Name = "PageOrientationCode"
            .ColumnName = "PAGE_ORIENTATION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Orientation"
            .Description = "This code property displays the Page Orientation Code"
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
            .Parameters.Add(New CodeParameter("Type", "PAGE_ORIENTATION", False))
        End With
        oSchema.Add(PageOrientationCode)
        ' ---- PagePositionCode ----
        Dim PagePositionCode As New CodePropertyInfo
        With PagePositionCode
            .Name = "PagePositionCode"
            .ColumnName = "PAGE_POSITION_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Page Position"
            .Description = "This code property displays the Page Position Code"
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
            .Parameters.Add(New CodeParameter("Type", "PAGE_POSITION", False))
        End With
        oSchema.Add(PagePositionCode)
        ' ---- AdvertisingRateCardYearCode ----
        Dim AdvertisingRateCardYearCode As New CodePropertyInfo
        With AdvertisingRateCardYearCode
            .Name = "AdvertisingRateCardYearCode"
            .ColumnName = "ADV_RATE_CARD_YEAR_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(AppCode)
            .Caption = "Rate Card Yr"
            .Description = "This code property displays the Advertising Rate Card Year Code"
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .Parameters.Add(New CodeParameter("Subsystem", "ADV", False))
            .Parameters.Add(New CodeParameter("Type", "RATE_CARD_YEAR", False))
        End With
        oSchema.Add(AdvertisingRateCardYearCode)
        ' ---- AdvertisingAdSize (List) ----
        Dim AdvertisingAdSize As New ListPropertyInfo
        ' List properties describe related objects instead of columns, so no ColumnName is set.
        ' Relationship names the target collection interface and how many matches are allowed:
        ' MinOccurs 0 and MaxOccurs 1 mean that no related object is acceptable and at most one is
        ' expected. It also says which local values are matched against target properties.
        With AdvertisingAdSize
            .Name = "AdvertisingAdSize"
            .PropertyType = PropertyTypeEnum.List
            .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize)
            .Caption = "Advertising AdSize"
            .Description = "This list property displays the Advertising AdSize object for the AdSizeCode."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisingAdSizes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' Each RelationshipPair names a property of this schema first and a property of the
            ' target second. The local names are plain strings, so they must match Name values
            ' declared above exactly, and the compiler will not catch a rename.
            .Relationship.Add(New RelationshipPair("AdSizeCode", "AdSizeCode", True, ValuePropogationFlags.KeyValuesOnly))
            ' All five list properties in this schema use the SearchCriteria relationship type and
            ' the KeyValuesOnly propagation flag on every pair.
            .Relationship.RelationshipType = RelationshipTypeEnum.SearchCriteria
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(AdvertisingAdSize)
        ' ---- Advertisement (List) ----
        Dim Advertisement As New ListPropertyInfo
        With Advertisement
            .Name = "Advertisement"
            .PropertyType = PropertyTypeEnum.List
            .Type = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisement)
            .Caption = "Advertisement"
            .Description = "This list property provides a list of Advertisement based on the AdvertisementId."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.AdvertisingInfo.IAdvertisements)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' With AdvertisementId 42, for example, the related IAdvertisement is the one whose
            ' AdvertisementId is 42. Because MinOccurs is 0, having no such advertisement is
            ' allowed.
            .Relationship.Add(New RelationshipPair("AdvertisementId", "AdvertisementId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.SearchCriteria
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(Advertisement)
        ' ---- AgencyCustomerInfo (List) ----
        Dim AgencyCustomerInfo As New ListPropertyInfo
        With AgencyCustomerInfo
            .Name = "AgencyCustomerInfo"
            .PropertyType = PropertyTypeEnum.List
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
            .Caption = "Agency Customer Info"
            .Description = "This list property displays information about the agency customer."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            ' This relationship matches on two pairs. An AgencyMasterCustomerID of 000123 with an
            ' AgencySubCustomerID of 0 points at the ICustomer whose MasterCustomerId is 000123
            ' and whose SubCustomerId is 0.
            .Relationship.Add(New RelationshipPair("AgencyMasterCustomerID", "MasterCustomerId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.Add(New RelationshipPair("AgencySubCustomerID", "SubCustomerId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.SearchCriteria
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(AgencyCustomerInfo)
        ' ---- ExhibitionInfo (List) ----
        Dim ExhibitionInfo As New ListPropertyInfo
        ' ExhibitionInfo and LinkedProductInfo both target IProducts and both add OrganizationId
        ' and OrganizationUnitId pairs, which ties each product match to this record's
        ' organization and unit. ExhibitionInfo matches ExhibitionCode to ParentProduct, whereas
        ' LinkedProductInfo matches LinkedProductId to ProductId.
        With ExhibitionInfo
            .Name = "ExhibitionInfo"
            .PropertyType = PropertyTypeEnum.List
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .Caption = "Exhibition Information"
            .Description = "This list property displays information about the exhibition."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("ExhibitionCode", "ParentProduct", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.SearchCriteria
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(ExhibitionInfo)
        ' ---- LinkedProductInfo (List) ----
        Dim LinkedProductInfo As New ListPropertyInfo
        With LinkedProductInfo
            .Name = "LinkedProductInfo"
            .PropertyType = PropertyTypeEnum.List
            .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
            .Caption = "Linked Product Info"
            .Description = "This list property displays information about the linked product."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("LinkedProductId", "ProductId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.KeyValuesOnly))
            .Relationship.RelationshipType = RelationshipTypeEnum.SearchCriteria
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(LinkedProductInfo)
        ' ---- OrderDate ----
        Dim OrderDate As New DateValuePropertyInfo
        ' OrderDate and the four properties after it set neither ColumnName nor TypeRef, so this
        ' schema maps them to no column of ORDER_ADV_DETAIL. They are still typed, captioned and
        ' read/write like the column properties.
        With OrderDate
            .Name = "OrderDate"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Order Date"
            .Description = "This transient property displays the order date."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(OrderDate)
        ' ---- ProductCodeString ----
        Dim ProductCodeString As New StringValuePropertyInfo
        With ProductCodeString
            .Name = "ProductCodeString"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product Code"
            .Description = "This transient property displays the product code string."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(ProductCodeString)
        ' ---- ProductTypeCodeString ----
        Dim ProductTypeCodeString As New StringValuePropertyInfo
        With ProductTypeCodeString
            .Name = "ProductTypeCodeString"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Product Type Code"
            .Description = "This transient property displays the product type code."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
        End With
        oSchema.Add(ProductTypeCodeString)
        ' ---- IsParentUpdate ----
        Dim IsParentUpdate As New BooleanValuePropertyInfo
        ' IsParentUpdate and AllowAdDateSet are Boolean flags with no column, and both default to
        ' False, so neither is on unless a caller sets it.
        With IsParentUpdate
            .Name = "IsParentUpdate"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Is Parent Update"
            .Description = "This transient property allows bypassing property validations when setting child detail lines."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .DefaultValue = False
        End With
        oSchema.Add(IsParentUpdate)
        ' ---- AllowAdDateSet ----
        Dim AllowAdDateSet As New BooleanValuePropertyInfo
        With AllowAdDateSet
            .Name = "AllowAdDateSet"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.Value
            .Caption = "Allow AdDate Set"
            .Description = "This transient property is used internally to control the setting of the AdDate."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PUBLIC_READWRITE
            .DefaultValue = False
        End With
        oSchema.Add(AllowAdDateSet)

        ' Only at this point does the schema, holding every property added above, become reachable
        ' through the base class's Schemas collection.
        Schemas.Add(oSchema)

    End Sub

    ''' <summary>
    ''' This function is Shared, so it can be called on the type without an instance. It returns
    ''' descriptors for the item type resolved from IOrderAdvertisingDetail, not for this collection
    ''' class.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim t As Type
        Dim oPropDescs As System.ComponentModel.PropertyDescriptorCollection
        Dim oMI As System.Reflection.MethodInfo

        ' This resolves the same concrete item type that InitializeClass stores in _ItemType, but
        ' it does the lookup again, because a Shared method cannot read that instance field.
        t = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderAdvertisingDetail))

        'Retrieve a list of all the property descriptors and cache them for future use...
        oMI = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or _
                System.Reflection.BindingFlags.Public Or _
                System.Reflection.BindingFlags.FlattenHierarchy)

        ' GetMethod with Static, Public and FlattenHierarchy finds a public shared
        ' PropertyDescriptors declared on the item type or inherited from one of its base classes.
        ' The lookup is by name alone, so the item type should expose just one such method, and it
        ' must take no parameters, because Invoke passes none. When no such method exists,
        ' TypeDescriptor.GetProperties supplies the component model's descriptors for t instead.
        If oMI Is Nothing Then
            oPropDescs = System.ComponentModel.TypeDescriptor.GetProperties( _
                    t)
        Else
            ' Invoke with a Nothing target calls the shared method. CType then converts its
            ' result, so a method returning anything other than a PropertyDescriptorCollection
            ' raises InvalidCastException here.
            oPropDescs = CType(oMI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

        ' The function's return value is assigned through its own name, handing back unchanged the
        ' descriptors from whichever branch ran.
        PropertyDescriptors = oPropDescs

    End Function

End Class
End Namespace
