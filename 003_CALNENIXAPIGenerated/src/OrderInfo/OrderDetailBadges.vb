' Defines a typed collection of order-detail badge records, built on a general business-object
' collection base. InitializeClass maps the collection and item interfaces to concrete API types.
' InitializeSchema registers a schema that ties each property to a column of ORDER_DETAIL_BADGE,
' with three key columns, value ranges, capitalization rules, code lookups and two related lists.
' Fill loads rows by setting filter entries for the three key properties and then calling the base
' Fill. The typed Item, Add, AddNew, CreateNew and Remove members forward to the base collection
' under the badge interfaces, and PropertyDescriptors gives the item type's descriptors to data
' binding.
Namespace OrderInfo

    ''' <summary>
    ''' The attributes mark the collection as serializable and as bindable, both as a list and as a
    ''' whole, so designers and binding sources can treat it as a data source; the description text
    ''' is what a designer shows for the type.
    ''' </summary>
    <Global.System.Serializable(), _
        Global.System.ComponentModel.Description("A collection of OrderDetailBadge objects."), _
        Global.System.ComponentModel.ListBindable(True), _
        Global.System.ComponentModel.Bindable(True)> _
    Public Class OrderDetailBadges

        Inherits Core.BusinessObjectCollection
        Implements API.OrderInfo.IOrderDetailBadges

#Region " Constructors "
        ''' <summary>
        ''' The parameterless constructor adds no setup of its own. Any defaults, such as the
        ''' collection name set in InitializeClass, come from the base type's construction path.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Passes the organization and organization-unit identifiers unchanged to the base
        ''' constructor; this class does not use them anywhere else.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Creates the collection under a given name and attaches it to a parent business object;
        ''' the base constructor receives both. A non-empty name here is kept, because
        ''' InitializeClass supplies the default name only when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' The signature taking SerializationInfo and StreamingContext is the one .NET
        ''' serialization formatters call when a type supplies its own serialization data. It adds
        ''' nothing here, so all restored state comes from the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Sets the identity and type mappings the base collection relies on. The list and item
        ''' interfaces are recorded, then each is resolved through App.GetAPITypeForInterface to the
        ''' concrete type that implements it. The schema built in InitializeSchema names itself
        ''' after _ListInterface, so that field must be set before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' A caller-supplied name, for example from the Name/ParentObject constructor, is kept;
            ' only an empty name is replaced with the default.
            If Me.Name.Length = 0 Then
                Me.Name = "OrderDetailBadges"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
            Me._ListInterface = GetType(API.OrderInfo.IOrderDetailBadges)
            ' _ListType and _ItemType hold concrete types looked up at run time rather than fixed
            ' here, so whichever type App maps to each interface is the one the base collection
            ' works with.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(API.OrderInfo.IOrderDetailBadge)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Shadows the base indexer with one typed as the badge interface. Because it shadows
        ''' rather than overrides, code that holds the object as the base collection type reaches
        ''' the base indexer instead. An index outside the list returns Nothing instead of throwing:
        ''' with three items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.OrderInfo.IOrderDetailBadge Implements API.OrderInfo.IOrderDetailBadges.Item
            Get
                ' VB's And evaluates both comparisons. Both are plain integer tests, so the only
                ' effect is that the bounds check needs both to pass.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return Me.Items(nIndex)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Shadows Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, ByVal BadgeSeq As Integer) Implements API.OrderInfo.IOrderDetailBadges.Fill
            ' Resetting first means the filter holds only the three entries added below, not
            ' entries left from an earlier Fill on the same collection.
            Filter.Reset()
            Filter.Add("OrderNumber", OrderNumber)
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            Filter.Add("BadgeSeq", CStr(BadgeSeq))

            ' The base Fill takes no arguments, so whatever it loads depends on the filter state
            ' prepared just above.
            MyBase.Fill()
        End Sub
        ''' <summary>
        ''' Adds an existing badge and returns Count - 1, the position of the last item. For
        ''' example, adding to an empty collection gives Count 1 and a return value of 0. That value
        ''' is the new item's index only if the base Add places it at the end.
        ''' </summary>
        Public Function Add(ByVal Item As API.OrderInfo.IOrderDetailBadge) As Integer Implements API.OrderInfo.IOrderDetailBadges.Add
            MyBase.Add(Item)
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' Shadows the base AddNew only to return the badge interface type; creating and adding the
        ''' item is left to the base AddNew.
        ''' </summary>
        Public Shadows Function AddNew() As API.OrderInfo.IOrderDetailBadge Implements API.OrderInfo.IOrderDetailBadges.AddNew
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' Unlike AddNew, this builds a new item without calling Add, so the object is not in this
        ''' collection unless the caller adds it. It is marked as a new object before it is
        ''' returned.
        ''' </summary>
        Public Function CreateNew() As API.OrderInfo.IOrderDetailBadge Implements API.OrderInfo.IOrderDetailBadges.CreateNew
            Dim anObject As Core.IBusinessObject = MyBase.BaseCreateNew()
            ' The flag is set here because BaseCreateNew alone does not set it in this code;
            ' without it the object would not be marked as new.
            anObject.IsNewObjectFlag = True
            Return anObject
        End Function

        ''' <summary>
        ''' Shadows the base Remove with a badge-typed parameter and forwards the item unchanged to
        ''' the base Remove.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As API.OrderInfo.IOrderDetailBadge) Implements API.OrderInfo.IOrderDetailBadges.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

        ''' <summary>
        ''' Builds the single schema for this collection and registers it with Schemas only after
        ''' every property is added. Each property links a name to a column and carries its caption,
        ''' length or range, capitalization and access rules. Properties are added in a fixed order,
        ''' so anything that reads the schema by position sees them in the order listed here.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema's name is the full name of the list interface, so it depends on
            ' InitializeClass having set _ListInterface first.
            Dim objSchema As Core.ISchema = New Core.Schema
            objSchema.Name = _ListInterface.FullName
            objSchema.ItemCaption = "Order Detail Badge"
            objSchema.TableName = "ORDER_DETAIL_BADGE"
            objSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

            Dim oStringValuePropertyInfo As Core.StringValuePropertyInfo
            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1, 2 and 3 on OrderNumber, OrderLineNumber and BadgeSeq form the
                ' composite key, the same three values Fill filters on.
                .KeyPosition = 1
                .MaxLength = 10
                ' The order number is limited to 10 characters and set to be padded on the left
                ' with '0', with a separate padding prefix setting; how the padding is applied is
                ' left to the base property-info type.
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = "1"
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "ORDER_NO"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            Dim oIntegerValuePropertyInfo As Core.IntegerValuePropertyInfo
            oIntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo()
            With oIntegerValuePropertyInfo
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Line numbers are held between -999 and 999, so the range allows negative values
                ' as well as positive ones.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "numeric"
            End With
            objSchema.Add(oIntegerValuePropertyInfo)

            oIntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo()
            With oIntegerValuePropertyInfo
                .Name = "BadgeSeq"
                .ColumnName = "BADGE_SEQ"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Badge Sequence"
                .Description = "This value property displays the badge sequence."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' The badge sequence allows four digits each way, -9999 to 9999, one more digit
                ' than the order line number.
                .MinValue = -9999
                .MaxValue = 9999
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "SUB_SEQUENCE"
            End With
            objSchema.Add(oIntegerValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                ' FirstName is optional with a 40-character limit, while FullName below is
                ' required and allows 80 characters.
                .Name = "FirstName"
                .ColumnName = "FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "First Name"
                .Description = "This value property displays the customer's first name."
                .IsValueType = True
                .MaxLength = 40
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "varchar"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "FullName"
                .ColumnName = "FULL_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Full Name"
                .Description = "This value property displays the customer's full name."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "FULL_NAME"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "CompanyName"
                .ColumnName = "COMPANY_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Company"
                .Description = "This value property displays the company name."
                .IsValueType = True
                .MaxLength = 60
                ' Title capitalization is set for CompanyName, City, State and LastName; the name
                ' fields FirstName, FullName and Nickname have no capitalization rule.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Title
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "COMPANY_NAME"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            Dim oDateValuePropertyInfo As Core.DateValuePropertyInfo
            oDateValuePropertyInfo = New Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "PrintDate"
                .ColumnName = "PRINT_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Print Date"
                .Description = "This value property displays the print date."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "datetime"
            End With
            objSchema.Add(oDateValuePropertyInfo)

            oIntegerValuePropertyInfo = New Core.IntegerValuePropertyInfo()
            With oIntegerValuePropertyInfo
                .Name = "PrintCount"
                .ColumnName = "PRINT_COUNT"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Print Count"
                .Description = "This value property displays the print count."
                .IsValueType = True
                ' Print count allows -99999 to 99999. PrintCount and PrintDate are both optional,
                ' so a badge row need not have a print record.
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "COUNT_SMALL"
            End With
            objSchema.Add(oIntegerValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "City"
                .ColumnName = "CITY"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "City"
                .Description = "This value property displays the city."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = Enumerations.CapitalizationRuleEnum.Title
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "ADDRESS_CITY"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "State"
                .ColumnName = "STATE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "State"
                .Description = "This value property displays the state."
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = Enumerations.CapitalizationRuleEnum.Title
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "ADDRESS_CITY"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "PostalCode"
                .ColumnName = "POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Postal Code"
                .Description = "This value property displays the postal code."
                .IsValueType = True
                .MaxLength = 15
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "POSTAL_CODE"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required but ChangedBy is not, so a record can exist without a
                ' last-modifier. Both are limited to 20 characters and converted to upper case.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oDateValuePropertyInfo = New Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "datetime"
            End With
            objSchema.Add(oDateValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "USER_ID"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oDateValuePropertyInfo = New Core.DateValuePropertyInfo()
            With oDateValuePropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "datetime"
            End With
            objSchema.Add(oDateValuePropertyInfo)

            Dim oLongValuePropertyInfo As Core.LongValuePropertyInfo
            oLongValuePropertyInfo = New Core.LongValuePropertyInfo()
            With oLongValuePropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                ' ConcurrencyId ranges from 0 to 999999999999, twelve digits, which is why it uses
                ' a Long property rather than an Integer one.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "CONCURRENCY_ID"
            End With
            objSchema.Add(oLongValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "BoothNumber"
                .ColumnName = "BOOTH_NO"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Booth Number"
                .Description = "This value property displays the booth number."
                .IsValueType = True
                .MaxLength = 9
                ' Booth numbers are upper-cased and limited to 9 characters.
                .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "BOOTH_NUMBER"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            Dim oBooleanValuePropertyInfo As Core.BooleanValuePropertyInfo
            oBooleanValuePropertyInfo = New Core.BooleanValuePropertyInfo()
            With oBooleanValuePropertyInfo
                .Name = "PaidFlag"
                .ColumnName = "PAID_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Paid"
                .Description = "This value property allows for the setting of the Paid flag."
                .IsValueType = True
                ' PaidFlag defaults to False, so a new badge starts as unpaid unless it is set.
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "YES_NO"
            End With
            objSchema.Add(oBooleanValuePropertyInfo)

            oLongValuePropertyInfo = New Core.LongValuePropertyInfo()
            With oLongValuePropertyInfo
                .Name = "RelatedProductId"
                .ColumnName = "RELATED_PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Related Product Id"
                .Description = "This value property displays the Related Product Id."
                .IsValueType = True
                ' RelatedProductId sets a minimum of 0, but MeetingBadgeConfigMasterId below sets
                ' only a maximum and leaves its lower bound to the base property-info type.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(oLongValuePropertyInfo)

            oLongValuePropertyInfo = New Core.LongValuePropertyInfo()
            With oLongValuePropertyInfo
                ' This id is the value that joins a badge to its field layout through the
                ' BadgeFields list defined further down.
                .Name = "MeetingBadgeConfigMasterId"
                .ColumnName = "MTG_BADGE_CONFIG_MASTER_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Meeting Badge Config Master Id"
                .Description = "Meeting Badge Config Master Id"
                .IsValueType = True
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "NUMERIC_ID"
            End With
            objSchema.Add(oLongValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "Nickname"
                .ColumnName = "NICKNAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Nickname"
                .Description = ""
                .IsValueType = True
                .MaxLength = 60
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "varchar"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "LastName"
                .ColumnName = "LAST_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Last Name"
                .Description = ""
                .IsValueType = True
                .MaxLength = 80
                .Capitalization = Enumerations.CapitalizationRuleEnum.Title
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "LAST_NAME"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            oStringValuePropertyInfo = New Core.StringValuePropertyInfo()
            With oStringValuePropertyInfo
                .Name = "PrimaryJobTitle"
                .ColumnName = "PRIMARY_JOB_TITLE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Primary Job Title"
                .Description = "Primary Job Title"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .TypeRef = "varchar"
            End With
            objSchema.Add(oStringValuePropertyInfo)

            Dim oCodePropertyInfo As Core.CodePropertyInfo
            oCodePropertyInfo = New Core.CodePropertyInfo()
            With oCodePropertyInfo
                .Name = "BadgeTypeCode"
                .ColumnName = "BADGE_TYPE_CODE"
                .IsValueType = True
                ' Code properties store a code value and look up its entry through the Subsystem
                ' and Type parameters. Badge type codes come from subsystem MTG, type BADGE_TYPE,
                ' and a badge type is required.
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(Core.AppCode)
                .Caption = "Badge Type"
                .Description = "This code property displays the Badge Type code."
                ' BadgeTypeCode and CountryCode are given the Foreign fill priority; RateCode sets
                ' no fill priority, so it uses whatever default the property-info type has.
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Foreign
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .Parameters.Add(New Core.CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New Core.CodeParameter("Type", "BADGE_TYPE", False))
            End With
            objSchema.Add(oCodePropertyInfo)

            oCodePropertyInfo = New Core.CodePropertyInfo()
            With oCodePropertyInfo
                .Name = "CountryCode"
                .ColumnName = "COUNTRY_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                ' CountryCode uses the CountryCode type and, unlike the two AppCode properties,
                ' passes no subsystem or type parameters.
                .Type = GetType(Core.CountryCode)
                .Caption = "Country Code"
                .Description = "This code property displays the Country code."
                .DatabaseFillPriority = Enumerations.DatabasePropertyLoadPriority.Foreign
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
            End With
            objSchema.Add(oCodePropertyInfo)

            oCodePropertyInfo = New Core.CodePropertyInfo()
            With oCodePropertyInfo
                .Name = "RateCode"
                .ColumnName = "RATE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
                .Type = GetType(Core.AppCode)
                .Caption = "Rate Code"
                .Description = ""
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                ' Rate codes come from subsystem MTG, type RATE, and are optional.
                .Parameters.Add(New Core.CodeParameter("Subsystem", "MTG", False))
                .Parameters.Add(New Core.CodeParameter("Type", "RATE", False))
            End With
            objSchema.Add(oCodePropertyInfo)

            Dim oListPropertyInfo As Core.ListPropertyInfo
            oListPropertyInfo = New Core.ListPropertyInfo()
            With oListPropertyInfo
                ' Links each badge to its owning order line. The two relationship pairs match
                ' OrderNumber and OrderLineNumber on both sides, and MinOccurs 0 with MaxOccurs 1
                ' allows at most one order detail per badge.
                .Name = "OrderDetail"
                .Type = GetType(API.OrderInfo.IOrderDetail)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Order Detail"
                .Description = "This list property displays the order detail linked to this badge."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' ValuePropogationFlags.All is set on each key pair, so both matched values take
                ' part in propagation between the badge and its order detail.
                .Relationship.Add(New Core.RelationshipPair("OrderNumber", "OrderNumber", True, Enumerations.ValuePropogationFlags.All))
                .Relationship.Add(New Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentObject
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
            End With
            objSchema.Add(oListPropertyInfo)

            oListPropertyInfo = New Core.ListPropertyInfo()
            With oListPropertyInfo
                .Name = "BadgeFields"
                ' BadgeFields points to the meeting badge config detail collection, joined on
                ' MeetingBadgeConfigMasterId alone. Its MaxOccurs is 0, unlike OrderDetail's 1.
                .Type = GetType(API.MeetingInfo.IMeetingBadgeConfigDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Badge Fields"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(API.MeetingInfo.IMeetingBadgeConfigDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New Core.RelationshipPair("MeetingBadgeConfigMasterId", "MeetingBadgeConfigMasterId", True, Enumerations.ValuePropogationFlags.All))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentObject
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
            End With
            objSchema.Add(oListPropertyInfo)

            Dim oIntegerPropertyInfo As Core.IntegerValuePropertyInfo
            oIntegerPropertyInfo = New Core.IntegerValuePropertyInfo()
            With oIntegerPropertyInfo
                ' PaidBadgeQuantity is the only value property here with no ColumnName, so it is
                ' not mapped to a table column; it defaults to 1.
                .Name = "PaidBadgeQuantity"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Paid Badge Quantity"
                .Description = "This transient property displays the paid badge quantity."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.PublicGet
                .DefaultValue = 1
            End With
            objSchema.Add(oIntegerPropertyInfo)

            ' Registering the schema is the final step, so a schema is added only after it is
            ' fully built.
            Schemas.Add(objSchema)

        End Sub

        ''' <summary>
        ''' Use this static function to return this component's property descriptors so you
        ''' can bind them to your visual components
        ''' </summary>
        ''' <Remarks>In order to allow our control component to better bind to our business object, we create some
        ''' basic  behavior that will
        ''' allow the runtime host to appropriately respond to a given property in the class at runtime and at designtime.
        ''' </Remarks>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Resolves the concrete item type from the badge interface at run time, then looks for
            ' a public static PropertyDescriptors method on it. FlattenHierarchy lets an inherited
            ' static method count too. If one is found it is invoked with no instance and no
            ' arguments, and its result is returned. If none is found, the descriptors come from
            ' TypeDescriptor.GetProperties on the same type, which lists its public properties.
            Dim objAPIType As Type = App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderDetailBadge))
            Dim objMethod As Reflection.MethodInfo = objAPIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static + Reflection.BindingFlags.Public + Reflection.BindingFlags.FlattenHierarchy)
            If objMethod Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(objAPIType)
            Else
                Return objMethod.Invoke(Nothing, Nothing)
            End If
        End Function

    End Class


End Namespace
