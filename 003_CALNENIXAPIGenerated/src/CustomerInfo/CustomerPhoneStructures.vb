' Keeps a collection of customer phone-format rules, keyed by country code and field name, over
' the CUS_PHONE_STRUCTURE table. InitializeClass binds the collection to its list and item
' interfaces and resolves their concrete types through App. InitializeSchema then describes the
' table's columns to the base collection. Item, Add, AddNew, CreateNew and Remove wrap the base
' collection members and cast between IBusinessObject and ICustomerPhoneStructure. Fill narrows
' loading to a single country and field by resetting the inherited Filter before calling the base
' Fill.
Option Strict On
Option Explicit On
Option Infer On

Imports System
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CustomerInfo

<Serializable(), Bindable(True), Description("A collection of CustomerPhoneStructure objects."), ListBindable(True)> _
Public Class CustomerPhoneStructures
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructures


#Region " Infrastructure "
    Public Sub New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets up the identity data that InitializeSchema and PropertyDescriptors rely on.
    ''' _ListInterface must be assigned here before InitializeSchema reads its FullName.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' Keeps a name already supplied to the Name/ParentObject constructor and falls back to the
        ' class name only when Name is empty.
        If Me.Name.Length = 0 Then
            Me.Name = "CustomerPhoneStructures"
        End If
        CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        _ListInterface = GetType(ICustomerPhoneStructures)
        ' Stores the concrete types App maps to the list and item interfaces, not GetType(Me), so
        ' a type registered for an interface can stand in for these classes.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(ICustomerPhoneStructure)
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside the list instead of raising an error. With Items.Count
    ''' = 3, indexes 0 to 2 return items, while 3 or -1 return Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerPhoneStructure _
        Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructures.Item
        Get
            ' And does not short-circuit, so both bounds are always evaluated; the result is the
            ' same as with AndAlso because neither test has side effects.
            If (nIndex >= 0 And nIndex < Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerPhoneStructure)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads rows for one country and one field name, the two key columns declared in
    ''' InitializeSchema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CountryCode As String, ByVal FieldName As String)
        ' Clears earlier criteria first. Without it, filters from a previous Fill would add to
        ' these two and narrow the result further.
        Filter.Reset()
        Filter.Add("CountryCode", CountryCode)
        Filter.Add("FieldName", FieldName)
        Fill()
    End Sub


    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the item's position when the base appends it
    ''' at the end.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerPhoneStructure) As Integer _
        Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructures.Add

        MyBase.Add(CType(Item, IBusinessObject))
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As ICustomerPhoneStructure _
        Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructures.AddNew

        ' Goes through the BindingList(Of IBusinessObject) AddNew so that the standard new-item
        ' path runs and the object is added to this list. The result is then cast to the item
        ' interface.
        Return CType(DirectCast(Me, BindingList(Of IBusinessObject)).AddNew(), ICustomerPhoneStructure)

    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and flags it as new. Unlike AddNew, this method
    ''' contains no step that adds the object to the list.
    ''' </summary>
    Overloads Function CreateNew() As ICustomerPhoneStructure _
        Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructures.CreateNew
        Dim NewObj As IBusinessObject = MyBase.BaseCreateNew()
        NewObj.IsNewObjectFlag = True
        Return CType(NewObj, ICustomerPhoneStructure)

    End Function

    Public Sub Remove(ByVal Item As ICustomerPhoneStructure) _
        Implements CALNENIX.API.CustomerInfo.ICustomerPhoneStructures.Remove

        MyBase.Remove(CType(Item, IBusinessObject))

    End Sub

    ''' <summary>
    ''' Always throws in this class. Because it is Overridable, a derived type can supply a working
    ''' version, and the message sends callers to the base layer method.
    ''' </summary>
    Public Overridable Sub GetDefaultStructure(ByVal countryCode As String)
        Throw New System.NotImplementedException(" GetDefaultStructure is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Describes the 13 columns of CUS_PHONE_STRUCTURE, including their types, captions, limits and
    ''' key order, in one schema that is registered at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim sc As ISchema
        sc = New Schema
        ' The schema is named after the list interface's full name, so _ListInterface must already
        ' be set by InitializeClass.
        sc.Name = _ListInterface.FullName
        sc.ItemCaption = "Customer Phone Structure"
        sc.TableName = "CUS_PHONE_STRUCTURE"
        sc.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' ----------------------------------------------------------
        ' Property Definition:  CountryCode
        ' ----------------------------------------------------------
        Dim ValueProperty As New StringValuePropertyInfo
        With ValueProperty
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Country"
            .Description = "This value property displays the code of the customer's country."
            .IsValueType = True
            .IsRequired = True
            ' CountryCode (position 1) and FieldName (position 2) form the composite key. This is
            ' the same pair Fill(CountryCode, FieldName) filters on.
            .KeyPosition = 1
            .MaxLength = 5
            ' Country codes are stored upper case, so a value such as "us" is held as "US" under
            ' this rule.
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "COUNTRY_CODE"
        End With
        ' Every later string definition assigns ValueProperty a New instance before its With
        ' block. Reusing this object instead would change the definition already added here.
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  FieldName
        ' ----------------------------------------------------------
        ValueProperty = New StringValuePropertyInfo
        With ValueProperty
            .Name = "FieldName"
            .ColumnName = "FIELD_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Field Name"
            .Description = "This value property displays the field name."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "TABLE_VIEW_NAME"
        End With
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  Prefix
        ' ----------------------------------------------------------
        ValueProperty = New StringValuePropertyInfo
        With ValueProperty
            .Name = "Prefix"
            .ColumnName = "PREFIX"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Prefix"
            .Description = "This value property displays the customer prefix."
            .IsValueType = True
            .MaxLength = 5
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  Suffix
        ' ----------------------------------------------------------
        ValueProperty = New StringValuePropertyInfo
        With ValueProperty
            .Name = "Suffix"
            .ColumnName = "SUFFIX"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Suffix"
            .Description = "This value property displays the customer suffix."
            .IsValueType = True
            .MaxLength = 5
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  MaxLength
        ' ----------------------------------------------------------
        Dim intProp As New IntegerValuePropertyInfo
        With intProp
            .Name = "MaxLength"
            .ColumnName = "MAX_LENGTH"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Max Length"
            .Description = "This value property displays the maximum length."
            .IsValueType = True
            .IsRequired = True
            ' MaxLength defaults to 0 and may range from -999 to 999. MinLength further down has
            ' the same range but sets no DefaultValue.
            .DefaultValue = 0
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        sc.Add(intProp)

        ' ----------------------------------------------------------
        ' Property Definition:  Format
        ' ----------------------------------------------------------
        ValueProperty = New StringValuePropertyInfo
        With ValueProperty
            .Name = "Format"
            .ColumnName = "FORMAT"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Format"
            .Description = "This value property displays the format."
            .IsValueType = True
            .MaxLength = 30
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  AvailableFlag
        ' ----------------------------------------------------------
        Dim boolVP As New BooleanValuePropertyInfo
        With boolVP
            .Name = "AvailableFlag"
            .ColumnName = "AVAILABLE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Available"
            .Description = "This value property allows setting the Available flag."
            .IsValueType = True
            ' AvailableFlag is optional and starts as False.
            .DefaultValue = False
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        sc.Add(boolVP)

        ' ----------------------------------------------------------
        ' Property Definition:  AddedBy
        ' ----------------------------------------------------------
        ValueProperty = New StringValuePropertyInfo
        With ValueProperty
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person that added the record."
            .IsValueType = True
            ' AddedBy is required, but the matching ChangedBy further down is not, so a record can
            ' exist before it has ever been modified.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  AddedOn
        ' ----------------------------------------------------------
        Dim dateVP As New DateValuePropertyInfo
        With dateVP
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        sc.Add(dateVP)

        ' ----------------------------------------------------------
        ' Property Definition:  ChangedBy
        ' ----------------------------------------------------------
        ValueProperty = New StringValuePropertyInfo
        With ValueProperty
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.UpperCase
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        sc.Add(ValueProperty)

        ' ----------------------------------------------------------
        ' Property Definition:  ChangedOn
        ' ----------------------------------------------------------
        dateVP = New DateValuePropertyInfo
        With dateVP
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        sc.Add(dateVP)

        ' ----------------------------------------------------------
        ' Property Definition:  ConcurrencyId
        ' ----------------------------------------------------------
        Dim longVP As New LongValuePropertyInfo
        With longVP
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            ' Twelve nines go past Integer's range, which is why ConcurrencyId uses a Long
            ' property definition.
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        sc.Add(longVP)

        ' ----------------------------------------------------------
        ' Property Definition:  MinLength
        ' ----------------------------------------------------------
        intProp = New IntegerValuePropertyInfo
        With intProp
            .Name = "MinLength"
            .ColumnName = "MIN_LENGTH"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Min Length"
            .Description = "This value property displays the minimum length."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "numeric"
        End With
        sc.Add(intProp)

        ' The schema is registered only after all 13 definitions are in it, so the base collection
        ' never sees a partly built schema.
        Schemas.Add(sc)

    End Sub
#End Region

#Region " Property Descriptors "


    ''' <summary>
    ''' Finds descriptors through the item type at run time, because the concrete item class comes
    ''' from App rather than being named here.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type = App.GetApiTypeForInterface(GetType(ICustomerPhoneStructure))
        ' FlattenHierarchy lets the lookup also find a public shared PropertyDescriptors declared
        ' on a base class of the resolved item type.
        Dim mi As MethodInfo = t.GetMethod("PropertyDescriptors", BindingFlags.Public Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)
        If mi Is Nothing Then
            ' Falls back to the plain TypeDescriptor view of all the type's properties when the
            ' item type has no such function, so that path gives no custom filtering or ordering.
            Return TypeDescriptor.GetProperties(t)
        Else
            ' The target method is Shared and takes no arguments, so both the instance and the
            ' argument list are Nothing.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If

    End Function
#End Region

End Class

End Namespace
