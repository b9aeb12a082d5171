' Defines a typed, bindable collection of purchasing-group detail business objects stored in table
' ORD_PURCHASING_GROUP_DTL. InitializeClass names the collection and resolves the concrete list
' and item types from their interfaces through App.GetAPITypeForInterface. InitializeSchema
' describes every column, a six-part key and two parent links, one to purchasing groups and one to
' customers. The Fill overload loads rows matching one value for each key column, while Item, Add,
' AddNew, CreateNew and Remove cast between the typed detail interface and the base
' IBusinessObject. PropertyDescriptors hands data binding the item type's own descriptor list when
' that type offers one.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations

Namespace OrderInfo

    ''' <summary>
    ''' The attributes mark the collection as serializable and as bindable to list controls; all
    ''' storage, filtering and item creation come from BusinessObjectCollection.
    ''' </summary>
    <Serializable(), ListBindableAttribute(True), BindableAttribute(True),
    Description("A collection of OrderPurchasingGroupDetail objects.")>
    Public Class OrderPurchasingGroupDetails
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails

#Region "Constructors"

        ''' <summary>
        ''' Creates an unscoped, unnamed collection; InitializeClass then falls back to the default
        ''' name.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Scopes the collection to an organization and org unit, which are passed to the base
        ''' collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Used when the collection hangs off another business object under the given property
        ''' name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor; the base collection restores its state from info, so the
        ''' Serializable attribute can round-trip the collection.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' The name is set only when empty, so a name already given, such as through the
        ''' Name/ParentObject constructor, is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then
                Me.Name = "OrderPurchasingGroupDetails"
            End If
            ' Files the collection under the OrderInfo namespace value, alongside the other
            ' OrderInfo types.
            Me.CALNENIXNamespace = NamespaceEnum.OrderInfo
            Me._ListInterface = GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
            ' The concrete list and item types are looked up at run time from the interfaces
            ' rather than named here, so they are whatever App maps those interfaces to.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub

#Region "Properties"

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of raising an error: with 3 items, indexes
        ''' -1 and 3 both give Nothing, so callers must test the result.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IOrderPurchasingGroupDetail)
                End If
                Return Nothing
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' We will overload the standard Fill method in order to principle leverage the natural primary key of our fat object header table
        ''' </summary>
        ''' <param name="OrganizationId"></param>
        ''' <param name="OrganizationUnitId"></param>
        ''' <param name="PurchasingGroup"></param>
        ''' <param name="EffectiveBeginDate"></param>
        ''' <remarks>OrganizationId, OrganizationUnitId, PurchasingGroup, MasterCustomerId, SubCustomerId, EffectiveBeginDate</remarks>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal PurchasingGroup As String, _
ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal EffectiveBeginDate As Date)
            ' Reset clears filters left by an earlier Fill; without it the old conditions would be
            ' combined with these and narrow the query.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Filter values are strings, so the integer sub ID and the date are converted with
            ' CStr; a SubCustomerId of 0 is sent as "0".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("PurchasingGroup", PurchasingGroup)
            Filter.Add("EffectiveBeginDate", CStr(EffectiveBeginDate))
            ' The parameterless Fill runs the query using the filter just built, which covers all
            ' six columns that InitializeSchema gives a KeyPosition.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1, the index of the new item when the base appends at the end: a
        ''' collection of 2 becomes 3 and the call returns 2.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail) As Integer Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails.Add
            MyBase.Add(CType(Item, IBusinessObject))
            Return Count - 1
        End Function

        ''' <summary>
        ''' Typed wrapper over the base AddNew; the base decides how the new item is created and
        ''' placed.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails.AddNew
            Return CType(MyBase.AddNew, IOrderPurchasingGroupDetail)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this is not part of the interface; it builds an object through
        ''' BaseCreateNew and flags it as new before returning it typed.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail
            Dim oObject As IBusinessObject = Me.BaseCreateNew
            oObject.IsNewObjectFlag = True
            Return CType(oObject, IOrderPurchasingGroupDetail)
        End Function

        ''' <summary>
        ''' Casts to IBusinessObject so the base collection can find and remove the same instance.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail) Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails.Remove
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

#End Region

#Region "Schema"

        ''' <summary>
        ''' Initializes the schema table for this class.  This schema table contains a list of properties
        ''' that the class supports along with their datatypes and ranges if any.
        ''' </summary>
        ''' <remarks></remarks>

        Protected Overrides Sub InitializeSchema()

            ' One property-info object per column or relationship; each is filled in, then added
            ' to the schema in the order below.
            Dim oActiveFlag As BooleanValuePropertyInfo
            Dim oAddedBy As StringValuePropertyInfo
            Dim oAddedOn As DateValuePropertyInfo
            Dim oChangedBy As StringValuePropertyInfo
            Dim oChangedOn As DateValuePropertyInfo
            Dim oConcurrencyId As LongValuePropertyInfo
            Dim oCustomer As ListPropertyInfo
            Dim oEffectiveBeginDate, oEffectiveEndDate As DateValuePropertyInfo
            Dim oLastFirstName, oMasterCustomerId As StringValuePropertyInfo
            Dim oOrderPurchasingGroup As ListPropertyInfo
            Dim oOrganizationId, oOrganizationUnitId As StringValuePropertyInfo
            Dim oSchema As ISchema

            'create a new Schema object
            oSchema = New Schema()

            'set schema default information
            oSchema.Name = _ListInterface.FullName
            ' TableName ties the schema to the database table, and each ColumnName below names a
            ' column in it.
            oSchema.ItemCaption = "Order Purchasing Group Detail"
            oSchema.TableName = "ORD_PURCHASING_GROUP_DTL"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            'create each property information and add to the schema PropertyInfo list

            'create key properties

            'Organization
            oOrganizationId = New StringValuePropertyInfo
            Dim oPurchasingGroup As StringValuePropertyInfo
            Dim oSubCustomerId As IntegerValuePropertyInfo
            ' Organization and org unit are read-only on both insert and update, whereas the
            ' customer and purchasing-group keys are read-only only on update.
            With oOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' At most 8 characters, with the value uppercased by the capitalization rule.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationId)

            'Org Unit
            oOrganizationUnitId = New StringValuePropertyInfo
            With oOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnInsert = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationUnitId)

            'Customer ID
            oMasterCustomerId = New StringValuePropertyInfo
            With oMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the master customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Key order comes from KeyPosition, not from the order of Add calls: organization
                ' 1, org unit 2, purchasing group 3, master customer 4, sub customer 5, effective
                ' begin date 6.
                .KeyPosition = 4
                ' The length limit comes from a run-time application parameter instead of a fixed
                ' number, and the padding settings ask for left padding with the character 0.
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .PaddingDirection = StringPaddingDirectionEnum.pad_left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oMasterCustomerId)

            ' Sub Id
            oSubCustomerId = New IntegerValuePropertyInfo
            With oSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the sub customer ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 5
                ' Sub customer IDs are limited to the range 0 to 999.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "SUB_SEQUENCE"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oSubCustomerId)

            'Active
            oActiveFlag = New BooleanValuePropertyInfo
            ' Active is neither required nor part of the key, so a row can be saved without it.
            With oActiveFlag
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Active"
                .Description = "This value property displays the Active flag."
                .IsValueType = True
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Normal
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oActiveFlag)

            'Added By
            oAddedBy = New StringValuePropertyInfo
            With oAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who created the record."
                .IsValueType = True
                ' AddedBy is required, while ChangedBy below is not, so a row that was never
                ' modified is still valid.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedBy)

            'Added On
            oAddedOn = New DateValuePropertyInfo
            With oAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOn)

            'Changed By
            oChangedBy = New StringValuePropertyInfo
            With oChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the last person to modify the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedBy)

            'Changed On
            oChangedOn = New DateValuePropertyInfo
            With oChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOn)

            'Concurrency Id
            oConcurrencyId = New LongValuePropertyInfo
            ' The upper bound 999999999999 is larger than an Integer can hold, which is why this
            ' is a LongValuePropertyInfo typed as Long.
            With oConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyId)

            'Purchasing Group
            oPurchasingGroup = New StringValuePropertyInfo
            ' Third key part and one of the three columns used to link the row to its parent
            ' purchasing group; limited to 24 uppercase characters.
            With oPurchasingGroup
                .Name = "PurchasingGroup"
                .ColumnName = "PURCHASING_GROUP"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Purchasing Group"
                .Description = "This value property displays the purchasing group."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 3
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.ToUpper
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oPurchasingGroup)

            'EffectiveBeginDate
            oEffectiveBeginDate = New DateValuePropertyInfo
            ' This last key part is not marked read-only on update, unlike the other key columns.
            With oEffectiveBeginDate
                .Name = "EffectiveBeginDate"
                .ColumnName = "EFFECTIVE_BEGIN_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Effective Begin Date"
                .Description = "This value property displays the Effective Begin Date."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 6
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Normal
                ' The default is the date part of the server time, with the time of day dropped,
                ' read once when InitializeSchema runs rather than when each row is created.
                .DefaultValue = App.ServerDateTime.Date
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oEffectiveBeginDate)

            'EffectiveEndDate
            oEffectiveEndDate = New DateValuePropertyInfo
            ' The end date is optional and has no key position; only the begin date belongs to the
            ' key.
            With oEffectiveEndDate
                .Name = "EffectiveEndDate"
                .ColumnName = "EFFECTIVE_END_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Effective End Date"
                .Description = "This value property displays the Effective End Date."
                .IsValueType = True
                .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Normal
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "datetime"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oEffectiveEndDate)

            'LastFirstName
            oLastFirstName = New StringValuePropertyInfo
            ' The customer label name has no MaxLength set, so no length limit is declared for it
            ' here.
            With oLastFirstName
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Name"
                .Description = "The property displays the label name of the customer."
                .IsValueType = True
                .AccessModifier = AccessModifiers.Private
                .TypeRef = "FULL_NAME"
                .IsAvailableforAdvancedSearch = True
            End With
            oSchema.Add(oLastFirstName)

            'OrderPurchasingGroup
            oOrderPurchasingGroup = New ListPropertyInfo
            ' An object property with no ColumnName; it resolves through IOrderPurchasingGroups,
            ' and MinOccurs 0 with MaxOccurs 1 allows zero or one parent group.
            With oOrderPurchasingGroup
                .Name = "OrderPurchasingGroup"
                .Type = GetType(IOrderPurchasingGroup)
                .PropertyType = PropertyTypeEnum.ObjectProperty
                .Caption = "Order Purchasing Group"
                .Description = "This list property displays the order purchasing group."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(IOrderPurchasingGroups)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    ' The three pairs match this row's organization, org unit and purchasing group
                    ' to the same-named properties on the group, and each is flagged as a key for
                    ' value propagation.
                    .Add(New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.Key))
                    .Add(New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.Key))
                    .Add(New RelationshipPair("PurchasingGroup", "PurchasingGroup", True, ValuePropogationFlags.Key))
                    .RelationshipType = RelationshipTypeEnum.ParentChild
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
            End With
            oSchema.Add(oOrderPurchasingGroup)

            'Customer
            oCustomer = New ListPropertyInfo
            ' Same pattern as the purchasing-group link, but the customer is matched on master
            ' customer ID and sub customer ID only.
            With oCustomer
                .Name = "Customer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = PropertyTypeEnum.ObjectProperty
                .Caption = "Customer"
                .Description = "This list property displays the customer."
                .IsValueType = False
                With .Relationship
                    .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                    .MinOccurs = 0
                    .MaxOccurs = 1
                    .Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.Key))
                    .Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.Key))
                    .RelationshipType = RelationshipTypeEnum.ParentChild
                End With
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Private
            End With
            oSchema.Add(oCustomer)

            'add the schema object to the list of schemas for this class 
            Me.Schemas.Add(oSchema)

        End Sub

#End Region

#Region "Utilities"

        ''' <summary>
        ''' Shared, so binding code can get column descriptors without an instance; it resolves the
        ''' concrete item type the same way InitializeClass does.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oType As Type
            Dim oMethod As System.Reflection.MethodInfo

            'Returns a list of property descriptors for this and every child collection and object
            oType = App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetail))
            ' FlattenHierarchy lets a public static PropertyDescriptors inherited by the item type
            ' be found as well as one it declares itself.
            oMethod = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' When the item type has no such method, its properties are described through
                ' standard TypeDescriptor reflection.
                Return TypeDescriptor.GetProperties(oType)
            Else
                ' The target is Nothing because the method is static, and it is called with no
                ' arguments; the result is cast back to a PropertyDescriptorCollection.
                Return CType(oMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region

    End Class

End Namespace
