' Holds and loads CustomerDuplicateMatchFunction items and defines the schema that maps them to
' the CUS_DUP_MATCH_FUNCTION table. InitializeClass resolves the list and item types from their
' interfaces through App. InitializeSchema declares each property with its column, limits and
' rules, including two child collections joined on MatchFunction. Loading goes through the base
' Filter and Fill. The typed Item, Add, AddNew, CreateNew and Remove wrap base members with casts
' to the item interface, and the shared PropertyDescriptors hands descriptor building to the item
' type.
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

#Region "CustomerDuplicateMatchFunctions"

Namespace CustomerInfo

#Region "Collection"
<Serializable>
<System.ComponentModel.ListBindable(True)>
<System.ComponentModel.Bindable(True)>
<System.ComponentModel.Description("A collection of CustomerDuplicateMatchFunction objects.")>
Public Class CustomerDuplicateMatchFunctions
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions


#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(OrgId As String, OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection as a named child of ParentObject.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region "Initialization"

    Protected Overrides Sub InitializeClass()
        ' A name that is already set is kept; only an empty name is replaced by the default.
        If Name.Length = 0 Then
            Name = "CustomerDuplicateMatchFunctions"
        End If

        CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo

        _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions)
        ' The concrete list and item types are looked up from their interfaces at run time instead
        ' of being named here.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Properties"

    Public Overloads ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions.Item
        Get
            ' An index outside 0 to Count - 1 yields Nothing instead of an exception; with 3
            ' items, both index 3 and index -1 return Nothing. And evaluates both comparisons,
            ' which does no harm here.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region "Methods"

    Public Overridable Overloads Sub Fill(MatchFunction As String)
        ' Reset clears earlier criteria so the load is limited to the single MatchFunction value;
        ' without it, filters from a previous Fill could remain.
        Filter.Reset()
        Filter.Add("MatchFunction", MatchFunction)
        Fill()
    End Sub

    Public Overloads Function Add(Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions.Add
        MyBase.Add(Item)
        ' The returned index assumes the base Add appends at the end; with 4 items before the
        ' call, the result is 4.
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions.CreateNew
        Dim obj As IBusinessObject = MyBase.BaseCreateNew()
        ' The object is flagged as new so it counts as an unsaved record; this method makes no
        ' call to Add on the collection.
        obj.IsNewObjectFlag = True
        Return CType(obj, CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction)
    End Function

    Public Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction) Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctions.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region "Schema"

    Protected Overrides Sub InitializeSchema()
        Dim Schema As ISchema = New Schema()
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Customer Duplicate Match Function"
        ' Each column name below belongs to this table, and each Name must match the string used
        ' by Getter and Setter in CustomerDuplicateMatchFunction.
        Schema.TableName = "CUS_DUP_MATCH_FUNCTION"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim aActiveFlagPropertyInfo As New BooleanValuePropertyInfo
        With aActiveFlagPropertyInfo
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(System.Boolean)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Active"
            .Description = "This value property allows setting the ActiveFlag."
            .IsValueType = True
            ' New records start with ActiveFlag set to False.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.All
            .TypeRef = "YES_NO"
        End With
        Schema.Add(aActiveFlagPropertyInfo)

        Dim aAddedByPropertyInfo As New StringValuePropertyInfo
        With aAddedByPropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added by"
            .Description = "This value property displays the name of the person that created the record."
            .IsValueType = True
            ' AddedBy is required and limited to 20 uppercase characters; ChangedBy has the same
            ' limit but is not required.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.All
            .TypeRef = "USER_ID"
        End With
        Schema.Add(aAddedByPropertyInfo)

        Dim aAddedOnPropertyInfo As New DateValuePropertyInfo
        With aAddedOnPropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Added on"
            .Description = "This value property displays the date the record was created."
            .IsValueType = True
            .AccessModifier = AccessModifiers.All
            .TypeRef = "datetime"
        End With
        Schema.Add(aAddedOnPropertyInfo)

        Dim aChangedByPropertyInfo As New StringValuePropertyInfo
        With aChangedByPropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.All
            .TypeRef = "USER_ID"
        End With
        Schema.Add(aChangedByPropertyInfo)

        Dim aChangedOnPropertyInfo As New DateValuePropertyInfo
        With aChangedOnPropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(System.DateTime)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.All
            .TypeRef = "datetime"
        End With
        Schema.Add(aChangedOnPropertyInfo)

        Dim aConcurrencyIdPropertyInfo As New LongValuePropertyInfo
        With aConcurrencyIdPropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(System.Int64)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            ' ConcurrencyId starts at 0 and is bounded from 0 to 999999999999, the largest
            ' 12-digit number.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.All
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(aConcurrencyIdPropertyInfo)

        Dim aMatchFunctionPropertyInfo As New StringValuePropertyInfo
        With aMatchFunctionPropertyInfo
            .Name = "MatchFunction"
            .ColumnName = "MATCH_FUNCTION"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataValue
            .Caption = "Match Function"
            .Description = "This value property displays the Matching Function."
            .IsValueType = True
            .IsRequired = True
            ' MatchFunction cannot change on update and is the first key part; both child
            ' collections below join on this value.
            .IsReadOnly.OnUpdate = True
            .KeyPosition = 1
            ' Values are limited to 24 characters and uppercased by the capitalization rule.
            .MaxLength = 24
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.All
            .TypeRef = "CODE_CODE"
        End With
        Schema.Add(aMatchFunctionPropertyInfo)

        Dim aApplicationCodeCodePropertyInfo As New CodePropertyInfo
        With aApplicationCodeCodePropertyInfo
            .Name = "Application"
            .ColumnName = "APPLICATION"
            .IsValueType = True
            ' Application is stored in the APPLICATION column as a read-only code reference whose
            ' codes come from MatchFunctionList. It is required and offered in advanced search.
            .PropertyType = PropertyTypeEnum.ReadOnlyCodeRef
            .Type = GetType(CALNENIX.API.Core.MatchFunctionList)
            .Caption = "Application"
            .Description = "This code property displays the application name."
            .IsRequired = True
            .IsAvailableforAdvancedSearch = True
            .AccessModifier = AccessModifiers.All
        End With
        Schema.Add(aApplicationCodeCodePropertyInfo)

        Dim aCustomerGroupsListPropertyInfo As New ListPropertyInfo
        With aCustomerGroupsListPropertyInfo
            .Name = "CustomerGroups"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroups)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property details customer groups."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroups)
                .MinOccurs = 0
                .MaxOccurs = 0
                ' Each child's MatchFunction is matched to this record's MatchFunction. The flags
                ' combine None with CurrentObjectDelete, and the composition type makes the
                ' children part of this record.
                .Add(New RelationshipPair("MatchFunction", "MatchFunction", True, ValuePropogationFlags.None Or Global.CALNENIX.Enumerations.ValuePropogationFlags.CurrentObjectDelete))
                .RelationshipType = RelationshipTypeEnum.Composition
            End With
            .AccessModifier = AccessModifiers.All
        End With
        Schema.Add(aCustomerGroupsListPropertyInfo)

        Dim aDetailsListPropertyInfo As New ListPropertyInfo
        With aDetailsListPropertyInfo
            .Name = "Details"
            .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails)
            .PropertyType = PropertyTypeEnum.Collection
            .Caption = ""
            .Description = "This list property displays customer details."
            .IsValueType = False
            With .Relationship
                .TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunctionDetails)
                .MinOccurs = 0
                .MaxOccurs = 0
                ' Same join and flags as CustomerGroups, so both child lists depend on the one
                ' MatchFunction key.
                .Add(New RelationshipPair("MatchFunction", "MatchFunction", True, ValuePropogationFlags.None Or Global.CALNENIX.Enumerations.ValuePropogationFlags.CurrentObjectDelete))
                .RelationshipType = RelationshipTypeEnum.Composition
            End With
            .AccessModifier = AccessModifiers.All
        End With
        Schema.Add(aDetailsListPropertyInfo)

        ' The schema is registered with the collection only after all ten properties are added.
        Schemas.Add(Schema)
    End Sub

#End Region

    ''' <summary> Returns the PropertyDescriptor collection for this class. </summary>
    ''' <returns>Returns a collection of IPropertyDescriptor objects, one for each property in this class.</returns>
    Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        Dim objectType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateMatchFunction))
        ' Looks for a public shared PropertyDescriptors on the resolved item type, and
        ' FlattenHierarchy lets an inherited shared method count. CustomerDuplicateMatchFunction
        ' declares one that returns its bindable properties in a fixed order.
        Dim method = objectType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

        If Not method Is Nothing Then
            ' Invoked with no target and no arguments because the method is shared and takes no
            ' parameters.
            Return CType(method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
        End If

        ' Without such a method, the standard TypeDescriptor listing of the item type is used,
        ' with no attribute filter or custom order.
        Return ComponentModel.TypeDescriptor.GetProperties(objectType)

    End Function

End Class
#End Region

End Namespace
#End Region
