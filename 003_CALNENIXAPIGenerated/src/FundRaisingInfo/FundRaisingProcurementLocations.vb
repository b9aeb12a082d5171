' Defines a bindable, serializable collection of fund raising procurement location records. It
' layers typed wrappers over a generic business object collection. InitializeClass names the
' collection and resolves the concrete list and item types from their interfaces. InitializeSchema
' then describes the backing table, its columns and its links to detail, history, view and
' customer collections in a single schema that the base class receives. Fill narrows the
' collection's filter to one location id before the base load runs. The typed Item, Add, AddNew,
' CreateNew and Remove members cast between the location interface and IBusinessObject, so callers
' never handle the untyped base members.
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

    ''' <summary>
    ''' The description and the ListBindable and Bindable attributes are read by component-model
    ''' tooling, so data-binding surfaces can list and display this collection.
    ''' </summary>
    <Serializable(),
    System.ComponentModel.Description("A collection of Fund Raising Procurement Location objects"),
    System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
    Public Class FundRaisingProcurementLocations
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations

#Region "   Constructors"

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Create a new <see cref="FundRaisingProcurementLocations "/> collection.
        ''' </summary>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Adds no setup of its own and relies on the base parameterless constructor, so any naming
        ''' and schema work happens in the overridden initialization methods rather than here.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit straight to the base constructor, which
        ''' holds them for the collection; this class does not store or check them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Create a new <see cref="FundRaisingProcurementLocations"></see>
        ''' collection.
        ''' </summary>
        ''' <param name="Name">Name of the new collection</param>
        ''' <param name="ParentObject">A reference to the parent <see cref="IBusinessObject"></see> for tihs collection</param>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Passes the name and parent object to the base constructor; a non-empty name here
        ''' survives InitializeClass, which only assigns its default name when Name is empty.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.new(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that hands the serialized state to the base class; the class
        ''' carries the Serializable attribute, so this signature has to stay for round-tripping
        ''' through the runtime serializer.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region   'Constructors

#Region "   Standard Properties"

        ''' <summary>
        ''' Sets the collection's identity and type mapping; InitializeSchema reads _ListInterface,
        ''' so these fields must be populated before the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            ' The default name is applied only when no name was given, so a name passed to the
            ' two-argument constructor is kept; for example, a collection created with the name
            ' "Open" keeps that name.
            If Name.Length = 0 Then Name = "FundRaisingProcurementLocations"
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations)
            ' The concrete list and item types are looked up from the interfaces through the
            ' application's type mapping instead of being hard-coded, so whichever implementation
            ' is registered for each interface is the one used.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Returns a specific <see cref="IFundRaisingProcurementLocation "/> object based on its ordinal
        ''' position in the collection.
        ''' </summary>
        ''' <param name="nIndex">The ordinal index of the object to be returned.</param>
        ''' <returns>A reference to an <see cref="IFundRaisingProcurementLocation "/> object.</returns>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Shadows the base indexer with a typed one, so callers get
        ''' IFundRaisingProcurementLocation without casting; the cast still assumes every stored
        ''' item implements that interface.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations.Item
            Get
                ' Both bounds are tested before touching the base list. With three items, indexes
                ' 0, 1 and 2 pass, while -1 and 3 fail the test.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation)
                Else
                    ' An out-of-range index gives Nothing instead of raising an exception, so
                    ' callers must check the result for Nothing rather than catching an error.
                    Return Nothing
                End If
            End Get
        End Property

#End Region   'Standard Properties

#Region "   Collection Load Methods"

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Loads a <see cref="FundRaisingProcurementLocations"></see> collection from the database.
        ''' </summary>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Loads the locations matching a single id by rewriting the shared Filter and then running
        ''' the base parameterless Fill, so any criteria a caller set on Filter beforehand are
        ''' replaced.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal FundRaisingProcurementLocationId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations.Fill
            ' The reset comes before the criterion is added, so this load depends on this one id
            ' and not on criteria left over from an earlier Fill.
            Filter.Reset()
            ' The id is added to the filter as a string under the property name declared in
            ' InitializeSchema; for example, id 42 is added as "42" for
            ' FundRaisingProcurementLocationId.
            Filter.Add("FundRaisingProcurementLocationId", CStr(FundRaisingProcurementLocationId))
            ' Runs the base load after the filter is in place; calling it earlier would load with
            ' the previous filter.
            Fill()
        End Sub

#End Region   'Collection Load Methods

#Region "   Collection Manipulation Methods"

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Adds an <see cref="IFundRaisingProcurementLocation"/> object to the collection.
        ''' </summary>
        ''' <param name="Item">The <see cref="IFundRaisingProcurementLocation"/> object to be added.</param>
        ''' <returns>The ordinal index of the item in the collection.</returns>
        ''' <remarks>An <see cref="IFundRaisingProcurementLocation "/> object can only be added once to a specific collection.
        ''' Adding an <see cref="IFundRaisingProcurementLocation "/> to more than one collection is not supported.</remarks>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Typed wrapper that casts the location to IBusinessObject and hands it to the base Add,
        ''' so the base collection's own rules about adding an item apply unchanged.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations.Add

            MyBase.Add(CType(Item, IBusinessObject))
            ' The returned index is computed as Count minus one and assumes the base Add appended
            ' the item at the end; after adding to a collection of two items, Count is 3 and the
            ' method returns 2.
            Return Me.Count - 1

        End Function

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Creates a new <see cref="IFundRaisingProcurementLocation"></see> item and adds it to the collection.
        ''' </summary>
        ''' <returns>A reference to the new <see cref="IFundRaisingProcurementLocation"></see> object.</returns>
        ''' <remarks>This method makes a call to BindingList(IBusinessObject) AddNew internally, which add a new item
        ''' to the collection before it is fully initialized. If a blank object is needed, call <see cref="CreateNew"/> instead.</remarks>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Delegates item creation to the base AddNew and only casts the result; the new item is
        ''' already in the list when it is returned, unlike with CreateNew.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation)
        End Function

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Creates a new <see cref="IFundRaisingProcurementLocation "/> object that is not
        ''' in the collection
        ''' </summary>
        ''' <returns>A reference to the new <see cref="IFundRaisingProcurementLocation "/> object.</returns>
        ''' <remarks>Use this method to create a n <see cref="IFundRaisingProcurementLocation"/> that is not added automatically to the collection.
        ''' You may add the object to the collection later with the Add method. If you want the
        ''' new Item automatically added to the collection use <see cref="AddNew"/> instead.</remarks>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Builds an item through the base creation routine without adding it to the list, so the
        ''' caller decides whether to pass it to Add later.
        ''' </summary>
        Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            ' The item is marked as new here, because nothing else in this method does so for an
            ' object created outside the list.
            obj.IsNewObjectFlag = True
            Return CType(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation)
        End Function

#Disable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Remove the specified <see cref="IFundRaisingProcurementLocation "/> object from the collection.
        ''' </summary>
        ''' <param name="Item">The <see cref="IFundRaisingProcurementLocation "/> object to be removed</param>
#Enable Warning BC42301 ' XML comment block is not well-formed
        ''' <summary>
        ''' Casts to IBusinessObject and defers to the base Remove, so what happens when the item is
        ''' not in the collection is decided by the base class.
        ''' </summary>
        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocations.Remove

            MyBase.Remove(CType(Item, IBusinessObject))

        End Sub

#End Region   'Collection Manipulation Methods

#Region "   InitializeSchema: Database attributes and Property definitions"

        ''' <summary>
        ''' Fetch the table definition from the database and define
        ''' the properties of the class.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            ' The single prop variable is reused for every column and link; each block first
            ' assigns a fresh PropertyInfo subtype and then casts it so that the subtype-specific
            ' settings can be applied.
            Dim ClassSchema As ISchema
            Dim prop As PropertyInfo

            ClassSchema = New Schema()
            ' Uses _ListInterface from InitializeClass; if that field were still Nothing, reading
            ' FullName would throw a NullReferenceException.
            ClassSchema.Name = _ListInterface.FullName
            ClassSchema.ItemCaption = "Fund Raising Procurement Location"
            ' The schema maps this collection to the FND_PROCUREMENT_LOCATION table, and each
            ' ColumnName below names a column in that table.
            ClassSchema.TableName = "FND_PROCUREMENT_LOCATION"
            ClassSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

            ' Primary key: KeyPosition 1 makes it the first and only key part declared here, and
            ' it is read-only on update, so a saved location keeps its id.
            prop = New LongValuePropertyInfo()
            With CType(prop, LongValuePropertyInfo)
                .Name = "FundRaisingProcurementLocationId"
                .ColumnName = "FND_PROCUREMENT_LOCATION_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "FundRaising Procurement Location Id"
                .Description = "FundRaising Procurement Location Id"
                .IsValueType = True
                ' The id is declared auto-numbered and generated up front, and the child
                ' relationships below copy this id into related rows.
                .IsAutoNumbered = True
                .IsNumberGeneratedUpfront = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                ' Allowed range runs from 0 to 999999999999, which is twelve nines.
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "BIGINT"
            End With
            ClassSchema.Add(prop)

            ' The location name is optional and limited to 255 characters; unlike the customer id
            ' columns it has no capitalization or padding rule.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "LocationName"
                .ColumnName = "LOCATION_NAME"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Location Name"
                .Description = "Location Name"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "LONG_DESCRIPTION"
            End With
            ClassSchema.Add(prop)

            ' Required subgroup customer id, which together with SubgroupSubCustomerId forms the
            ' key pair used by the SubgroupCustomer link near the end of this method.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "SubgroupMasterCustomerId"
                .ColumnName = "SUBGROUP_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Subgroup Master Customer Id"
                .Description = "Subgroup Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' The maximum length is read from the runtime parameters when the schema is built,
                ' so it follows the configured customer id length instead of a fixed number.
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                ' Customer id values are declared uppercase and right-justified with the character
                ' "0", with an empty padding prefix; all three master customer id columns share
                ' these rules.
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightJustify
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            ClassSchema.Add(prop)

            ' Sub customer ids default to 0 and range from 0 to 999; the contact and location sub
            ' ids below use the same settings.
            prop = New IntegerValuePropertyInfo()
            With CType(prop, IntegerValuePropertyInfo)
                .Name = "SubgroupSubCustomerId"
                .ColumnName = "SUBGROUP_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Subgroup Sub Customer Id"
                .Description = "Subgroup Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            ClassSchema.Add(prop)

            ' The audit columns differ in whether they are required: AddedBy and AddedOn are
            ' required, while ChangedBy and ChangedOn are not, because a row that has never been
            ' changed has no change values.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            ClassSchema.Add(prop)

            ' The AddedOn column holds a date type with the datetime type reference; its value is
            ' not given a default here.
            prop = New DateValuePropertyInfo()
            With CType(prop, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            ClassSchema.Add(prop)

            ' ChangedBy keeps the same 20-character limit and uppercase rule as AddedBy but leaves
            ' IsRequired unset.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            ClassSchema.Add(prop)

            prop = New DateValuePropertyInfo()
            With CType(prop, DateValuePropertyInfo)
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            ClassSchema.Add(prop)

            ' Required concurrency value. Unlike the id, its range is symmetric, from
            ' -999999999999 to 999999999999, so negative values are also accepted.
            prop = New LongValuePropertyInfo()
            With CType(prop, LongValuePropertyInfo)
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = -999999999999
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            ClassSchema.Add(prop)

            ' The contact customer id is optional, but ContactSubCustomerId is required and
            ' defaults to 0, so a row can carry a sub id of 0 with no master id; the location pair
            ' below follows the same pattern.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "ContactMasterCustomerId"
                .ColumnName = "CONTACT_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "ContactCustomer"
                .Description = "Contact Master Customer Id"
                .IsValueType = True
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightJustify
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
                .IsAvailableforAdvancedSearch = True
            End With
            ClassSchema.Add(prop)

            ' Its caption is empty, unlike the subgroup sub id; only the description labels this
            ' column.
            prop = New IntegerValuePropertyInfo()
            With CType(prop, IntegerValuePropertyInfo)
                .Name = "ContactSubCustomerId"
                .ColumnName = "CONTACT_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "Contact Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            ClassSchema.Add(prop)

            ' The location customer id repeats the contact customer rules, with the same length,
            ' uppercase and zero-padding settings, and it feeds the LocationCustomer link below.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "LocationMasterCustomerId"
                .ColumnName = "LOCATION_MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "LocationCustomer"
                .Description = "Location Master Customer Id"
                .IsValueType = True
                .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .PaddingDirection = Enumerations.StringPaddingDirectionEnum.RightJustify
                .PaddingCharacter = CChar("0")
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            ClassSchema.Add(prop)

            prop = New IntegerValuePropertyInfo()
            With CType(prop, IntegerValuePropertyInfo)
                .Name = "LocationSubCustomerId"
                .ColumnName = "LOCATION_SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = ""
                .Description = "Location Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            ClassSchema.Add(prop)

            ' DefaultFlag defaults to False and ActiveFlag to True, so a location created without
            ' setting them is active but not the default.
            prop = New BooleanValuePropertyInfo()
            With CType(prop, BooleanValuePropertyInfo)
                .Name = "DefaultFlag"
                .ColumnName = "DEFAULT_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Default"
                .Description = "Default Flag"
                .IsValueType = True
                .DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            ClassSchema.Add(prop)

            prop = New BooleanValuePropertyInfo()
            With CType(prop, BooleanValuePropertyInfo)
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Active"
                .Description = "Active Flag"
                .IsValueType = True
                .DefaultValue = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            ClassSchema.Add(prop)


            ' The organization and organization unit ids are required, uppercase and limited to 8
            ' characters; the two-argument constructor receives values for the same pair.
            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            ClassSchema.Add(prop)

            prop = New StringValuePropertyInfo()
            With CType(prop, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            ClassSchema.Add(prop)

            ' Details is the first of several link properties. It has no ColumnName, because it
            ' describes a related collection rather than a column in this table.
            prop = New ListPropertyInfo()
            With CType(prop, ListPropertyInfo)
                .Name = "Details"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetails)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Details"
                .Description = "Details"
                .IsValueType = False
                ' The target collection interface names which collection type is loaded for the
                ' link; for the customer links below it differs from the item type named in Type.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetails)
                ' Details and Transactions declare MaxOccurs 0, while the customer and view links
                ' declare MaxOccurs 1.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Each RelationshipPair matches a property on this item to a property on the
                ' target by name and carries the OnAdd propagation flag; here the location id is
                ' matched to the child's location id.
                .Relationship.Add(New RelationshipPair("FundRaisingProcurementLocationId", "FundRaisingProcurementLocationId", True, Enumerations.ValuePropogationFlags.OnAdd))
                ' Details and Transactions are declared as Children, while the customer and view
                ' links are declared as Shared.
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            ClassSchema.Add(prop)

            ' The customer links each match two properties, master id and sub id, so both values
            ' of a pair have to be set for the link to resolve a single customer.
            prop = New ListPropertyInfo()
            With CType(prop, ListPropertyInfo)
                .Name = "ContactCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "ContactCustomer"
                .Description = "Contact Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' The contact master and sub ids are mapped onto the customer's MasterCustomerId
                ' and SubCustomerId, which the location and subgroup links reuse.
                .Relationship.Add(New RelationshipPair("ContactMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("ContactSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Shared
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            ClassSchema.Add(prop)

            prop = New ListPropertyInfo()
            With CType(prop, ListPropertyInfo)
                .Name = "LocationCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Location Customer"
                .Description = "Location Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("LocationMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("LocationSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Shared
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            ClassSchema.Add(prop)

            prop = New ListPropertyInfo()
            With CType(prop, ListPropertyInfo)
                .Name = "SubgroupCustomer"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Subgroup Customer"
                .Description = "Subgroup Customer"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("SubgroupMasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.Add(New RelationshipPair("SubgroupSubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Shared
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            ClassSchema.Add(prop)

            ' Transactions links to procurement histories through the location id, with the same
            ' Children type and MaxOccurs 0 as Details; its caption and description are left
            ' empty.
            prop = New ListPropertyInfo()
            With CType(prop, ListPropertyInfo)
                .Name = "Transactions"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementHistories)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = ""
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementHistories)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                .Relationship.Add(New RelationshipPair("FundRaisingProcurementLocationId", "FundRaisingProcurementLocationId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            ClassSchema.Add(prop)


            ' The view link uses the location id as its only key, the same as Details, but it is
            ' Shared with MaxOccurs 1, pointing at a view list instead of child rows.
            prop = New ListPropertyInfo()
            With CType(prop, ListPropertyInfo)
                .Name = "LocationViewInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocationView)
                .PropertyType = Enumerations.PropertyTypeEnum.ChildCollection
                .Caption = "Location View"
                .Description = "LocationView"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocationViewList)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New RelationshipPair("FundRaisingProcurementLocationId", "FundRaisingProcurementLocationId", True, Enumerations.ValuePropogationFlags.OnAdd))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Shared
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            ClassSchema.Add(prop)

            ' The schema is registered only after every property and link has been added, so the
            ' collection never holds a partly built definition.
            Schemas.Add(ClassSchema)

        End Sub

        ''' <summary>
        ''' Shared helper returning the bindable property descriptors of the item type, so callers
        ''' can get column metadata without holding an instance of the collection.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' The item type is resolved through the same interface mapping that InitializeClass
            ' uses, so the descriptors match the concrete items stored in the list.
            Dim TargetType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation))
            ' FlattenHierarchy together with Static and Public lets the search find a public
            ' shared PropertyDescriptors method that the item type inherits as well as one it
            ' declares itself.
            Dim mi As System.Reflection.MethodInfo = TargetType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)

            ' When the item type offers no such method, the standard component-model descriptors
            ' of that type are returned instead.
            If (mi Is Nothing) Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(TargetType)
            Else
                ' The shared method is invoked with no target and no arguments, and its result is
                ' cast back to a descriptor collection.
                Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If

        End Function

#End Region  'InitializeSchema

    End Class

End Namespace
