' Defines a strongly typed, bindable collection of rate structure default records built on the
' shared business-object collection base. Its Item, Add, AddNew, CreateNew and Remove members
' convert between the item interface and the base IBusinessObject type. InitializeClass sets the
' default name and namespace, records the list and item interfaces, and resolves their concrete
' types at run time through the application's interface-to-type lookup. InitializeSchema builds
' one schema that maps the RATE_STRUCTURE_DEFAULT table's columns to value, code-lookup and
' relationship properties; it reads the list interface stored by InitializeClass, so that method
' has to run first. Fill by ID narrows the shared Filter and then hands off to the parameterless
' Fill, and the shared PropertyDescriptors method exposes the item type's descriptors without
' needing an instance.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Enumerations
Imports COL = CALNENIX.API.Core

Namespace ProductInfo

    ''' <summary>
    ''' The ComponentModel attributes mark the class as bindable and as a list that designers may
    ''' bind to. Serializable, together with the (info, context) constructor, lets the runtime's
    ''' serializers rebuild an instance.
    ''' </summary>
    <System.Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of RateStructureDefault objects.")>
    Public Class RateStructureDefaults
        Inherits BusinessObjectCollection
        Implements IRateStructureDefaults

#Region "Constructors"

        ''' <summary>
        ''' Creates a new instance of a collection.
        ''' </summary>
        Public Sub New()
            ' Each constructor only forwards to the matching base constructor. None of them sets
            ' Name, the list and item types or the schema; that setup lives in the InitializeClass
            ' and InitializeSchema overrides below.
            MyBase.New()
        End Sub 'New

        ''' <summary>
        ''' Creates a new instance of a collection scoped to the specified organization and org unit IDs.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' The org and org unit IDs go to the base constructor untouched. This class neither
            ' checks them nor uppercases them, even though the schema below declares both as
            ' uppercase with a maximum length of 8.
            MyBase.New(OrgId, OrgUnitId)
        End Sub 'New (OrgId, OrgUnitId)

        ''' <summary>
        ''' Creates a new instance of a collection scoped to the specified object as either the collection's parent or child.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                       ByVal ParentObject As IBusinessObject)
            ' Name is handed to the base unchanged; InitializeClass replaces an empty Name with
            ' "RateStructureDefaults" and leaves any other value alone.
            MyBase.New(Name, ParentObject)
        End Sub 'New (Name, ParentObject)

        ''' <summary>
        ''' Deserializes a serialized collection.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext) 'New
            ' This constructor serves the runtime's serialization machinery rather than ordinary
            ' callers. The class declares no fields of its own, so whatever is restored comes
            ' through the base constructor.
            MyBase.New(info, context)
        End Sub 'New

        ''' <summary>
        ''' Overrides the base hook that fixes the collection's identity: its name, its namespace,
        ''' and the interface and concrete types for the list and for its items. InitializeSchema
        ''' reads _ListInterface, so these assignments must already be in place before the schema is
        ''' built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced, so a non-empty name is kept, such as one passed to
            ' the (Name, ParentObject) constructor. A Name of Nothing would make the Length call
            ' throw instead of falling through to the default.
            If Me.Name.Length = 0 Then
                Me.Name = "RateStructureDefaults"
            End If

            ' Tags the collection with the ProductInfo value of the namespace enumeration, which
            ' matches the Namespace block this class sits in.
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ProductInfo
            ' The concrete classes are never named in this file. GetAPITypeForInterface maps each
            ' interface to the type the application provides for it, so this code depends only on
            ' the interfaces. The shared PropertyDescriptors method repeats the same lookup for
            ' the item interface because it has no instance fields to read.
            _ListInterface = GetType(IRateStructureDefaults)
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IRateStructureDefault)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer that shadows the base Item by signature. It returns the element as
        ''' IRateStructureDefault, or Nothing when the index falls outside the list.
        ''' </summary>
        Public Overloads ReadOnly Property Item(nIndex As Integer) As IRateStructureDefault Implements IRateStructureDefaults.Item
            Get

                ' Both bounds are checked before Items is touched, so a bad index yields Nothing
                ' instead of an out-of-range exception. With three items, indexes 0, 1 and 2 pass;
                ' 3 and -1 fail the test and fall through to the final Return.
                If nIndex >= 0 And
                   nIndex < Items.Count Then

                    ' DirectCast performs no conversion. An element whose type does not implement
                    ' IRateStructureDefault therefore throws InvalidCastException here rather than
                    ' returning Nothing.
                    Return DirectCast(Items(nIndex), IRateStructureDefault)

                End If

                ' Callers must test the result for Nothing, because that is the only signal of an
                ' out-of-range index; no exception is raised for that case.
                Return Nothing

            End Get
        End Property


#End Region

#Region "Methods"


        ''' <summary>
        ''' Retrieves a collection of Rate Structure Defaults for the specified Rate Structure Default ID.
        ''' </summary>
        ''' <param name="RateStructureDefaultId">Identifies the specific rate structure default(s) to retrieve.</param>
        ''' <remarks>This method fills the object's data member collection.</remarks>
        Public Overridable Overloads Sub Fill(ByVal RateStructureDefaultId As Long)

            ' The filter is reset first so that only the criterion added on the next line shapes
            ' this fill, rather than criteria left over from an earlier call or set by the caller.
            Me.Filter.Reset()
            ' The criterion is keyed by the property name RateStructureDefaultId as declared in
            ' the schema, not by the column name RATE_STRUCTURE_DEFAULT_ID. Option Strict requires
            ' CStr to pass the Long as text, so an ID of 42 is added as "42".
            Me.Filter.Add("RateStructureDefaultId", CStr(RateStructureDefaultId))
            ' The loading itself is left to the parameterless overload, reached through Me, so
            ' that overload runs with the single criterion just set. An override of that overload
            ' also governs this path.
            Me.Fill()

        End Sub 'Fill (RateStructureDefaultId)

        ''' <summary>
        ''' Casts the typed item to IBusinessObject for the base Add. An argument of Nothing casts
        ''' to Nothing and is passed on unchanged, and an object that does not implement
        ''' IBusinessObject throws InvalidCastException here.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IRateStructureDefault) As Integer Implements IRateStructureDefaults.Add

            MyBase.Add(DirectCast(Item, IBusinessObject))
            ' The index is computed from Count after the base call rather than returned by it. If
            ' the collection holds five items afterwards, the method returns 4, which is the new
            ' item's position only when the base Add appends at the end.
            Return Me.Count - 1

        End Function

        ''' <summary>
        ''' Delegates creation to the base AddNew and only narrows its result to the item interface.
        ''' The cast throws if the base hands back an object of another type.
        ''' </summary>
        Public Overloads Function AddNew() As IRateStructureDefault Implements IRateStructureDefaults.AddNew

            Return DirectCast(MyBase.AddNew(), IRateStructureDefault)

        End Function 'AddNew

        ''' <summary>
        ''' Unlike AddNew, this method makes no Add call of its own. It obtains an item from
        ''' BaseCreateNew and marks it as new, so a caller who wants the item in this list passes it
        ''' to Add.
        ''' </summary>
        Public Function CreateNew() As IRateStructureDefault Implements IRateStructureDefaults.CreateNew

            Dim objItem As IBusinessObject = MyBase.BaseCreateNew()

            ' The flag is set before the object reaches the caller, so the item leaves this method
            ' already marked as a new record.
            objItem.IsNewObjectFlag = True


            ' This is the same narrowing cast as in AddNew. It relies on the item type resolved in
            ' InitializeClass implementing IRateStructureDefault, and otherwise throws
            ' InvalidCastException.
            Return DirectCast(objItem, IRateStructureDefault)

        End Function

        ''' <summary>
        ''' Widens the typed item to IBusinessObject and leaves the removal to the base. This method
        ''' adds no check of its own for an item that is absent or Nothing.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IRateStructureDefault) Implements IRateStructureDefaults.Remove

            MyBase.Remove(DirectCast(Item, IBusinessObject))

        End Sub 'Remove

#End Region

#Region "Schema"

        ''' <summary>
        ''' Builds the single schema that describes each record: value properties for the table's
        ''' columns come first, then code-lookup properties, then list properties that link a record
        ''' to customers, membership groups, products and recognition structures. Every property
        ''' declared here uses the ReadOnly access modifier. Relationship pairs refer to properties
        ''' by Name, while the lookups that pass True refer to ColumnName values such as ORG_ID, so
        ''' renaming either kind of identifier means updating those references too.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim objSchema As ISchema

            objSchema = New Schema()
            ' The schema takes its name from the list interface's full name, so this line depends
            ' on InitializeClass having already set _ListInterface. If that field were still
            ' Nothing, FullName would throw NullReferenceException.
            objSchema.Name = _ListInterface.FullName

            objSchema.ItemCaption = "Rate Structure Default"
            ' TableName combined with DatabaseObjectTypeEnum.Table ties the schema to a database
            ' table rather than to another kind of database object; each ColumnName below names a
            ' column of that table.
            objSchema.TableName = "RATE_STRUCTURE_DEFAULT"
            objSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' This is the record's key. IsAutoNumbered marks its value as generated rather than
            ' supplied, and IsRequired together with the ReadOnly modifier means callers read it
            ' but do not set it.
            Dim RateStructureDefaultId As LongValuePropertyInfo = New LongValuePropertyInfo()
            With RateStructureDefaultId
                .Name = "RateStructureDefaultId"
                .ColumnName = "RATE_STRUCTURE_DEFAULT_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Rate Structure Default ID"
                .Description = "This value property displays the rate structure default ID."
                .IsValueType = True
                .IsAutoNumbered = True
                .IsRequired = True
                ' KeyPosition 1 makes this the first key column. No other property in this schema
                ' sets KeyPosition, so the key is this single column.
                .KeyPosition = 1
                .MinValue = 0
                ' MaxValue is twelve nines, so IDs range from 0 to 999,999,999,999, well inside
                ' the Long range; ConcurrencyId and ExhibitionConsecutiveShows use the same
                ' ceiling.
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With

            objSchema.Add(RateStructureDefaultId)

            ' OrganizationId and OrganizationUnitId are both required, and both are flagged
            ' IsReadOnly for insert and for update on top of the ReadOnly access modifier. They
            ' also serve as the first two pairs in the membership, product and recognition
            ' structure relationships further down.
            Dim OrganizationId As New StringValuePropertyInfo()

            With OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                ' Values are limited to 8 characters and declared uppercase; OrganizationUnitId
                ' repeats exactly these rules.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With

            objSchema.Add(OrganizationId)

            Dim OrganizationUnitId As New StringValuePropertyInfo()

            With OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With

            objSchema.Add(OrganizationUnitId)

            ' Description is required and capped at 50 characters. Unlike the ID strings, it
            ' declares no capitalization rule.
            Dim Description As New StringValuePropertyInfo()

            With Description
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With

            objSchema.Add(Description)


            ' Of the four boolean flags, only two declare a default: ActiveFlag defaults to True
            ' here and IncludeSubsidiariesFlag to False. LimitAssociateMembersFlag and
            ' LimitEmployeeMembersFlag set none.
            Dim ActiveFlag As New BooleanValuePropertyInfo()

            With ActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Active"
                .Description = "This value property allows for the setting of the Active flag."
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With

            objSchema.Add(ActiveFlag)

            ' MasterCustomerId and SubCustomerId are optional, unlike the org IDs. They form the
            ' pair that CustomerInfo joins on.
            Dim MasterCustomerId As New StringValuePropertyInfo()

            With MasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                ' MaxLength comes from the CustomerIDLength runtime parameter, read when the
                ' schema is built rather than taken from a constant, so a configured length of 8
                ' gives a limit of 8. Option Strict requires CInt to narrow that parameter to
                ' Integer. ParentMasterCustomerId uses the same lookup, so both customer IDs share
                ' one length.
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' The customer ID is set up for left padding with the character "0", an empty
                ' prefix and uppercase. ParentMasterCustomerId uses the same settings, so the
                ' customer and parent customer IDs follow one format.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With

            objSchema.Add(MasterCustomerId)

            ' The sub customer ID is an Integer limited to 0 through 999, which is three digits.
            ' ParentSubCustomerId has the same range and also the caption "Sub ID", so the
            ' captions alone do not tell the two apart.
            Dim SubCustomerId As New IntegerValuePropertyInfo()

            With SubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With

            objSchema.Add(SubCustomerId)

            ' MemberParentProductInfo joins on this value, matching it to a membership group's
            ' MemberGroup along with the two org IDs. Every product code field in this schema
            ' allows 24 characters and shares the PRODUCT_CODE TypeRef.
            Dim MemberParentProduct As New StringValuePropertyInfo()

            With MemberParentProduct
                .Name = "MemberParentProduct"
                .ColumnName = "MEMBER_PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Member Parent Product"
                .Description = "This value property displays teh member parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(MemberParentProduct)

            ' MemberProductCode takes part in no relationship in this schema; only the member
            ' parent product is joined.
            Dim MemberProductCode As New StringValuePropertyInfo()

            With MemberProductCode
                .Name = "MemberProductCode"
                .ColumnName = "MEMBER_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Member Product Code"
                .Description = "This value property displays the member product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(MemberProductCode)

            ' The Parent value properties mirror the customer and member fields above with the
            ' same limits. ParentCustomerInfo and ParentMemberParentProductInfo join on them in
            ' the same way the non-parent list properties join on their counterparts.
            Dim ParentMasterCustomerId As New StringValuePropertyInfo()

            With ParentMasterCustomerId
                .Name = "ParentMasterCustomerId"
                .ColumnName = "PARENT_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parent Customer ID"
                .Description = "This value property displays the parent's customer ID."
                .IsValueType = True
                .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CUSTOMER_ID"
            End With

            objSchema.Add(ParentMasterCustomerId)

            Dim ParentSubCustomerId As New IntegerValuePropertyInfo()

            With ParentSubCustomerId
                .Name = "ParentSubCustomerId"
                .ColumnName = "PARENT_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Sub ID"
                .Description = "This value property displays the parent's subcustomer ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "SUB_SEQUENCE"
            End With

            objSchema.Add(ParentSubCustomerId)

            ' This value feeds ParentMemberParentProductInfo, where it is matched to the
            ' membership group's MemberGroup in the same way MemberParentProduct is.
            Dim ParentMemberParentProduct As New StringValuePropertyInfo()

            With ParentMemberParentProduct
                .Name = "ParentMemberParentProduct"
                .ColumnName = "PARENT_MEMBER_PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parent Member Product"
                .Description = "This value property displays the parent member parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(ParentMemberParentProduct)

            Dim ParentMemberProductCode As New StringValuePropertyInfo()

            With ParentMemberProductCode
                .Name = "ParentMemberProductCode"
                .ColumnName = "PARENT_MEMBER_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parent Member Product Code"
                .Description = "This value property displays the parent member product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(ParentMemberProductCode)

            ' Among the audit columns, only AddedBy is marked required; ChangedBy, AddedOn and
            ' ChangedOn are not. Both user ID columns are capped at 20 characters and declared
            ' uppercase.
            Dim AddedBy As New StringValuePropertyInfo()

            With AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With

            objSchema.Add(AddedBy)

            ' Date properties declare no MinValue or MaxValue, so this schema sets no range for
            ' them. Their TypeRef is the lowercase "datetime", unlike the uppercase TypeRef names
            ' used elsewhere.
            Dim AddedOn As New DateValuePropertyInfo()

            With AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Added on"
                .Description = "This value property displays the date the record was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With

            objSchema.Add(AddedOn)

            Dim ChangedBy As New StringValuePropertyInfo()

            With ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With

            objSchema.Add(ChangedBy)

            Dim ChangedOn As New DateValuePropertyInfo()

            With ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With

            objSchema.Add(ChangedOn)

            ' ConcurrencyId shares the key's range of 0 to 999,999,999,999, but it has its own
            ' TypeRef and is neither a key nor auto-numbered.
            Dim ConcurrencyId As New LongValuePropertyInfo()

            With ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With

            objSchema.Add(ConcurrencyId)


            Dim LimitAssociateMembersFlag As New BooleanValuePropertyInfo()

            With LimitAssociateMembersFlag
                .Name = "LimitAssociateMembersFlag"
                .ColumnName = "LIMIT_ASSOCIATE_MEMBERS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Limit to Associate Members"
                .Description = "This value property allows for the setting of the Limit To Associate Members flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With

            objSchema.Add(LimitAssociateMembersFlag)

            Dim IncludeSubsidiariesFlag As New BooleanValuePropertyInfo()

            With IncludeSubsidiariesFlag
                .Name = "IncludeSubsidiariesFlag"
                .ColumnName = "INCLUDE_SUBSIDIARIES_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Include Subsidiaries"
                .Description = "This value property allows for the setting of the Include Subsidiaries flag."
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With

            objSchema.Add(IncludeSubsidiariesFlag)

            ' The advertising fields consist of a since date, a value, a parent product and
            ' product code pair, and three amounts. None of them is used by a relationship in this
            ' schema, unlike the exhibition product pair.
            Dim AdvertisingPurchaseSinceDate As New DateValuePropertyInfo()

            With AdvertisingPurchaseSinceDate
                .Name = "AdvertisingPurchaseSinceDate"
                .ColumnName = "ADV_PURCHASE_SINCE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Purchaser since"
                .Description = "This value property displays the date since the advertisement had been purchase."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With

            objSchema.Add(AdvertisingPurchaseSinceDate)

            Dim AdvertisingValue As New DecimalValuePropertyInfo()

            With AdvertisingValue
                .Name = "AdvertisingValue"
                .ColumnName = "ADV_VALUE"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Advertising Value"
                .Description = "This value property displays the advertising value."
                .IsValueType = True
                ' The decimal limits of plus or minus 9,999,999,999,999.99 allow 13 integer digits
                ' and 2 decimal places, and negative values fall within range. All four AMOUNT
                ' properties use this same range: AdvertisingValue and the YTD, FYTD and
                ' cumulative amounts.
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "AMOUNT"
            End With

            objSchema.Add(AdvertisingValue)

            Dim AdvertisingParentProduct As New StringValuePropertyInfo()

            With AdvertisingParentProduct
                .Name = "AdvertisingParentProduct"
                .ColumnName = "ADV_PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parent Product"
                .Description = "This value property displays the advertising parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(AdvertisingParentProduct)

            Dim AdvertisingProductCode As New StringValuePropertyInfo()

            With AdvertisingProductCode
                .Name = "AdvertisingProductCode"
                .ColumnName = "ADV_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Product Code"
                .Description = "This value property displays the advertising product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(AdvertisingProductCode)

            Dim AdvertisingYtdAmount As New DecimalValuePropertyInfo()

            With AdvertisingYtdAmount
                .Name = "AdvertisingYtdAmount"
                .ColumnName = "ADV_YTD_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "YTD Amount"
                .Description = "This value property displays the year-to-date amount spent on advertising."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "AMOUNT"
            End With

            objSchema.Add(AdvertisingYtdAmount)

            Dim AdvertisingFytdAmount As New DecimalValuePropertyInfo()

            With AdvertisingFytdAmount
                .Name = "AdvertisingFytdAmount"
                .ColumnName = "ADV_FYTD_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "FYTD Amount"
                .Description = "This value property displays the fiscal year-to-date amount spent on advertising."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "AMOUNT"
            End With

            objSchema.Add(AdvertisingFytdAmount)

            Dim AdvertisingCumAmount As New DecimalValuePropertyInfo()

            With AdvertisingCumAmount
                .Name = "AdvertisingCumAmount"
                .ColumnName = "ADV_CUM_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Cumulative Amount"
                .Description = "This value property displays the advertising cumulative amount spent."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "AMOUNT"
            End With

            objSchema.Add(AdvertisingCumAmount)

            Dim ExhibitionSinceDate As New DateValuePropertyInfo()

            With ExhibitionSinceDate
                .Name = "ExhibitionSinceDate"
                .ColumnName = "XBT_SINCE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Exhibitor since"
                .Description = "This value property displays the date since the exhibition was created."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With

            objSchema.Add(ExhibitionSinceDate)

            ' The priority value and the total shows count accept negatives down to
            ' -999,999,999,999. ExhibitionConsecutiveShows starts at 0 instead. All three reuse
            ' the key's NUMERIC_ID TypeRef.
            Dim ExhibitionPriorityValue As New LongValuePropertyInfo()

            With ExhibitionPriorityValue
                .Name = "ExhibitionPriorityValue"
                .ColumnName = "XBT_PRIORITY_VALUE"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Priority Value"
                .Description = "This value property displays the exhibition priortiy value."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With

            objSchema.Add(ExhibitionPriorityValue)

            ' ExhibitionParentProduct and ExhibitionProductCode are the pair that
            ' ExhibitionProductInfo joins on, mapped to a product's ParentProduct and ProductCode.
            Dim ExhibitionParentProduct As New StringValuePropertyInfo()

            With ExhibitionParentProduct
                .Name = "ExhibitionParentProduct"
                .ColumnName = "XBT_PARENT_PRODUCT"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parent Product"
                .Description = "This value property displays the exhibition's parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(ExhibitionParentProduct)

            Dim ExhibitionProductCode As New StringValuePropertyInfo()

            With ExhibitionProductCode
                .Name = "ExhibitionProductCode"
                .ColumnName = "XBT_PRODUCT_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Product Code"
                .Description = "This value property displays the exhibition product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "PRODUCT_CODE"
            End With

            objSchema.Add(ExhibitionProductCode)

            Dim ExhibitionTotalShows As New LongValuePropertyInfo()

            With ExhibitionTotalShows
                .Name = "ExhibitionTotalShows"
                .ColumnName = "XBT_TOTAL_SHOWS"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Total Shows"
                .Description = "This value property displays the total amount of exhibition shows."
                .IsValueType = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With

            objSchema.Add(ExhibitionTotalShows)

            Dim ExhibitionConsecutiveShows As New LongValuePropertyInfo()

            With ExhibitionConsecutiveShows
                .Name = "ExhibitionConsecutiveShows"
                .ColumnName = "XBT_CONSECUTIVE_SHOWS"
                .Type = GetType(System.Int64)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Consecutive Shows"
                .Description = "This value property displays the number of consecutive exhibition shows."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "NUMERIC_ID"
            End With

            objSchema.Add(ExhibitionConsecutiveShows)


            Dim FundRaisingRecognitionSinceDate As New DateValuePropertyInfo()

            With FundRaisingRecognitionSinceDate
                .Name = "FundRaisingRecognitionSinceDate"
                .ColumnName = "FND_RECOGNITION_SINCE_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Recognition since"
                .Description = "This value property displays the date the fundraising has been recognized since."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With

            objSchema.Add(FundRaisingRecognitionSinceDate)

            ' In code this flag is identified by the Name LimitEmployeeMembersFlag, not by the
            ' caption "Assign to Employees", so search by the Name when tracing its use.
            Dim LimitEmployeeMembersFlag As New BooleanValuePropertyInfo()

            With LimitEmployeeMembersFlag
                .Name = "LimitEmployeeMembersFlag"
                .ColumnName = "LIMIT_EMPLOYEE_MEMBERS_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Assign to Employees"
                .Description = "This value property allows for the setting of the Assign To Employee Members flag."
                .IsValueType = True
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "YES_NO"
            End With

            objSchema.Add(LimitEmployeeMembersFlag)

            ' The two purchasing group properties declare uppercase and the CODE_CODE TypeRef but
            ' set no MaxLength, unlike the two fundraising code strings below, which are capped at
            ' 24.
            Dim PurchasingGroup As New StringValuePropertyInfo()

            With PurchasingGroup

                .Name = "PurchasingGroup"
                .ColumnName = "PURCHASING_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Purchasing Group"
                .Description = "This value property displays the purchasing group."
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"

            End With
            objSchema.Add(PurchasingGroup)

            Dim ParentPurchasingGroup As New StringValuePropertyInfo()

            With ParentPurchasingGroup
                .Name = "ParentPurchasingGroup"
                .ColumnName = "PARENT_PURCHASING_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Parent Purchasing Group"
                .Description = "This value property displays the parent purchasing group."
                .IsValueType = True
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"
            End With

            objSchema.Add(ParentPurchasingGroup)

            ' FundRaisingRecognitionStructure and FundRaisingCustomerTypeCode feed two later
            ' lookups. The recognition level passes their column names FND_RECOGNITION_STRUCTURE
            ' and FND_CUSTOMER_TYPE_CODE as parameters, and FundRaisingRecognitionStructureInfo
            ' joins on the structure's Name, so renaming either property breaks those references.
            Dim FundRaisingRecognitionStructure As New StringValuePropertyInfo()

            With FundRaisingRecognitionStructure
                .Name = "FundRaisingRecognitionStructure"
                .ColumnName = "FND_RECOGNITION_STRUCTURE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Fundraising Recognition Structure"
                .Description = "This value property displays the fundraising recognition structure."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"
            End With

            objSchema.Add(FundRaisingRecognitionStructure)

            Dim FundRaisingCustomerTypeCode As New StringValuePropertyInfo()

            With FundRaisingCustomerTypeCode
                .Name = "FundRaisingCustomerTypeCode"
                .ColumnName = "FND_CUSTOMER_TYPE_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.ValueType
                .Caption = "Fundraising Customer Type"
                .Description = "This value property displays the fundraising customer type code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.ReadOnly
                .TypeRef = "CODE_CODE"
            End With

            objSchema.Add(FundRaisingCustomerTypeCode)

            ' From here on the properties are code lookups: PropertyType is CodeType, and Type
            ' names the list class that supplies the valid codes. RateStructure and BillShipCode
            ' are the only required lookups, and RateStructure takes no parameters.
            Dim RateStructure As New COL.CodePropertyInfo()

            With RateStructure
                .Name = "RateStructure"
                .ColumnName = "RATE_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                ' COL is an alias for the same core namespace that is already imported at the top,
                ' so COL.RateStructureList and similar names are qualified spellings of types from
                ' that namespace.
                .Type = GetType(COL.RateStructureList)
                .Caption = "Rate Structure"
                .Description = "This code property displays the Rate Structure."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
            End With

            objSchema.Add(RateStructure)

            Dim BillShipCode As New COL.CodePropertyInfo()

            With BillShipCode
                .Name = "BillShipCode"
                .ColumnName = "BILL_SHIP_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppCode)
                .Caption = "Billing Method"
                .Description = "This code property displays the Billing Method code."
                .IsRequired = True
                .AccessModifier = AccessModifiers.ReadOnly
                ' The AppCode lookups are narrowed by fixed pairs, here the subsystem ORD and the
                ' type BILL_SHIP. The third argument is False alongside these literal values,
                ' whereas the fundraising lookups pass True with values that match this table's
                ' column names.
                .Parameters.Add(New COL.CodeParameter("Subsystem", "ORD", False))
                .Parameters.Add(New COL.CodeParameter("Type", "BILL_SHIP", False))
            End With

            objSchema.Add(BillShipCode)

            Dim CustomerClassCode As New COL.CodePropertyInfo()

            With CustomerClassCode
                .Name = "CustomerClassCode"
                .ColumnName = "CUSTOMER_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppCode)
                .Caption = "Customer Class"
                .Description = "This code property displays the Customer Class code."
                .AccessModifier = AccessModifiers.ReadOnly
                ' Customer class and customer status use the CUS subsystem. The parent versions
                ' below reuse exactly the same CUSTOMER_CLASS and CUSTOMER_STATUS pairs, so each
                ' parent column draws on the same code list as its counterpart.
                .Parameters.Add(New COL.CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New COL.CodeParameter("Type", "CUSTOMER_CLASS", False))
            End With

            objSchema.Add(CustomerClassCode)

            Dim CustomerStatusCode As New COL.CodePropertyInfo()

            With CustomerStatusCode
                .Name = "CustomerStatusCode"
                .ColumnName = "CUSTOMER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppCode)
                .Caption = "Customer Status"
                .Description = "This code property displays the Customer Status code."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New COL.CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New COL.CodeParameter("Type", "CUSTOMER_STATUS", False))
            End With

            objSchema.Add(CustomerStatusCode)

            Dim ParentCustomerClassCode As New COL.CodePropertyInfo()

            With ParentCustomerClassCode
                .Name = "ParentCustomerClassCode"
                .ColumnName = "PARENT_CUSTOMER_CLASS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppCode)
                .Caption = "Parent Customer Class"
                .Description = "This code property displays the Parent Customer Class code."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New COL.CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New COL.CodeParameter("Type", "CUSTOMER_CLASS", False))
            End With

            objSchema.Add(ParentCustomerClassCode)

            Dim ParentCustomerStatusCode As New COL.CodePropertyInfo()

            With ParentCustomerStatusCode
                .Name = "ParentCustomerStatusCode"
                .ColumnName = "PARENT_CUSTOMER_STATUS_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppCode)
                .Caption = "Parent Customer Status"
                .Description = "This code property displays the Parent Customer Status code."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New COL.CodeParameter("Subsystem", "CUS", False))
                .Parameters.Add(New COL.CodeParameter("Type", "CUSTOMER_STATUS", False))
            End With

            objSchema.Add(ParentCustomerStatusCode)
            Dim FundRaisingCampaign As New COL.CodePropertyInfo()

            With FundRaisingCampaign
                .Name = "FundRaisingCampaign"
                .ColumnName = "FND_CAMPAIGN"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.CampaignList)
                .Caption = "Campaign"
                .Description = "This code property displays the Fundraising Campaign."
                .AccessModifier = AccessModifiers.ReadOnly
                ' The campaign, appeal and fund lookups each pass ORG_ID and ORG_UNIT_ID with
                ' True; both are values that match this table's organization column names.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With

            objSchema.Add(FundRaisingCampaign)

            Dim FundRaisingAppeal As New COL.CodePropertyInfo()

            With FundRaisingAppeal
                .Name = "FundRaisingAppeal"
                .ColumnName = "FND_APPEAL"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppealList)
                .Caption = "Appeal"
                .Description = "This code property displays the Fundraising Appeal."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With

            objSchema.Add(FundRaisingAppeal)

            Dim FundRaisingFund As New COL.CodePropertyInfo()

            With FundRaisingFund

                .Name = "FundRaisingFund"
                .ColumnName = "FND_FUND"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.FundList)
                .Caption = "Fund"
                .Description = "This code property displays the Fundraising Fund."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))

            End With

            objSchema.Add(FundRaisingFund)

            Dim MemberOrganizationUnitId As New COL.CodePropertyInfo()

            With MemberOrganizationUnitId
                .Name = "MemberOrganizationUnitId"
                .ColumnName = "MEMBER_ORG_UNIT_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                ' Both org unit properties draw their codes from OrganizationUnitAllLookup rather
                ' than from AppCode. They pass only ORG_ID, because the unit itself is the value
                ' being looked up.
                .Type = GetType(COL.OrganizationUnitAllLookup)
                .Caption = "Org Unit"
                .Description = "This code property displays the member's Org Unit ID."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New COL.CodeParameter("ORG_ID", "ORG_ID", True))
            End With

            objSchema.Add(MemberOrganizationUnitId)

            Dim ParentMemberOrganizationUnitId As New COL.CodePropertyInfo()

            With ParentMemberOrganizationUnitId
                .Name = "ParentMemberOrganizationUnitId"
                .ColumnName = "PARENT_MEMBER_ORG_UNIT_ID"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.OrganizationUnitAllLookup)
                .Caption = "Parent Org Unit"
                .Description = "This code property displays the parent member's Org Unit ID."
                .AccessModifier = AccessModifiers.ReadOnly
                .Parameters.Add(New COL.CodeParameter("ORG_ID", "ORG_ID", True))
            End With

            objSchema.Add(ParentMemberOrganizationUnitId)

            Dim FundRaisingRecognitionLevel As New COL.CodePropertyInfo()

            With FundRaisingRecognitionLevel

                .Name = "FundRaisingRecognitionLevel"
                .ColumnName = "FND_RECOGNITION_LEVEL"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.FndRecognitionLevel)
                .Caption = "Recognition Level"
                .Description = "This code property displays the Fundraising Recognition Level."
                .AccessModifier = AccessModifiers.ReadOnly
                ' Recognition level is the only lookup with four parameters: the two org columns,
                ' plus RECOGNITION_STRUCTURE paired with FND_RECOGNITION_STRUCTURE and
                ' CUSTOMER_TYPE_CODE paired with FND_CUSTOMER_TYPE_CODE. Those last two are the
                ' columns of the fundraising string properties defined above.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                .Parameters.Add(New CodeParameter("RECOGNITION_STRUCTURE", "FND_RECOGNITION_STRUCTURE", True))
                .Parameters.Add(New CodeParameter("CUSTOMER_TYPE_CODE", "FND_CUSTOMER_TYPE_CODE", True))

            End With

            objSchema.Add(FundRaisingRecognitionLevel)


            Dim WorldBankRegionCode As New COL.CodePropertyInfo()

            With WorldBankRegionCode
                .Name = "WorldBankRegionCode"
                .ColumnName = "WORLD_BANK_REGION_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeType
                .Type = GetType(COL.AppCode)
                .Caption = "WorldRegionCode"
                .Description = "This property will decide the World Bank Region"
                .AccessModifier = AccessModifiers.ReadOnly
                ' World bank region codes come from the ORD subsystem, like BillShipCode, but with
                ' the type WORLD_BANK_REG_PRICING.
                .Parameters.Add(New COL.CodeParameter("SUBSYSTEM", "ORD", False))
                .Parameters.Add(New COL.CodeParameter("TYPE", "WORLD_BANK_REG_PRICING", False))
            End With

            objSchema.Add(WorldBankRegionCode)

            ' List properties link each record to a related collection. Type gives the item
            ' interface and TargetCollectionInterface gives the collection interface, while
            ' MinOccurs 0 with MaxOccurs 1 allows zero or one related item.
            Dim lpCustomerInfo As New COL.ListPropertyInfo()

            With lpCustomerInfo

                .Name = "CustomerInfo"

                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "CustomerInfo"
                .Description = "This list property displays information about the customer."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each RelationshipPair names a property of this record first and the matching
                ' property of the target second. Here both sides use MasterCustomerId and
                ' SubCustomerId, and the values are flagged to propagate to the child.
                .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateValuesToChild))
                ' The relationship type is a composition declared as one-to-one-or-many, while
                ' MaxOccurs 1 above caps this link at one customer.
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionOneToOneOrMany
                .AccessModifier = AccessModifiers.ReadOnly

            End With

            objSchema.Add(lpCustomerInfo)

            Dim lpParentCustomerInfo As New COL.ListPropertyInfo()

            With lpParentCustomerInfo

                .Name = "ParentCustomerInfo"

                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "ParentCustomerInfo"
                .Description = "This list property displays information about the parent customer."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The parent link reaches the same customer collection by mapping
                ' ParentMasterCustomerId and ParentSubCustomerId onto the customer's
                ' MasterCustomerId and SubCustomerId.
                .Relationship.Add(New RelationshipPair("ParentMasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.Add(New RelationshipPair("ParentSubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionOneToOneOrMany
                .AccessModifier = AccessModifiers.ReadOnly

            End With

            objSchema.Add(lpParentCustomerInfo)

            Dim lpMemberParentProductInfo As New COL.ListPropertyInfo()

            With lpMemberParentProductInfo

                .Name = "MemberParentProductInfo"

                .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipGroup)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Member Parent Product Info"
                .Description = "This list property displays information about the member parent product."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipGroups)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Membership groups are matched on organization, org unit and product, with
                ' MemberParentProduct paired to the group's MemberGroup.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.Add(New RelationshipPair("MemberParentProduct", "MemberGroup", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionOneToOneOrMany
                .AccessModifier = AccessModifiers.ReadOnly

            End With

            objSchema.Add(lpMemberParentProductInfo)

            Dim lpParentMemberParentProductInfo As New COL.ListPropertyInfo()

            With lpParentMemberParentProductInfo

                .Name = "ParentMemberParentProductInfo"

                .Type = GetType(CALNENIX.API.MembershipInfo.IMembershipGroup)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Parent Member Parent Product Info"
                .Description = "This list property displays information about the parent member parent product."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MembershipInfo.IMembershipGroups)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.PropogateValuesToChild))
                ' This is the same join as MemberParentProductInfo, but it is driven by
                ' ParentMemberParentProduct.
                .Relationship.Add(New RelationshipPair("ParentMemberParentProduct", "MemberGroup", True, ValuePropogationFlags.PropogateValuesToChild))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionOneToOneOrMany
                .AccessModifier = AccessModifiers.ReadOnly

            End With

            objSchema.Add(lpParentMemberParentProductInfo)

            Dim lpExhibitionProductInfo As New COL.ListPropertyInfo()

            With lpExhibitionProductInfo

                .Name = "ExhibitionProductInfo"

                ' IProduct and IProducts need no qualification because this file sits in, and
                ' imports, the ProductInfo namespace; the other targets are written with their
                ' full namespaces.
                .Type = GetType(IProduct)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = "Exhibition Product Info"
                .Description = "This list property displays information about the exhibition product."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(IProducts)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Unlike the customer and membership links, the product link and the recognition
                ' structure link use ValuePropogationFlags.None for every pair.
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("ExhibitionParentProduct", "ParentProduct", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("ExhibitionProductCode", "ProductCode", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionOneToOneOrMany
                .AccessModifier = AccessModifiers.ReadOnly

            End With

            objSchema.Add(lpExhibitionProductInfo)


            Dim lpFundRaisingRecognitionStructureInfo As New COL.ListPropertyInfo()

            With lpFundRaisingRecognitionStructureInfo

                .Name = "FundRaisingRecognitionStructureInfo"

                ' The recognition structure target comes from the fundraising namespace and, like
                ' the other targets, is referenced only through interfaces.
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
                .PropertyType = PropertyTypeEnum.ListType
                .Caption = ""
                .Description = "This list property displays information about the fundraising recognition structure."
                .IsValueType = False

                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)

                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.None))
                .Relationship.Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.None))
                ' The structure is matched on the two org IDs plus
                ' FundRaisingRecognitionStructure, which is mapped to the target's
                ' RecognitionStructure.
                .Relationship.Add(New RelationshipPair("FundRaisingRecognitionStructure", "RecognitionStructure", True, ValuePropogationFlags.None))
                .Relationship.RelationshipType = RelationshipTypeEnum.CompositionOneToOneOrMany
                .AccessModifier = AccessModifiers.ReadOnly

            End With

            objSchema.Add(lpFundRaisingRecognitionStructureInfo)

            ' The schema is registered only after every property has been added, and it is the
            ' only schema this method adds to Schemas.
            Me.Schemas.Add(objSchema)

        End Sub 'InitializeSchema

#End Region

#Region "PropertyDescriptor Lookups"

        ''' <summary>
        ''' Shared so it can be called without an instance. It resolves the item type the same way
        ''' InitializeClass does and prefers that type's own public static PropertyDescriptors
        ''' method, falling back to standard type description when there is none.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim itemType As Type
            Dim objMethod As Reflection.MethodInfo

            ' Uses the application lookup rather than a hard-coded class, so the descriptors
            ' describe whichever concrete type is provided for IRateStructureDefault.
            itemType = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IRateStructureDefault))

            ' FlattenHierarchy extends the search to public static methods declared on base
            ' classes. If more than one public static method named PropertyDescriptors is found,
            ' GetMethod throws AmbiguousMatchException instead of choosing one.
            objMethod = itemType.GetMethod("PropertyDescriptors",
                                           Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

            If objMethod Is Nothing Then
                ' When no such method exists, TypeDescriptor.GetProperties supplies the
                ' descriptors from the type's public properties and their attributes.
                Return ComponentModel.TypeDescriptor.GetProperties(itemType)
            Else
                ' Passing Nothing as the target suits a static method, and passing Nothing as the
                ' arguments suits a method with no parameters. A method that needs parameters
                ' throws TargetParameterCountException, and a result that is not a
                ' PropertyDescriptorCollection makes the DirectCast throw.
                Return DirectCast(objMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
