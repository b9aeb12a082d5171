' Collection of application subsystem records, each a row of the APP_SUBSYSTEM table keyed by a
' four-character subsystem code, built on the shared BusinessObjectCollection base.
' InitializeClass resolves the concrete list and item types from their interfaces through App.
' InitializeSchema then uses the list interface name to build the column map and the owned child
' collections. Callers load rows with Fill, which narrows the base filter to one subsystem before
' the base query runs. Add, AddNew, CreateNew, Remove and Item wrap the base members so callers
' get IApplicationSubsystem rather than an untyped object.
Imports System.Runtime.Serialization
Imports [Global]
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace ApplicationInfo
''' <summary>
''' Class that represents the ApplicationSubsystems collection object within the API.
''' </summary>
<Serializable(), System.ComponentModel.Description("A collection of ApplicationSubsystem objects."), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>
Public Class ApplicationSubsystems
    Inherits BusinessObjectCollection
    Implements IApplicationSubsystems

#Region " Constructors "

    ''' <summary>
    ''' Use this constructor to make a new object.
    ''' </summary>
    Public Sub New()
        ' Modifying this constructor will cause problems with the code generator.
        ' Add any changes using partial classes or pre-construct and post-construct routines.
        ' When called during initialization of the base class, most of the object
        ' below this class in the chain will not have finished initializing yet.
    End Sub


    ''' <summary>
    ''' Use this constructor to select a set of existing.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Modifying this constructor will cause problems with the code generator.
        ' Add any changes using partial classes or pre-construct and post-construct routines.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Use this constructor to get a reference to a property type object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Modifying this constructor will cause problems with the code generator.
        ' Add any changes using partial classes or pre-construct and post-construct routines.
        MyBase.New(Name, ParentObject)
    End Sub

#End Region

    ''' <summary>
    ''' Implements the custom serialization constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Passes the serialized state straight to the base class; this class declares no fields of
        ' its own, so the base restores everything.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This method will initialize the class type's meta data for reflection 
    ''' exposure.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only fills in a default name when none is set, so a name passed through the (Name,
        ' ParentObject) constructor is kept rather than overwritten.
        If Name.Length = 0 Then Name = "ApplicationSubsystems"
        ' Tags the collection with the ApplicationInfo namespace value from the shared
        ' enumerations.
        CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
        ' InitializeSchema reads _ListInterface.FullName as the schema name, so this assignment
        ' must run before the schema is built or that lookup would fail.
        _ListInterface = GetType(IApplicationSubsystems)
        ' The concrete list class is looked up from the interface rather than named directly, so
        ' whatever type App maps to IApplicationSubsystems is used.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        ' Item interface and its concrete type are resolved the same way as the list, and
        ' PropertyDescriptors below repeats the same lookup for IApplicationSubsystem.
        _ItemInterface = GetType(IApplicationSubsystem)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    '''<exclude/> - Do not show in SDK documentation
    ''' <summary>
    ''' Gets the object item from the collection for the specified index.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationSubsystem Implements IApplicationSubsystems.Item
        Get
            ' Bounds check against Items.Count: with three items, indexes 0 to 2 return an
            ' element, while -1 or 3 fall through to the Else branch instead of raising an error.
            ' Both comparisons are always evaluated because And does not short-circuit.
            If (nIndex >= 0) And (nIndex < Items.Count) Then
                ' The base indexer returns the stored object, which is cast to the item interface;
                ' an item of another type would make CType throw.
                Return CType(MyBase.Item(nIndex), IApplicationSubsystem)
            Else
                ' Out-of-range indexes yield Nothing, so callers must test the result rather than
                ' rely on an exception.
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fills the collection object with stored data.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Subsystem As String) Implements IApplicationSubsystems.Fill
        ' Clearing the filter first keeps this call from building on criteria left by an earlier
        ' Fill or by the caller.
        Filter.Reset()
        ' The criterion uses the property name "Subsystem" from the schema, not the column name
        ' SUBSYSTEM.
        Filter.Add("Subsystem", Subsystem)
        ' Parameterless base Fill performs the actual load using the filter just prepared.
        Fill()
    End Sub

    '''<exclude/> - Do not expose in SDK documentation
    ''' <summary>
    ''' Use this method to add an object to the collection.
    ''' </summary>
    Public Overloads Function Add(Item As IApplicationSubsystem) As Integer Implements IApplicationSubsystems.Add
        ' Call discards whatever value the base Add returns.
        Call MyBase.Add(Item)
        ' Reports Count - 1 as the new item's index: if the base Add raised Count from 2 to 3, the
        ' result is 2.
        Return Count - 1
    End Function

    ''' <summary>
    ''' Adds a new member to the collection.
    ''' </summary>
    Public Overloads Function AddNew() As IApplicationSubsystem Implements IApplicationSubsystems.AddNew
        ' Creation and insertion are left to the base AddNew; the result is only cast to the item
        ' interface.
        Return CType(MyBase.AddNew, IApplicationSubsystem)
    End Function


    '''<exclude/> - Do not show in SDK documentation
    ''' <summary>
    ''' Use this method to create a new object.
    ''' </summary>
    Public Function CreateNew() As IApplicationSubsystem Implements IApplicationSubsystems.CreateNew
        Dim Result As IBusinessObject
        ' Unlike AddNew, this goes through BaseCreateNew and then marks the object itself.
        Result = BaseCreateNew()
        ' IsNewObjectFlag is set here explicitly so the returned object is flagged as new; callers
        ' of CreateNew rely on this line for that state.
        Result.IsNewObjectFlag = True
        Return CType(Result, IApplicationSubsystem)
    End Function

    ''' <summary>
    ''' Use this method to remove an object from the collection.
    ''' </summary>
    Public Overloads Sub Remove(Item As IApplicationSubsystem) Implements IApplicationSubsystems.Remove
        Call MyBase.Remove(Item)
    End Sub


    ''' <summary>
    ''' This method represents the object's schema in code.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        ' Builds one Schema for the item type and adds it to Schemas. Each value property maps a
        ' property Name to a ColumnName in APP_SUBSYSTEM, and each list property describes an
        ' owned child collection joined on Subsystem.
        Dim propApplicationSubsystem As ISchema
        Dim propBooleanYN As BooleanValuePropertyInfo
        Dim propList As ListPropertyInfo
        Dim propString As StringValuePropertyInfo
        Dim propInt32 As IntegerValuePropertyInfo
        Dim propDateTime As DateValuePropertyInfo
        Dim propInt64 As LongValuePropertyInfo
        propApplicationSubsystem = New Schema
        ' Schema name is the full interface name set up in InitializeClass, which is why that
        ' method must run first.
        propApplicationSubsystem.Name = _ListInterface.FullName
        propApplicationSubsystem.ItemCaption = "Application Subsystem"
        propApplicationSubsystem.TableName = "APP_SUBSYSTEM"
        ' Marks the schema source as a table rather than another database object type.
        propApplicationSubsystem.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Subsystem is the only property given a KeyPosition, so it alone identifies a row, and it
        ' is the field every child relationship below joins on.
        propString = New StringValuePropertyInfo
        With propString
            .Name = "Subsystem"
            .ColumnName = "SUBSYSTEM"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Subsystem"
            .Description = "This value property displays the subsystem."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            ' Codes are limited to four characters and stored upper case, so a value entered as
            ' "ab" is kept as "AB".
            .MaxLength = 4
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            ' TypeRef names a shared domain type: SUBSYSTEM_CODE here, versus the generic varchar
            ' used for free text below.
            .TypeRef = "SUBSYSTEM_CODE"
        End With
        propApplicationSubsystem.Add(propString)
        propString = New StringValuePropertyInfo
        With propString
            .Name = "SubsystemName"
            .ColumnName = "SUBSYSTEM_NAME"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Description"
            .Description = "This value property displays the subsystem name."
            .IsValueType = True
            .IsRequired = True
            ' Required, unlike LicenseKey, and up to 40 characters.
            .MaxLength = 40
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        propApplicationSubsystem.Add(propString)
        ' Boolean flags in this schema use the YES_NO TypeRef, and none of them sets IsRequired.
        propBooleanYN = New BooleanValuePropertyInfo
        With propBooleanYN
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Active"
            .Description = "This value property allows for the setting of the Active flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        propApplicationSubsystem.Add(propBooleanYN)
        propString = New StringValuePropertyInfo
        With propString
            .Name = "LicenseKey"
            .ColumnName = "LICENSE_KEY"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "License Key"
            .Description = "This value property displays the license key."
            .IsValueType = True
            ' LicenseKey is optional and allows up to 60 characters, with no capitalization rule.
            .MaxLength = 60
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "varchar"
        End With
        propApplicationSubsystem.Add(propString)
        ' FinancialFlag and ProductFlag are built the same way as ActiveFlag; only the name,
        ' column and captions differ.
        propBooleanYN = New BooleanValuePropertyInfo
        With propBooleanYN
            .Name = "FinancialFlag"
            .ColumnName = "FINANCIAL_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Financial"
            .Description = "This value property allows for the setting of the Financial flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        propApplicationSubsystem.Add(propBooleanYN)
        propBooleanYN = New BooleanValuePropertyInfo
        With propBooleanYN
            .Name = "ProductFlag"
            .ColumnName = "PRODUCT_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Product"
            .Description = "This value property allows for the setting of the Product flag."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        propApplicationSubsystem.Add(propBooleanYN)
        ' PayPriority is the only 32-bit integer column and uses the generic numeric TypeRef.
        propInt32 = New IntegerValuePropertyInfo
        With propInt32
            .Name = "PayPriority"
            .ColumnName = "PAY_PRIORITY"
            .Type = GetType(Integer)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Pay Priority"
            .Description = "This value property displays the pay priority."
            .IsValueType = True
            ' Allowed range is -9 through 99, so -10 and 100 are both out of range.
            .MinValue = -9
            .MaxValue = 99
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End With
        propApplicationSubsystem.Add(propInt32)
        ' Audit columns use the short names ADDOPER, ADDDATE, MODOPER and MODDATE; the properties
        ' expose them as AddedBy, AddedOn, ChangedBy and ChangedOn.
        propString = New StringValuePropertyInfo
        With propString
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is required and upper-cased with a 20-character limit under the USER_ID
            ' type; ChangedBy below has the same limit but is not required.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        propApplicationSubsystem.Add(propString)
        ' Both audit dates use the datetime TypeRef and carry no range or default here.
        propDateTime = New DateValuePropertyInfo
        With propDateTime
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        propApplicationSubsystem.Add(propDateTime)
        propString = New StringValuePropertyInfo
        With propString
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End With
        propApplicationSubsystem.Add(propString)
        propDateTime = New DateValuePropertyInfo
        With propDateTime
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End With
        propApplicationSubsystem.Add(propDateTime)
        ' ConcurrencyId is held as a Long because its upper bound of 999999999999 is larger than
        ' an Integer can hold.
        propInt64 = New LongValuePropertyInfo
        With propInt64
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' Range runs from 0 to twelve nines, so negative values fall outside it.
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End With
        propApplicationSubsystem.Add(propInt64)
        propBooleanYN = New BooleanValuePropertyInfo
        With propBooleanYN
            .Name = "SalesCommunicationEnabledFlag"
            .ColumnName = "SALES_COMM_ENABLED_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = Enumerations.PropertyTypeEnum.Value
            .Caption = "Enable Sales Communication"
            .Description = "This value property allows for the setting of the Sales Communication Enabled flag."
            .IsValueType = True
            ' SalesCommunicationEnabledFlag is the only value property here given an explicit
            ' DefaultValue, set to False.
            .DefaultValue = False
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
            .TypeRef = "YES_NO"
        End With
        propApplicationSubsystem.Add(propBooleanYN)
        ' From here on each entry is a child collection rather than a column, so no ColumnName is
        ' set and IsValueType is False.
        propList = New ListPropertyInfo
        With propList
            .Name = "Parameters"
            .Type = GetType(IApplicationParameters)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            ' Child collections are given an empty caption, unlike the value properties above.
            .Caption = ""
            .Description = "This list property displays the parameters."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IApplicationParameters)
            ' MinOccurs and MaxOccurs are both 0, and every list property in this schema uses the
            ' same pair.
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Joins the child's Subsystem to this row's Subsystem with the ParentToChild
            ' propagation flag; every list below repeats this same pair.
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            ' Declared as an Owned relationship, as are all the child collections in this schema.
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        ' Types is built exactly like Parameters, only pointing at IApplicationTypes.
        propList = New ListPropertyInfo
        With propList
            .Name = "Types"
            .Type = GetType(IApplicationTypes)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the different types."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IApplicationTypes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        ' The next four lists reach into the GeneralLedgerInfo, MetaDataInfo and ProductInfo
        ' namespaces but still join only on Subsystem.
        propList = New ListPropertyInfo
        With propList
            .Name = "GLARAccountPairs"
            .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the GL/AR account pairs."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        propList = New ListPropertyInfo
        With propList
            .Name = "GLProductAccountDefaults"
            .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the GL product account defaults."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        propList = New ListPropertyInfo
        With propList
            .Name = "GLRevenueAccountPairs"
            .Type = GetType(CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the GL revenue account pairs."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        propList = New ListPropertyInfo
        With propList
            .Name = "MetadataLinktables"
            .Type = GetType(CALNENIX.API.MetaDataInfo.IMetadataLinktables)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the Metadata Linktables."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.MetaDataInfo.IMetadataLinktables)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        propList = New ListPropertyInfo
        With propList
            .Name = "RateStructureDefaultRates"
            .Type = GetType(CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the rate structure's default rates."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IRateStructureDefaultRates)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        ' Security applications are attached by the same Subsystem join as the other owned lists.
        propList = New ListPropertyInfo
        With propList
            .Name = "SecurityApplications"
            .Type = GetType(CALNENIX.API.SecurityInfo.ISecurityApplications)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the security applications."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.SecurityInfo.ISecurityApplications)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        propList = New ListPropertyInfo
        With propList
            ' Property and interface names are used exactly as spelled here, so lookups by name
            ' must match "InterfaceParameterCommentes".
            .Name = "InterfaceParameterCommentes"
            .Type = GetType(IApplicationInterfaceParameterCommentes)
            .PropertyType = Enumerations.PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays the interface parameter coments."
            .IsValueType = False
            .Relationship.TargetCollectionInterface = GetType(IApplicationInterfaceParameterCommentes)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            .Relationship.Add(New RelationshipPair("Subsystem", "Subsystem", True, ValuePropogationFlags.ParentToChild))
            .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Owned
            .AccessModifier = Enumerations.AccessModifiers.ReadWrite
        End With
        propApplicationSubsystem.Add(propList)
        ' The finished schema is registered only after every property has been added to it.
        Schemas.Add(propApplicationSubsystem)
    End Sub

#Region " Metadata (descriptors) for properties and object (TypeDescriptor support) "

    ''' <summary>
    ''' This method returns PropertyDescriptorCollections for the class/object based upon
    ''' the contents of the defined name/value pairs.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Describes the properties of the item type, not of the collection, so bound lists show
        ' subsystem columns.
        Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
        Dim classType As Type
        Dim methodInfo As System.Reflection.MethodInfo

        ' The same interface-to-type lookup as InitializeClass, done statically because this
        ' method has no instance.
        classType = App.GetAPITypeForInterface(GetType(IApplicationSubsystem))
        ' Looks for a public static PropertyDescriptors on the item class; FlattenHierarchy lets
        ' one inherited from a base class be found as well.
        methodInfo = classType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)
        If methodInfo Is Nothing Then
            ' With no such method, the descriptors come from standard TypeDescriptor reflection
            ' over the item class.
            descriptors = System.ComponentModel.TypeDescriptor.GetProperties(classType)
        Else
            ' A static method needs no target instance, so both arguments to Invoke are Nothing;
            ' the result is cast to the descriptor collection type.
            descriptors = CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
        Return descriptors
    End Function

#End Region

End Class
End Namespace
