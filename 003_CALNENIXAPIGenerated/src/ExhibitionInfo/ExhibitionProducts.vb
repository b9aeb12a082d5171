' Holds a bindable, serializable collection of exhibition product business objects; most of its
' behaviour comes from BusinessObjectCollection. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface.
' InitializeSchema then builds one schema that maps item properties to columns of the XBT_PRODUCT
' table and declares three code lookups, seven related lists and one object property with no
' column. InitializeSchema reads _ListInterface, so it depends on InitializeClass having run
' first. The typed members cast between IExhibitionProduct and the base IBusinessObject, and
' Fill(ProductId) calls Filter.Reset, adds a ProductId filter entry, then calls the base Fill.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Collections.Generic
Imports [Global]
Imports CALNENIX.API.Core
Imports XBL = CALNENIX.API
Namespace ExhibitionInfo
''' <summary>
''' The attributes mark the collection for binary serialization and for data binding as a list; the
''' deserialization constructor below supports the Serializable attribute.
''' </summary>
<Serializable(), Bindable(True), Description("A collection of ExhibitionProduct objects."), ListBindable(True)>
Public Class ExhibitionProducts
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.ExhibitionInfo.IExhibitionProducts

    ''' <summary>
    ''' Creates an empty collection with no name or parent; InitializeClass gives it the default
    ''' name when Name is empty.
    ''' </summary>
    Public Sub New()
        MyBase.new
    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit identifiers straight to the base collection,
    ''' which keeps them.
    ''' </summary>
    Public Sub New( ByVal OrgId As String, ByVal OrgUnitId As String )
        MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Used when the collection is attached to a parent business object under a given name; the
    ''' name keeps InitializeClass from applying its default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As  CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor required by the Serializable attribute; all state is restored by
    ''' the base class from the serialization info.
    ''' </summary>
    Public Sub New( info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the identity and type information that the rest of the class and the base collection
    ''' rely on; the Item, Add and AddNew casts assume the resolved item type implements
    ''' IExhibitionProduct.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only an empty Name is replaced, so a name passed to the Name/ParentObject constructor is
        ' kept.
        If Name.Length = 0 Then
            Name = "ExhibitionProducts"
        End If
        ' Tags the collection as belonging to the ExhibitionInfo namespace of the API.
        CALNENIXNamespace = Enumerations.NamespaceEnum.ExhibitionInfo
        ' InitializeSchema reads this field to name its schema, so it must be set before the
        ' schema is built.
        _ListInterface = GetType(XBL.ExhibitionInfo.IExhibitionProducts)
        ' Resolves the concrete class behind the list interface at run time instead of naming it
        ' directly here.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(XBL.ExhibitionInfo.IExhibitionProduct)
        ' The concrete item type is resolved the same way; PropertyDescriptors uses the same
        ' lookup for its type.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub
  ''' <summary>
  ''' Returns the indexed ExhibitionProduct object.
  ''' </summary>
  ''' <param name="nIndex">The zero-based index of the member to be accessed.</param>
  ''' <value>An ExhibitionProduct object.</value>
  ''' <remarks>You can also access members of a collection by using the collection's name followed by an argument enclosed in brackets.</remarks>
  ''' <returns>An ExhibitionProduct object.</returns>
    Public ReadOnly Property Item(nIndex As Integer) As XBL.ExhibitionInfo.IExhibitionProduct Implements XBL.ExhibitionInfo.IExhibitionProducts.Item
        Get
            ' Starts as Nothing so that an out-of-range index yields Nothing rather than an
            ' exception.
            Dim lObj As XBL.ExhibitionInfo.IExhibitionProduct = Nothing
            ' Both bounds are checked against Items.Count, e.g. with three items, indexes 0 to 2
            ' return an item while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                ' CType throws if the stored object does not implement IExhibitionProduct.
                lObj = CType(MyBase.Item(nIndex), XBL.ExhibitionInfo.IExhibitionProduct)
            End If
            Return lObj
        End Get
    End Property

    ''' <summary>
    ''' Loads the collection for a single product: the Long id is turned into its string form, e.g.
    ''' 1234 becomes "1234", because Filter.Add takes string values.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ProductId As Long)
        ' Reset is called before the ProductId entry is added, so entries added to Filter earlier
        ' are not carried into this Fill.
        Filter.Reset()
        Filter.Add("ProductId", CStr(ProductId))
        ' Calls the inherited parameterless Fill, which runs with the filter just prepared.
        Fill()
    End Sub
    ''' <summary>
    ''' Returns the position of the added item as Count - 1 read after the base Add, e.g. with two
    ''' items already present it returns 2.
    ''' </summary>
    Public Overloads Function Add(Item As XBL.ExhibitionInfo.IExhibitionProduct) As Integer Implements XBL.ExhibitionInfo.IExhibitionProducts.Add
        ' DirectCast throws InvalidCastException if the item does not implement IBusinessObject; a
        ' Nothing item passes through the cast unchanged.
        MyBase.Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        Return MyBase.Count - 1
    End Function
    ''' <summary>
    ''' Shadows the base AddNew only to return the typed interface; the work is done by the base
    ''' method.
    ''' </summary>
    Public Shadows Function AddNew() As XBL.ExhibitionInfo.IExhibitionProduct Implements XBL.ExhibitionInfo.IExhibitionProducts.AddNew
        Return DirectCast(MyBase.AddNew(), XBL.ExhibitionInfo.IExhibitionProduct)
    End Function
    ''' <summary>
    ''' Shadows the base CreateNew; builds the object through BaseCreateNew and marks it as new
    ''' before returning it typed.
    ''' </summary>
    Public Shadows Function CreateNew() As XBL.ExhibitionInfo.IExhibitionProduct Implements XBL.ExhibitionInfo.IExhibitionProducts.CreateNew
        Dim lItem As IBusinessObject = MyBase.BaseCreateNew
        ' IsNewObjectFlag is set on the created object before it is returned, so the caller never
        ' gets it unmarked.
        lItem.IsNewObjectFlag = True
        Return DirectCast(lItem, XBL.ExhibitionInfo.IExhibitionProduct)
    End Function
    ''' <summary>
    ''' Typed wrapper over the base Remove; the same cast rules as Add apply to the argument.
    ''' </summary>
    Public Overloads Sub Remove(Item As XBL.ExhibitionInfo.IExhibitionProduct) Implements XBL.ExhibitionInfo.IExhibitionProducts.Remove
        MyBase.Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Describes every property of an exhibition product item as one schema; the schema is
    ''' registered only at the end, after all its properties are added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim lSchema As ISchema = New Schema
        ' The schema is named by the full name of the list interface, which InitializeClass must
        ' already have set.
        lSchema.Name = _ListInterface.FullName
        lSchema.ItemCaption = "Exhibition Product"
        ' The item properties with a ColumnName are bound to columns of this table.
        lSchema.TableName = "XBT_PRODUCT"
        lSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


            ' ProductId is required, has KeyPosition 1 so it is the first key column, and is
            ' limited to 0 through 999999999999, twelve digits.
            Dim lProductId As New LongValuePropertyInfo()
            With lProductId
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                .MaxValue = 999999999999
                ' Every one of the 33 entries in this schema is given AccessModifier Read.
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "NUMERIC_ID"
            End With
            lSchema.Add(lProductId)

            ' StartDate, EndDate, LastRegistrationDate and LastRefundDate are all marked required
            ' and share the datetime type reference.
            Dim lStartDate As New DateValuePropertyInfo()
            With lStartDate
                .Name = "StartDate"
                .ColumnName = "START_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Begin Date"
                .Description = "This value property displays the begin date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            lSchema.Add(lStartDate)

            Dim lEndDate As New DateValuePropertyInfo()
            With lEndDate
                .Name = "EndDate"
                .ColumnName = "END_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "End Date"
                .Description = "This value property displays the end date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            lSchema.Add(lEndDate)

            ' LastRegistrationDate and LastRefundDate are configured just like the start and end
            ' dates; the schema declares no ordering between any of these dates.
            Dim lLastRegistrationDate As New DateValuePropertyInfo()
            With lLastRegistrationDate
                .Name = "LastRegistrationDate"
                .ColumnName = "LAST_REGISTRATION_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Last Registration"
                .Description = "This value property displays the last day for registration."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            lSchema.Add(lLastRegistrationDate)

            Dim lLastRefundDate As New DateValuePropertyInfo()
            With lLastRefundDate
                .Name = "LastRefundDate"
                .ColumnName = "LAST_REFUND_DATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Last Refund"
                .Description = "This value property displays the last date you can get a refund."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            lSchema.Add(lLastRefundDate)

            ' EnforceInventoryFlag is a Boolean mapped through the YES_NO type reference and,
            ' unlike the date fields, is not marked required.
            Dim lEnforceInventoryFlag As New BooleanValuePropertyInfo()
            With lEnforceInventoryFlag
                .Name = "EnforceInventoryFlag"
                .ColumnName = "ENFORCE_INVENTORY_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Enforce Inventory"
                .Description = "This value property allows for the setting of the Enforce Inventory flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "YES_NO"
            End With
            lSchema.Add(lEnforceInventoryFlag)

            ' The facility master customer and sub customer below form the two-part key used by
            ' the FacilityCustomerInfo relationship further down.
            Dim lFacilityMasterCustomer As New StringValuePropertyInfo()
            With lFacilityMasterCustomer
                .Name = "FacilityMasterCustomer"
                .ColumnName = "FACILITY_MAST_CUST"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Facility ID"
                .Description = "This value property displays the facility customer ID."
                .IsValueType = True
                ' IsReadOnly.OnInsert is set only on the two facility customer fields and
                ' Location.
                .IsReadOnly.OnInsert = True
                ' The maximum length comes from a runtime application parameter rather than a
                ' fixed number, so it can differ per installation.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                ' The master customer value is configured for upper case and for left padding with
                ' the character 0, with an empty padding prefix.
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CUSTOMER_ID"
            End With
            lSchema.Add(lFacilityMasterCustomer)

            ' FacilitySubCustomer allows negative values: its range is -999 through 999.
            Dim lFacilitySubCustomer As New IntegerValuePropertyInfo()
            With lFacilitySubCustomer
                .Name = "FacilitySubCustomer"
                .ColumnName = "FACILITY_SUB_CUST"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the facility subcustomer ID."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "SUB_SEQUENCE"
            End With
            lSchema.Add(lFacilitySubCustomer)

            ' The badge counts share the COUNT_SMALL type reference and the range 0 through 99999.
            Dim lMinFreeBadgesPrimary As New IntegerValuePropertyInfo()
            With lMinFreeBadgesPrimary
                .Name = "MinFreeBadgesPrimary"
                .ColumnName = "MIN_FREE_BADGES_PRIMARY"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Min Primary Free Badges"
                .Description = "This value property displays the miniumum amount of free primary badges."
                .IsValueType = True
                ' MinFreeBadgesPrimary, MinFreeBadgesShare and FreeBadgesPer default to 0.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "COUNT_SMALL"
            End With
            lSchema.Add(lMinFreeBadgesPrimary)

            Dim lMinFreeBadgesShare As New IntegerValuePropertyInfo()
            With lMinFreeBadgesShare
                .Name = "MinFreeBadgesShare"
                .ColumnName = "MIN_FREE_BADGES_SHARE"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Min Shared Free Badges"
                .Description = "This value property displays the minimum number of free shared badges."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "COUNT_SMALL"
            End With
            lSchema.Add(lMinFreeBadgesShare)

            Dim lFreeBadgesPer As New IntegerValuePropertyInfo()
            With lFreeBadgesPer
                .Name = "FreeBadgesPer"
                .ColumnName = "FREE_BADGES_PER"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Free Badges per"
                .Description = "This value property displays how the amount of free badges to be given will be assesed."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "COUNT_SMALL"
            End With
            lSchema.Add(lFreeBadgesPer)

            ' FreeBadgePerSquareUnit has the same range as the other badge counts but, unlike
            ' them, no DefaultValue.
            Dim lFreeBadgePerSquareUnit As New IntegerValuePropertyInfo()
            With lFreeBadgePerSquareUnit
                .Name = "FreeBadgePerSquareUnit"
                .ColumnName = "FREE_BADGE_PER_SQ_UNIT"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Free Badge Per Square Unit"
                .Description = "This value property displays the free badges to be given per square foot of space purchased."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "COUNT_SMALL"
            End With
            lSchema.Add(lFreeBadgePerSquareUnit)

            ' PointsPerDollar is a Decimal limited to 0 through 999999.9999, allowing four decimal
            ' places.
            Dim lPointsPerDollar As New DecimalValuePropertyInfo()
            With lPointsPerDollar
                .Name = "PointsPerDollar"
                .ColumnName = "POINTS_PER_DOLLAR"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Points per Dollar"
                .Description = "This value property displays the points to be given per doller spent."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0D
                .MaxValue = 999999.9999D
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            lSchema.Add(lPointsPerDollar)

            ' PointsPerBooth is a Long because its maximum of 9999999999, ten digits, is larger
            ' than an Integer can hold.
            Dim lPointsPerBooth As New LongValuePropertyInfo()
            With lPointsPerBooth
                .Name = "PointsPerBooth"
                .ColumnName = "POINTS_PER_BOOTH"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Points per Booth"
                .Description = "This value property displays the amount of points to be given per booth purchased."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            lSchema.Add(lPointsPerBooth)

            ' PointsPerSquareUnit allows two decimal places, up to 99999999.99, and defaults to 0.
            Dim lPointsPerSquareUnit As New DecimalValuePropertyInfo()
            With lPointsPerSquareUnit
                .Name = "PointsPerSquareUnit"
                .ColumnName = "POINTS_PER_SQ_UNIT"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Points per Square Unit"
                .Description = "This value property displays the amount of points to be awarded per square unit."
                .IsValueType = True
                .DefaultValue = 0
                .MinValue = 0D
                .MaxValue = 99999999.99D
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            lSchema.Add(lPointsPerSquareUnit)

            ' PointsThisProduct is the only points field marked required; it still defaults to 0
            ' and has the same ten-digit range as PointsPerBooth.
            Dim lPointsThisProduct As New LongValuePropertyInfo()
            With lPointsThisProduct
                .Name = "PointsThisProduct"
                .ColumnName = "POINTS_THIS_PRODUCT"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Points for this Product"
                .Description = "This value property displays the amount of points to be awarded for the selected product."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 9999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "numeric"
            End With
            lSchema.Add(lPointsThisProduct)

            ' AddedBy is required while ChangedBy below is not; both are limited to 20 characters
            ' and configured for upper case.
            Dim lAddedBy As New StringValuePropertyInfo()
            With lAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            lSchema.Add(lAddedBy)

            ' AddedOn, like ChangedOn, is not marked required, unlike the four event dates above.
            Dim lAddedOn As New DateValuePropertyInfo()
            With lAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            lSchema.Add(lAddedOn)

            ' ChangedBy and ChangedOn map to the MODOPER and MODDATE columns and mirror AddedBy
            ' and AddedOn.
            Dim lChangedBy As New StringValuePropertyInfo()
            With lChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "USER_ID"
            End With
            lSchema.Add(lChangedBy)

            Dim lChangedOn As New DateValuePropertyInfo()
            With lChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "datetime"
            End With
            lSchema.Add(lChangedOn)

            ' ConcurrencyId has the same 0 through 999999999999 range as ProductId but is neither
            ' required nor part of the key.
            Dim lConcurrencyId As New LongValuePropertyInfo()
            With lConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "CONCURRENCY_ID"
            End With
            lSchema.Add(lConcurrencyId)


            ' Location is limited to 24 characters and is read-only on insert like the facility
            ' customer fields.
            Dim lLocation As New StringValuePropertyInfo()
            With lLocation
                .Name = "Location"
                .ColumnName = "LOCATION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Location"
                .Description = "This value property displays the location of the show."
                .IsValueType = True
                .IsReadOnly.OnInsert = True
                .MaxLength = 24
                .AccessModifier = Enumerations.AccessModifiers.Read
                .TypeRef = "varchar"
            End With
            lSchema.Add(lLocation)

            ' Code properties carry AppCode values; the Subsystem and Type parameters select the
            ' code table, here subsystem XBT and type BOOTH_TYPE.
            Dim lBoothTypeCode As New CodePropertyInfo()
            With lBoothTypeCode
                .Name = "BoothTypeCode"
                .ColumnName = "BOOTH_TYPE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Booth Type"
                .Description = "This code property displays the Booth Type code."
                .AccessModifier = Enumerations.AccessModifiers.Read
                ' Each CodeParameter here is created with False as its third argument.
                .Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
                .Parameters.Add(New CodeParameter("Type", "BOOTH_TYPE", False))
            End With
            lSchema.Add(lBoothTypeCode)


            ' FreeBadgeRuleCode uses the BADGE_PER code type and, unlike BoothTypeCode, is
            ' required.
            Dim lFreeBadgeRuleCode As New CodePropertyInfo()
            With lFreeBadgeRuleCode
                .Name = "FreeBadgeRuleCode"
                .ColumnName = "FREE_BADGE_RULE_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Free Badge Rule"
                .Description = "This code property displays the Free Badge Rule code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
                .Parameters.Add(New CodeParameter("Type", "BADGE_PER", False))
        End With
            lSchema.Add(lFreeBadgeRuleCode)

            ' BoothPricingCode uses the BOOTH_PRICING code type and is required as well.
            Dim lBoothPricingCode As New CodePropertyInfo()
            With lBoothPricingCode
                .Name = "BoothPricingCode"
                .ColumnName = "BOOTH_PRICING_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Booth Pricing"
                .Description = "This code property displays the Booth Pricing code."
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Read
                .Parameters.Add(New CodeParameter("Subsystem", "XBT", False))
                .Parameters.Add(New CodeParameter("Type", "BOOTH_PRICING", False))
            End With
            lSchema.Add(lBoothPricingCode)

            ' CustomerPoints is a child list linked through ProductId, with AutoDelete set and no
            ' caption.
            Dim lCustomerPoints As New ListPropertyInfo()
            With lCustomerPoints
                .Name = "CustomerPoints"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the points for the customer."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints)
                .Relationship.MinOccurs = 0
                ' MinOccurs and MaxOccurs are both 0 on the many-valued lists, while the two
                ' single-record lookups below use MaxOccurs 1.
                .Relationship.MaxOccurs = 0
                ' The pair joins this item's ProductId to ProductId on the target; PropogateNever
                ' is passed as the propagation flag.
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                .Relationship.AutoDelete = True 
                ' ParentToChildren is used for CustomerPoints, Locations and SpaceReductionFees;
                ' the other four lists use ChildToParent.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentToChildren
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lCustomerPoints)

            ' Locations follows the same ProductId, AutoDelete and ParentToChildren pattern as
            ' CustomerPoints.
            Dim lLocations As New ListPropertyInfo()
            With lLocations
                .Name = "Locations"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Locations"
                .Description = "This list property displays the locations."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductLocations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                .Relationship.AutoDelete = True 
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentToChildren
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lLocations)

            ' SpaceReductionFees follows the same pattern and also has an empty caption.
            Dim lSpaceReductionFees As New ListPropertyInfo()
            With lSpaceReductionFees
                .Name = "SpaceReductionFees"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFees)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = ""
                .Description = "This list property displays the space reduction fees."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceReductionFees)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                .Relationship.AutoDelete = True 
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ParentToChildren
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lSpaceReductionFees)

            ' ProductInfo has a single-item type (IProduct) but targets the IProducts collection,
            ' with MaxOccurs 1 for a single matching product record.
            Dim lProductInfo As New ListPropertyInfo()
            With lProductInfo
                .Name = "ProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "ProductInfo"
                .Description = "This list property displays information about the product."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                ' ProductInfo and FacilityCustomerInfo are the only lists declared ChildToParent
                ' without AutoDelete.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToParent
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lProductInfo)

            ' BoothRequests is declared ChildToParent yet still has AutoDelete set, like
            ' ProductBooths below.
            Dim lBoothRequests As New ListPropertyInfo()
            With lBoothRequests
                .Name = "BoothRequests"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Booth Requests"
                .Description = "This list property displays the booth requests."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionBoothRequests)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                .Relationship.AutoDelete = True 
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToParent
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lBoothRequests)


            ' FacilityCustomerInfo joins on two columns at once, so both facility fields take part
            ' in matching the customer.
            Dim lFacilityCustomerInfo As New ListPropertyInfo()
            With lFacilityCustomerInfo
                .Name = "FacilityCustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Facility Customer Info"
                .Description = "This list property displays information about the facility."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The master customer field is matched to MasterCustomerId on the customer side.
                .Relationship.Add(New RelationshipPair("FacilityMasterCustomer", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                ' The sub customer field is matched to SubCustomerId on the customer side.
                .Relationship.Add(New RelationshipPair("FacilitySubCustomer", "SubCustomerId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToParent
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lFacilityCustomerInfo)

            ' ProductBooths uses ProductId with AutoDelete and ChildToParent, the same settings as
            ' BoothRequests.
            Dim lProductBooths As New ListPropertyInfo()
            With lProductBooths
                .Name = "ProductBooths"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
                .PropertyType = Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Product Booths"
                .Description = "This list property displays the booth products."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProductBooths)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("ProductId", "ProductId", True, Enumerations.ValuePropogationFlags.PropogateNever))
                .Relationship.AutoDelete = True 
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.ChildToParent
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lProductBooths)

            ' SpaceCredits is an object-valued property with no ColumnName, so it is not bound to
            ' an XBT_PRODUCT column.
            Dim lSpaceCredits As New ObjectValuePropertyInfo()
            With lSpaceCredits
                .Name = "SpaceCredits"
                .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
                .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Space Credits"
                .Description = "This transient property displays the space credits."
                ' It is flagged as a value property even though its type is a collection
                ' interface.
                .IsValueType = True 
                .AccessModifier = Enumerations.AccessModifiers.Read
            End With
            lSchema.Add(lSpaceCredits)

        ' Registers the finished schema; nothing is added to it after this point.
        Schemas.Add(lSchema)
    End Sub
    ''' <summary>
    ''' Shared, so binding code can get the item property descriptors without having an instance of
    ''' the collection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Uses the same interface-to-type lookup as InitializeClass, so the descriptors describe
        ' the concrete item class.
        Dim lType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionProduct))
        ' FlattenHierarchy lets a public static PropertyDescriptors declared on a base class of
        ' the item type be found too.
        Dim lMethod As MethodInfo = lType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        ' When the item type has no such method, the standard TypeDescriptor properties of that
        ' type are returned instead.
        If lMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(lType)
        Else
            ' The method is static, so it is invoked with no target object and no arguments, and
            ' its result is cast to PropertyDescriptorCollection.
            Return CType(lMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

End Class
End Namespace
