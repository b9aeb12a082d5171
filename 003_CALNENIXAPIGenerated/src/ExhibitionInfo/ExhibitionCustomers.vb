' Holds a typed list of exhibition-customer business objects and describes, through a schema, how
' each one maps to the XBT_CUSTOMER table and to related lists. InitializeClass sets the
' collection name, namespace and list and item types, resolving concrete types from interfaces
' through App.GetAPITypeForInterface. InitializeSchema then builds the column, key, code,
' relationship and transient-total definitions and relies on _ListInterface already being set by
' InitializeClass. The typed members (Item, Add, AddNew, CreateNew, Remove) cast between
' IExhibitionCustomer and IBusinessObject and hand the work to the base collection. Fill(master,
' sub) replaces the base filter with the two key values before loading, and the shared
' PropertyDescriptors resolves the concrete item type at run time to describe its properties.
Imports CALNENIX.API.Core
Imports System.Reflection
Imports CALNENIX.Enumerations
Imports System.ComponentModel

Namespace ExhibitionInfo
    <Serializable(), Bindable(True), Description("A collection of ExhibitionCustomer objects."), ListBindable(True)>
    Public Class ExhibitionCustomers
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomers

#Region " Constructors "

        ''' <summary>
        ''' Parameterless constructor; all set-up is left to the base, which is where
        ''' InitializeClass and InitializeSchema are expected to be reached from.
        ''' </summary>
        Public Sub New()

            MyBase.New()

        End Sub

        ''' <summary>
        ''' Creates the collection scoped to an organization and organization unit; both strings are
        ''' passed to the base unchanged and are not checked here.
        ''' </summary>
        Public Sub New(OrgId as string, OrgUnitId as string)
            MyBase.New(OrgId, OrgUnitId)

        End Sub

        ''' <summary>
        ''' Creates the collection as a named child of ParentObject. If Name arrives non-empty,
        ''' InitializeClass keeps it rather than replacing it with the default.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)

            MyBase.New(Name, ParentObject)

        End Sub

        ''' <summary>
        ''' The (SerializationInfo, StreamingContext) signature is the one .NET serialization looks
        ''' for when a type implements ISerializable; without it a serialized collection of this
        ''' class could not be rebuilt. Both arguments go straight to the base.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " INITIALIZATION "

        ''' <summary>
        ''' Sets the identity fields the base collection works from. The default name is applied
        ''' only when Name is empty, so a name that is already set is kept.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' -----------------------------------------
            ' SET THESE IN THE DERIVED CLASS SO THEY
            ' REFLECT THE PROPER CLASS NAME AND INTERFACE
            ' -----------------------------------------

            If Name.Length = 0 Then Name = "ExhibitionCustomers"

            ' Tags the collection with the ExhibitionInfo namespace value from NamespaceEnum.
            CalnenixNamespace=NamespaceEnum.ExhibitionInfo
            ' _ListInterface must be set before InitializeSchema runs, because the schema takes
            ' its Name from _ListInterface.FullName.
            _ListInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomers)
            ' The concrete list and item classes are not named here; they are looked up from their
            ' interfaces, so the mapping held by App decides which class is built.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

#Region " Base overrides "

        ''' <summary>
        ''' Shadows, not Overrides: the typed version is used only when the caller holds an
        ''' ExhibitionCustomers reference, while a base-typed reference reaches MyBase.Item. An
        ''' out-of-range index gives Nothing instead of an exception, so with 3 items, indexes -1
        ''' and 3 both return Nothing and only 0 through 2 return an element.
        ''' </summary>
        Public Shadows ReadOnly Property Item(nIndex as integer) As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer
            Get
                ' Both bounds are checked, so the DirectCast below only ever sees an index that is
                ' valid for Items.
                If nIndex >=0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one customer key. The filter names match the schema properties at key
        ''' positions 1 and 2, so the load is narrowed to that key pair.
        ''' </summary>
        Public Overridable Overloads Sub Fill(byVal MasterCustomerId as string, byVal SubCustomerId as integer)

            ' Reset clears any earlier criteria. Without it, repeated calls would keep adding
            ' MasterCustomerId and SubCustomerId entries to the same filter.
            MyBase.Filter.Reset()
            MyBase.Filter.Add("MasterCustomerId", MasterCustomerId)
            ' The filter stores string values, so the integer sub ID is converted with CStr;
            ' SubCustomerId 0 becomes "0".
            MyBase.Filter.Add("SubCustomerId", CStr(SubCustomerId))

            ' The parameterless base Fill performs the load using the filter just built.
            Fill()

        End Sub

#End Region

#Region " Add Method - adds an existing object to the list collection "

        ''' <summary>
        ''' Adds an existing item and reports its position, computed after the base add as Count -
        ''' 1, the last index. A list that held 4 items returns 4.
        ''' </summary>
        Public Function Add(Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer) As Integer _
                      Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomers.Add

            ' The interface is cast to IBusinessObject because the base collection stores and
            ' accepts that type.
            MyBase.Add(CType(Item, IBusinessObject))

            Return Count - 1

        End Function

#End Region

#Region " AddNew method - adds a new object to the list collection "
        ''' <summary>
        ''' Lets the base create and add a new item, then casts it to the item interface. DirectCast
        ''' throws InvalidCastException if the object returned does not implement
        ''' IExhibitionCustomer, so the item type resolved in InitializeClass must implement that
        ''' interface.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer _
           Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomers.AddNew

            Return DirectCast(MyBase.AddNew(), CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)

        End Function

#End Region

#Region " CreateNew Method - Creates an new instance of an object but does not add it to the list collection "

        ''' <summary>
        ''' Builds an item without putting it in the list, so the caller decides whether to add it
        ''' later through Add.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer _
            Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomers.CreateNew

            Dim obj as IBusinessObject
            obj = MyBase.BaseCreateNew()

            ' Marks the object as new, so code that reads IsNewObjectFlag treats it as a record
            ' not yet stored.
            obj.IsNewObjectFlag = True

            Return DirectCast(obj, CALNENIX.API.ExhibitionInfo.IExhibitionCustomer)

        End Function
#End Region

#Region " Remove method - removes an object from the list collection "
        ''' <summary>
        ''' Typed wrapper that casts the item to IBusinessObject and leaves removal to the base
        ''' collection.
        ''' </summary>
        Public Overloads Sub Remove(Item As CALNENIX.API.ExhibitionInfo.IExhibitionCustomer) _
                Implements CALNENIX.API.ExhibitionInfo.IExhibitionCustomers.Remove

            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region

#Region " Shared Methods (required for all access types) "
#Region "Schema Initialization"
        ''' <summary>
        ''' Builds the single schema for this collection: stored columns first, then the code
        ''' property, then list relationships, then transient decimal totals, and registers it at
        ''' the end. Each variable is given a New instance before its With block, so reusing a
        ''' variable name never changes a property-info object that has already been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The schema is keyed by the list interface's full name, which InitializeClass must
            ' already have set.
            Dim piInfo As ISchema = New Schema
            piInfo.Name = _ListInterface.FullName
            piInfo.ItemCaption = "Exhibition Customer"
            piInfo.TableName = "XBT_CUSTOMER"
            ' Declared as a table mapping, as opposed to another database object type.
            piInfo.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            Dim pi As StringValuePropertyInfo
            Dim dtpi As DateValuePropertyInfo
            Dim cpi As CodePropertyInfo
            Dim bvpi As BooleanValuePropertyInfo
            Dim dipv As DecimalValuePropertyInfo
            Dim strpv As StringValuePropertyInfo
            Dim lvpi As LongValuePropertyInfo
            Dim lipv As ListPropertyInfo
            Dim ilpv As IntegerValuePropertyInfo
            Dim ldpv As LongValuePropertyInfo
            Dim llpv As ListPropertyInfo
            Dim strprv As StringValuePropertyInfo
            Dim strspv As StringValuePropertyInfo
            Dim listspv As ListPropertyInfo

            ' First key column. KeyPosition 1 here and 2 on SubCustomerId form a two-part key,
            ' matching the two criteria that Fill(master, sub) puts in the filter.
            pi = New StringValuePropertyInfo
            With pi
                  .Name = "MasterCustomerId"
                  .ColumnName = "MASTER_CUSTOMER_ID"
                  .Type = GetType(System.String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Exhibitor ID"
                  .Description = "This value property displasy the exhibitor's customer ID."
                  .IsValueType = True
                  .IsRequired = True
                  ' Read-only on update only, so the key can be set while an item is new but not
                  ' changed once it is stored.
                  .IsReadOnly.OnUpdate = True
                  .KeyPosition = 1
                  ' Maximum length comes from runtime parameters, not a constant, so stored IDs
                  ' follow the configured customer ID length. The value is also set to be
                  ' uppercased and left-padded with the character "0" with no prefix.
                  .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                  .Capitalization = CapitalizationRuleEnum.ToUpper
                  .PaddingDirection = StringPaddingDirectionEnum.Left
                  .PaddingCharacter = "0"c
                  .PaddingPrefix = ""
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "CUSTOMER_ID"
            End With
            piInfo.Add(CType(pi, IPropertyInfo))

            ' Second key part, limited to 0 through 999, required, and read-only on update like
            ' MasterCustomerId.
            ilpv = New IntegerValuePropertyInfo
            With ilpv
                  .Name = "SubCustomerId"
                  .ColumnName = "SUB_CUSTOMER_ID"
                  .Type = GetType(Integer)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Sub ID"
                  .Description = "This value property displays the exhibitor's subcustomer ID."
                  .IsValueType = True
                  .IsRequired = True
                  .IsReadOnly.OnUpdate = true
                  .KeyPosition = 2
                  .MinValue = 0
                  .MaxValue = 999
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "SUB_SEQUENCE"
            End With
            piInfo.Add(CType(ilpv, IPropertyInfo))

            ' Defaults to True, so a new item is set to use the primary address until told
            ' otherwise.
            bvpi = New BooleanValuePropertyInfo
            With bvpi
                  .Name = "UsePrimaryAddressFlag"
                  .ColumnName = "USE_PRIMARY_ADDRESS_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Use Primary Address"
                  .Description = "This value property allows for the setting of the Use Primary Address flag."
                  .IsValueType = True
                  .DefaultValue = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "YES_NO"
            End With
            piInfo.Add(CType(bvpi, IPropertyInfo))

            ' Typed as Long because the upper limit 999999999999 is far beyond the Integer maximum
            ' of 2147483647.
            ldpv = New LongValuePropertyInfo
            With ldpv
                  .Name = "CustomerAddressId"
                  .ColumnName = "CUS_ADDRESS_ID"
                  .Type = GetType(Long)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Address ID"
                  .Description = "This value property displays the customer address ID."
                  .IsValueType = True
                  .MinValue = 0
                  .MaxValue = 999999999999
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "NUMERIC_ID"
            End With
            piInfo.Add(CType(ldpv, IPropertyInfo))

            ' Required free text up to 200 characters, with no capitalization or padding rules.
            strprv = New StringValuePropertyInfo
            With strprv
                  .Name = "DirectoryName"
                  .ColumnName = "DIRECTORY_NAME"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Directory Name"
                  .Description = "This value property displays the directory name."
                  .IsValueType = True
                  .IsRequired = True
                  .MaxLength = 200
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "varchar"
            End With
            piInfo.Add(CType(strprv, IPropertyInfo))

            ' Optional, up to 80 characters.
            strspv = New StringValuePropertyInfo
            With strspv
                  .Name = "SignageName"
                  .ColumnName = "SIGNAGE_NAME"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Sign Name"
                  .Description = "This value property displays the signage name."
                  .IsValueType = True
                  .MaxLength = 80
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "FULL_NAME"
            End With
            piInfo.Add(CType(strspv, IPropertyInfo))

            ' Uses the same length, uppercase and zero-padding rules as MasterCustomerId, so
            ' contact IDs are shaped like customer keys, but it is neither required nor part of
            ' the key.
            strpv = New StringValuePropertyInfo
            With strpv
                  .Name = "ContactMasterCustomer"
                  .ColumnName = "CONTACT_MAST_CUST"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Contact ID"
                  .Description = "This value property displays the contact's customer ID."
                  .IsValueType = True
                  .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                  .Capitalization = CapitalizationRuleEnum.ToUpper
                  .PaddingDirection = StringPaddingDirectionEnum.Left
                  .PaddingCharacter = "0"c
                  .PaddingPrefix = ""
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "CUSTOMER_ID"
            End With
            piInfo.Add(CType(strpv, IPropertyInfo))

            ' Unlike SubCustomerId, this range allows negative values (-999 through 999), and the
            ' value is not required.
            ilpv = New IntegerValuePropertyInfo
            With ilpv
                  .Name = "ContactSubCustomer"
                  .ColumnName = "CONTACT_SUB_CUST"
                  .Type = GetType(Integer)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Sub ID"
                  .Description = "This value property displays the contact's subcustomer ID."
                  .IsValueType = True
                  .MinValue = -999
                  .MaxValue = 999
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "SUB_SEQUENCE"
            End With
            piInfo.Add(CType(ilpv, IPropertyInfo))

            ' Audit columns: AddedBy is required, while ChangedBy and both dates are optional;
            ' both user fields are limited to 20 characters and uppercased.
            strpv = New StringValuePropertyInfo
            With strpv
                  .Name = "AddedBy"
                  .ColumnName = "ADDOPER"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Added by"
                  .Description = "This value property displays the name of the person who added the record."
                  .IsValueType = True
                  .IsRequired = True
                  .MaxLength = 20
                  .Capitalization = CapitalizationRuleEnum.ToUpper
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "USER_ID"
            End With
            piInfo.Add(CType(strpv, IPropertyInfo))

            dtpi = New DateValuePropertyInfo
            With dtpi
                  .Name = "AddedOn"
                  .ColumnName = "ADDDATE"
                  .Type = GetType(System.DateTime)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Added on"
                  .Description = "This value property displays the date the record was added."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "datetime"
            End With
            piInfo.Add(CType(dtpi, IPropertyInfo))

            strpv = New StringValuePropertyInfo
            With strpv
                  .Name = "ChangedBy"
                  .ColumnName = "MODOPER"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Modified by"
                  .Description = "This value property displays the name of the person who last modified the record."
                  .IsValueType = True
                  .MaxLength = 20
                  .Capitalization = CapitalizationRuleEnum.ToUpper
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "USER_ID"
            End With
            piInfo.Add(CType(strpv, IPropertyInfo))

            dtpi = New DateValuePropertyInfo
            With dtpi
                  .Name = "ChangedOn"
                  .ColumnName = "MODDATE"
                  .Type = GetType(System.DateTime)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Modified on"
                  .Description = "This value property displays the date the record was last modified."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "datetime"
            End With
            piInfo.Add(CType(dtpi, IPropertyInfo))

            ' Same 0 to 999999999999 range as CustomerAddressId, so it is also held as a Long.
            lvpi = New LongValuePropertyInfo
            With lvpi
                  .Name = "ConcurrencyId"
                  .ColumnName = "CONCURRENCY_ID"
                  .Type = GetType(Long)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Concurrency ID"
                  .Description = "This value property displays the concurrency ID."
                  .IsValueType = True
                  .MinValue = 0
                  .MaxValue = 999999999999
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "CONCURRENCY_ID"
            End With
            piInfo.Add(CType(lvpi, IPropertyInfo))

            ' Code property, not a plain data property. Its two parameters limit valid codes to
            ' subsystem CUS and type ADDRESS_TYPE. Together with CustomerAddressId it is the key
            ' pair used by AddressDetailInfo below.
            cpi = New CodePropertyInfo
            With cpi
                  .Name = "AddressTypeCode"
                  .ColumnName = "ADDRESS_TYPE_CODE"
                  .IsValueType = True
                  .PropertyType = PropertyTypeEnum.CodeProperty
                  .Type = GetType(CALNENIX.API.Core.AppCode)
                  .Caption = "Address Type"
                  .Description = "This code property displays the Address Type code."
                  .AccessModifier = AccessModifiers.Public
                  .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
                  .Parameters.Add(New CodeParameter("Type", "ADDRESS_TYPE", False))
            End With
            piInfo.Add(CType(cpi, IPropertyInfo))

            ' LIST PROPERTY
            llpv = New ListPropertyInfo
            ' Composition list of points. Both key parts propagate from this parent to the child,
            ' so child rows take this customer's MasterCustomerId and SubCustomerId.
            With llpv
                  .Name = "Points"
                  .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = ""
                  .Description = "This list property displays the points."
                  .IsValueType = False
                  ' The target collection interface is the same type as .Type, unlike the Customer
                  ' links below, where .Type is the item interface and the target is the
                  ' collection interface.
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerPoints)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 0
                  .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(llpv, IPropertyInfo))

            ' LIST PROPERTY
            lipv = New ListPropertyInfo
            ' Built exactly like Points, as a composition with both key parts propagated to the
            ' children, but it targets the values collection.
            With lipv
                  .Name = "Values"
                  .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = ""
                  .Description = "This list property displays the values."
                  .IsValueType = False
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 0
                  .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Composition
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(lipv, IPropertyInfo))

            ' LIST PROPERTY
            llpv = New ListPropertyInfo
            ' Association rather than composition, with MaxOccurs 1, so at most one customer is
            ' linked. The key pairs are spelled with "ID", while the schema above names its
            ' properties with "Id".
            With llpv
                  .Name = "Customer"
                  .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = "Customer"
                  .Description = "This list property displays the customer."
                  .IsValueType = False
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 1
                  .Relationship.Add(New RelationshipPair("MasterCustomerID", "MasterCustomerID", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.Add(New RelationshipPair("SubCustomerID", "SubCustomerID", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Association
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(llpv, IPropertyInfo))

            ' LIST PROPERTY
            llpv = New ListPropertyInfo
            ' Links the contact fields to a customer's key, so ContactMasterCustomer fills
            ' MasterCustomerID and ContactSubCustomer fills SubCustomerID on the child. The
            ' contact therefore resolves to a different customer record than the exhibitor itself.
            With llpv
                  .Name = "ContactCustomer"
                  .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = "Contact Customer"
                  .Description = "This list property displays the contact customer."
                  .IsValueType = False
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 1
                  .Relationship.Add(New RelationshipPair("ContactMasterCustomer", "MasterCustomerID", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.Add(New RelationshipPair("ContactSubCustomer", "SubCustomerID", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Association
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(llpv, IPropertyInfo))

            ' LIST PROPERTY
            listspv = New ListPropertyInfo
            ' Association to the space credits collection, joined on both key parts with values
            ' sent from parent to child.
            With listspv
                  .Name = "SpaceCredits"
                  .Type = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = "Space Credits"
                  .Description = "This list property displays the space credits."
                  .IsValueType = False
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 0
                  .Relationship.Add(New RelationshipPair("MasterCustomerID", "MasterCustomerID", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.Add(New RelationshipPair("SubCustomerID", "SubCustomerID", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Association
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(listspv, IPropertyInfo))

            ' LIST PROPERTY
            llpv = New ListPropertyInfo
            ' Joins this customer's key to the orders' ship-to fields (ShipMasterCustomerId,
            ' ShipSubCustomerId), not to any order customer field.
            With llpv
                  .Name = "Orders"
                  .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = "Orders"
                  .Description = "This list property displays the orders."
                  .IsValueType = False
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 0
                  .Relationship.Add(New RelationshipPair("MasterCustomerId", "ShipMasterCustomerId", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.Add(New RelationshipPair("SubCustomerId", "ShipSubCustomerId", True, ValuePropogationFlags.PropogateFromParentToChild))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Association
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(llpv, IPropertyInfo))

            ' LIST PROPERTY
            llpv = New ListPropertyInfo
            ' Unlike the other links, both pairs use ValuePropogationFlags.None, so
            ' CustomerAddressId and AddressTypeCode are matched to the address detail but never
            ' copied onto it.
            With llpv
                  .Name = "AddressDetailInfo"
                  .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
                  .PropertyType = PropertyTypeEnum.ListProperty
                  .Caption = "Address Detail Info"
                  .Description = "This list property displays the address detail information.\"
                  .IsValueType = False
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerAddressDetails)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 1
                  .Relationship.Add(New RelationshipPair("CustomerAddressId", "CustomerAddressId", True, ValuePropogationFlags.None))
                  .Relationship.Add(New RelationshipPair("AddressTypeCode", "AddressTypeCode", True, ValuePropogationFlags.None))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Association
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(llpv, IPropertyInfo))

            ' The decimal totals from here on have no ColumnName, unlike the stored properties
            ' above, so they are not mapped to XBT_CUSTOMER columns. Their descriptions call them
            ' transient.
            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "TotalSpacePoints"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Space Points"
                  .Description = "This transient property displays the number of points the customer has earned based on space purchased."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "TotalShowPoints"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Year/Show Points"
                  .Description = "This transient property displays the number of points the customer has earned based on shows attended."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "TotalBonusPoints"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Bonus Points"
                  .Description = "This transient property displays the number of bonus points the customer has earned."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "TotalViolations"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Less Violations"
                  .Description = "This transient property displays the points violations a customer has been given."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            ' TotalPoints is declared like the other totals; nothing in this schema states how it
            ' is calculated from them.
            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "TotalPoints"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Total Points"
                  .Description = "This transient property displays the customer's total points."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "TotalShows"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Total Shows"
                  .Description = "This transient property displays the number of shows attended by the customer."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            ' Space credit balance is another transient decimal with no column mapping.
            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "SpaceCreditBalance"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Space Credit Balance"
                  .Description = "This transient property displays the balance of space credit."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            ' Last property added, so it comes last in schema order, which PropertyDescriptors
            ' mentions.
            dipv = New DecimalValuePropertyInfo
            With dipv
                  .Name = "PriorityValue"
                  .Type = GetType(Decimal)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Priority Value"
                  .Description = "This transient property displays the priority value."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
            End With
            piInfo.Add(CType(dipv, IPropertyInfo))

            ' The schema is only registered here, after every property has been added to it.
            Schemas.Add(piInfo)

        End Sub
#End Region


        ''' <summary>
        ''' Returns a read-only list of property descriptors for the class.
        ''' </summary>
        ''' <returns>Collection of propertydescriptors in schema order</returns>
        ''' <remarks>The property descriptor descriptions come from schema.</remarks>
        Public Shared Overloads Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' Describes the item type, not the collection: the concrete class is resolved from
            ' IExhibitionCustomer, and its own PropertyDescriptors is used if it has one.
            Dim RetVal As System.ComponentModel.PropertyDescriptorCollection
            Dim ConcreteType As Type
            Dim method As Reflection.MethodInfo

            ConcreteType = App.GetAPITypeForInterface(GetType(CALNENIX.API.ExhibitionInfo.IExhibitionCustomer))

            ' FlattenHierarchy together with Static and Public also finds a public shared
            ' PropertyDescriptors inherited from a base class of the item type.
            method = ConcreteType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If method Is Nothing Then

                ' When no such method exists, standard TypeDescriptor reflection is used, which
                ' does not read descriptions from the schema.
                RetVal = TypeDescriptor.GetProperties(ConcreteType)

            Else

                ' Nothing is passed as the target because the method is shared, and Nothing as the
                ' arguments because it takes none. DirectCast throws if the method returns any
                ' other type.
                RetVal = DirectCast(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

            End If

            Return RetVal

        End Function

#End Region

    End Class

End Namespace
