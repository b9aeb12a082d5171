' Defines the collection of currency business objects and the table schema behind it.
' InitializeClass sets the collection's name and namespace, and resolves the concrete list and
' item types from their interfaces. InitializeSchema then builds one Schema for the APP_CURRENCY
' table and registers it. That schema holds column mappings, key and length rules, and three
' one-to-many child lists keyed on the currency code. InitializeSchema reads
' _ListInterface.FullName, so InitializeClass must already have run or the schema cannot be named.
' The typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection and cast to
' or from IApplicationCurrency. Fill(CurrencyCode) loads through the base Fill after setting a
' single filter condition.
Option Explicit On

Imports System
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations


Namespace ApplicationInfo
    ''' <summary>
    ''' Bindable and ListBindable mark the collection and its list as usable by component-model data
    ''' binding, and Serializable lets it travel with the deserialization constructor below.
    ''' </summary>
    <Global.System.Serializable(), Global.System.ComponentModel.Bindable(True), Global.System.ComponentModel.ListBindable(True), Global.System.ComponentModel.Description("A collection of ApplicationCurrency objects.")> _
    Public Class ApplicationCurrencies
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ApplicationInfo.IApplicationCurrencies

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        '--------------------------------------------------------------------------------------------
        'Summary:    This consturtor adds the class to the Global Organization collection (by
        '            OrgId and OrgUnitId). 
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            ' Both ids are passed to the base constructor unchanged; this class adds no logic of
            ' its own to any of its constructors.
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        '--------------------------------------------------------------------------------------------
        'Summary: This consturtor adds the class to the ParentObject collection (by Name)
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        '--------------------------------------------------------------------------------------------
        'Summary: This constructor is used for serialization
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' This is the standard deserialization constructor signature that the runtime calls
            ' when rebuilding a serialized instance, so it must keep exactly these two parameters.
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Shared Methods"

        '********************************************************************************************
        ' Name:     "InitializeClass"
        ' Purpose:  This method populates the NAME and List/Object "Types" for this class
        '********************************************************************************************
        Protected Overrides Sub InitializeClass()
            ' A non-empty Name, for example one given through the (Name, ParentObject)
            ' constructor, is kept; only an empty name gets the default. The list and item types
            ' are not taken from GetType of this class or of ApplicationCurrency. They come from
            ' the application's interface-to-type lookup, so the objects the collection builds are
            ' whatever types that lookup returns for IApplicationCurrencies and
            ' IApplicationCurrency.
            If Name.Length = 0 Then Name = "ApplicationCurrencies"

            ' Assign the Namespace Enum
            CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo

            ' asign the basic colleciton interface
            _ListInterface = GetType(IApplicationCurrencies)

            'Get the concrete type for this object from the API type cache
            _ListType = Global.CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)

            'Set the Item interface for this collection
            _ItemInterface = GetType(IApplicationCurrency)

            'Get Concrete type
            _ItemType = Global.CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region

#Region " List Methods and Properties "

        ''' <summary>
        ''' This typed default property hides the base Item and gives back Nothing, not an
        ''' exception, for an index outside the list, so callers must check the result before using
        ''' it.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationCurrency
            Get
                ' Valid indexes run from 0 to Count - 1; with 3 items, indexes 0, 1 and 2 return
                ' items, while -1 or 3 fall through to Nothing.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    Return CType(MyBase.Item(nIndex), IApplicationCurrency)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        '---------------------------------------------------------------------------------------------------
        'Summary:   Fills the collection based on values passed in.  Implement this version of the Fill method
        '           to filter on Value, List, or CheckList property types
        '           
        '---------------------------------------------------------------------------------------------------
        Public Overridable Overloads Sub Fill(ByVal CurrencyCode As String)
            ' The filter is reset before the single CurrencyCode condition is added, so this
            ' call's condition is set up fresh, and the parameterless Fill that follows loads
            ' using that filter.
            Filter.Reset()
            Filter.Add("CurrencyCode", CurrencyCode)
            Fill()
        End Sub

        ''' <summary>
        ''' The returned index is Count - 1 after the base Add, meaning the last position; with 4
        ''' items before the call the result is 4.
        ''' </summary>
        Public Overloads Function Add(ByVal Item As IApplicationCurrency) As Integer Implements IApplicationCurrencies.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' The base result is cast to IApplicationCurrency, so an item type that does not implement
        ''' that interface raises an InvalidCastException here.
        ''' </summary>
        Public Overloads Function AddNew() As IApplicationCurrency Implements IApplicationCurrencies.AddNew
            Return CType(MyBase.AddNew(), IApplicationCurrency)
        End Function

        '--------------------------------------------------------------------------------------------
        'Summary: For that SETUP class to create a CALNENIX base layer class for use in other C/S 
        '         logic programs this method must be overidden.
        Public Function CreateNew() As IApplicationCurrency Implements IApplicationCurrencies.CreateNew

            ' Unlike AddNew, which hands back the base AddNew result as it is, this builds the
            ' item through BaseCreateNew and then sets its new-object flag itself.
            Dim item As IBusinessObject = MyBase.BaseCreateNew()

            ' The flag is set before the item is returned, so callers always receive it already
            ' marked as new.
            item.IsNewObjectFlag = True

            Return CType(item, IApplicationCurrency)

        End Function

        ''' <summary>
        ''' Typed wrapper that accepts only IApplicationCurrency items and passes them to the base
        ''' Remove.
        ''' </summary>
        Public Overloads Sub Remove(ByVal Item As IApplicationCurrency) Implements IApplicationCurrencies.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        ''' <summary>
        ''' Builds the single schema for this collection: table-level settings first, then one
        ''' property definition per column or child list, added in a fixed order, and finally the
        ''' finished schema is put into Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            ' Create new Schema
            Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema

            ' first initialize base class schema properties (Name, Provider, Property collection...)
            Schema.Name = _ListInterface.FullName
            ' ItemCaption is the singular label for one item, while Name is the list interface's
            ' full name.
            Schema.ItemCaption = "Application Currency"
            Schema.TableName = "APP_CURRENCY"
            ' The schema is mapped to a database table named APP_CURRENCY rather than to any other
            ' database object type.
            Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' Now Add Property Definitions

            Dim prop As StringValuePropertyInfo
            Dim dateprop As DateValuePropertyInfo
            ' Each of these variables is reused for several properties, but each use begins with a
            ' New instance, so definitions already added to the schema are never changed by later
            ' With blocks.
            Dim numprop As DecimalValuePropertyInfo

            'CurrencyCode - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "CurrencyCode"
                .ColumnName = "CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Currency"
                .Description = "This value property displays the currency code."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' CurrencyCode is the only property with a KeyPosition, and it is required,
                ' uppercased, at most 6 characters and marked read-only on update, so it
                ' identifies the record once stored.
                .KeyPosition = 1
                .MaxLength = 6
                .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
                .AccessModifier = Enumerations.AccessModifiers.Public
                ' CCPCurrencyCode uses the same "CURRENCY" TypeRef further down, while the plain
                ' text columns use "varchar".
                .TypeRef = "CURRENCY"
            End With
            Schema.Add(prop)

            'Description - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "Description"
                .ColumnName = "DESCR"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Description"
                .Description = "This value property displays the description."
                .IsValueType = True
                ' Description is the longest text column at 50 characters and, unlike
                ' CurrencyCode, is neither required nor capitalized.
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(prop)

            'CurrencyNumber - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "CurrencyNumber"
                .ColumnName = "CURRENCY_NUMBER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Currency Number"
                .Description = "This value property displays the currency number."
                .IsValueType = True
                ' CurrencyNumber is stored as text, not a number, with the same 6-character limit
                ' as CurrencyCode.
                .MaxLength = 6
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(prop)

            'CurrencySymbol - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "CurrencySymbol"
                .ColumnName = "CURRENCY_SYMBOL"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Currency Symbol"
                .Description = "This value property displays the currency symbol."
                .IsValueType = True
                .MaxLength = 6
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            Schema.Add(prop)

            'AddedBy - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required and uppercased within 20 characters; ChangedBy below has the
                ' same limits and TypeRef "USER_ID" but is not required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(prop)

            'AddedOn - DateValuePropertyInfo
            dateprop = New DateValuePropertyInfo
            With dateprop
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                ' The date columns set no length or range limits; only their type, column and
                ' "datetime" TypeRef are defined.
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(dateprop)

            'ChangedBy - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                ' ChangedBy is left optional, matching a record that may never have been modified.
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.ToUpper
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            Schema.Add(prop)

            'ChangedOn - DateValuePropertyInfo
            dateprop = New DateValuePropertyInfo
            With dateprop
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(Date)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            Schema.Add(dateprop)

            'ConcurrencyId - LongValuePropertyInfo
            Dim longprop As LongValuePropertyInfo = New LongValuePropertyInfo
            With longprop
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' ConcurrencyId is bounded from 0 to 999,999,999,999, twelve nines, inside the
                ' range of a Long.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(longprop)

            'CurrencyPrecision - DecimalValuePropertyInfo
            numprop = New DecimalValuePropertyInfo
            With numprop
                .Name = "CurrencyPrecision"
                .ColumnName = "CURRENCY_PRECISION"
                .Type = GetType(Decimal)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Precision"
                .Description = "This value property displays the currency precision."
                .IsValueType = True
                ' The default of 2 equals MaxValue, so precision is limited to 0, 1 or 2 and
                ' starts at the top of that range; a value such as 3 is outside the defined
                ' bounds.
                .DefaultValue = 2
                .MinValue = 0
                .MaxValue = 2
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            Schema.Add(numprop)

            'CCPCurrencyCode - StringValuePropertyInfo
            prop = New StringValuePropertyInfo
            With prop
                .Name = "CCPCurrencyCode"
                .ColumnName = "CCP_CURRENCY_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "CCP Currency Code"
                .Description = "This list property display the CCP currency code."
                .IsValueType = True
                ' CCPCurrencyCode is defined as a plain value column with the same 6-character
                ' limit and TypeRef as CurrencyCode, but it is not a key, not required and not
                ' uppercased.
                .MaxLength = 6
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CURRENCY"
            End With
            Schema.Add(prop)

            'Countries - ListPropertyInfo
            Dim listprop As ListPropertyInfo

            ' The three list properties have no ColumnName because each maps to a child
            ' collection, not a column. Each pairs this currency's CurrencyCode with a field on
            ' the child collection, marked for propagation on insert. All three use MinOccurs 0
            ' and MaxOccurs 0.
            listprop = New ListPropertyInfo
            With listprop
                .Name = "Countries"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationCountries)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Countries"
                .Description = "This list property displays the countries that use this currency."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationCountries)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Countries link on CurrencyCode to CurrencyCode, so the child countries share
                ' this currency's code.
                .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.OnInsert))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(listprop)

            'ExchangeRates - ListPropertyInfo
            listprop = New ListPropertyInfo
            With listprop
                .Name = "ExchangeRates"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationExchangeRates)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = "Exchange Rates"
                .Description = "This list property displays the exchange rates for the currency."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationExchangeRates)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Exchange rates link this CurrencyCode to the rate's BaseCurrencyCode, not to a
                ' field named CurrencyCode.
                .Relationship.Add(New RelationshipPair("CurrencyCode", "BaseCurrencyCode", True, Enumerations.ValuePropogationFlags.OnInsert))
                ' AutoDelete is set only on ExchangeRates among the three relationships; Countries
                ' and Organizations leave it unset.
                .Relationship.AutoDelete = True
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(listprop)

            'Organizations - ListPropertyInfo
            listprop = New ListPropertyInfo
            With listprop
                .Name = "Organizations"
                .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
                .PropertyType = Enumerations.PropertyTypeEnum.List
                .Caption = ""
                .Description = "This list property displays the organizations."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 0
                ' Organizations link CurrencyCode to CurrencyCode, like Countries; this definition
                ' gives an empty Caption where the others give a label.
                .Relationship.Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, Enumerations.ValuePropogationFlags.OnInsert))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
                .AccessModifier = Enumerations.AccessModifiers.Public
            End With
            Schema.Add(listprop)

            ' add to schema collection
            Schemas.Add(Schema)

        End Sub

        ''' <summary>
        ''' Resolves the concrete item type through the same interface lookup used in
        ''' InitializeClass, then asks that type for a public shared PropertyDescriptors method.
        ''' FlattenHierarchy lets the search include shared methods inherited from base classes.
        ''' When the resolved type is ApplicationCurrency, its own shared PropertyDescriptors is
        ''' found and its sorted list is returned.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim typ As Type
            Dim methodInfo As Reflection.MethodInfo


            typ = Global.CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationCurrency))

            ' See if PropertyDescriptors has been implemented in child class.
            methodInfo = typ.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            ' With no such method on the resolved type, the plain component-model property list of
            ' that type is returned, in whatever order TypeDescriptor gives.
            If methodInfo Is Nothing Then
                Return TypeDescriptor.GetProperties(typ)
            Else
                ' The target is Nothing because the method is shared, and the argument list is
                ' Nothing because it takes no parameters; the result is cast back to a
                ' PropertyDescriptorCollection.
                Return CType(methodInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function
#End Region

    End Class
End Namespace
