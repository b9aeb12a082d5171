' Holds a typed list of customer address detail structure business objects on top of
' BusinessObjectCollection, converting between ICustomerAddressDetailStructure and IBusinessObject
' in each wrapper. InitializeClass records the list and item interfaces and resolves their
' concrete types through Global.App. InitializeSchema describes the CUS_ADDRESS_DETAIL_STRUCTURE
' table: each property name with its column, its limits and its key position. The typed Fill
' narrows the load to one RecordType and FieldName pair, which are the two key columns, and then
' runs the base parameterless Fill. The shared PropertyDescriptors gives binding metadata for the
' item type without needing an instance.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace CustomerInfo

  ''' <summary>
  ''' A collection of CustomerAddressDetailStructure objects.
  ''' </summary>
  <Serializable()>
  <System.ComponentModel.Description("A collection of CustomerAddressDetailStructure objects.")>
  <System.ComponentModel.ListBindable(True)>
  <System.ComponentModel.Bindable(True)>
  Public Class CustomerAddressDetailStructures
    Inherits BusinessObjectCollection
    Implements ICustomerAddressDetailStructures

#Region " Class Definition "

    ''' <summary>
    ''' Default class constructor
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Class constructor with the OrgID and OrgUnitID identifiers defined 
    ''' as parameters
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Passes the organisation identifiers to the base collection unchanged; this class keeps no
      ' copy of them.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Class constructor with the Collection Name and a Parent Object defined 
    ''' as parameters
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' Passes the collection name and owning object to the base; InitializeClass keeps any name
      ' set this way and only fills in a default when the name is empty.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Class constructor used for deserialization
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Needed with the Serializable attribute so the runtime can rebuild the collection; all
      ' restored state comes from the base constructor.
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Returns Nothing for an out-of-range index instead of throwing: with three items, indexes 0
    ''' to 2 return items, while -1 or 3 return Nothing.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerAddressDetailStructure _
                                   Implements ICustomerAddressDetailStructures.Item
      Get
        ' VB's And evaluates both comparisons, unlike AndAlso; that is harmless here because
        ' neither side has an effect.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' DirectCast throws InvalidCastException if the stored object does not implement
          ' ICustomerAddressDetailStructure.
          Return DirectCast(MyBase.Item(nIndex), ICustomerAddressDetailStructure)
        Else
          Return Nothing
        End If
      End Get
    End Property



#End Region

#Region " Methods "

    ''' <summary>
    ''' Loads only the rows whose key columns match, for example RecordType "A" with one field name,
    ''' by rebuilding the filter before the general load.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal RecordType As String, ByVal FieldName As String) _
                                     Implements ICustomerAddressDetailStructures.Fill
      ' Clears earlier criteria first, so a previous Fill's values cannot further narrow this
      ' load.
      Filter.Reset()
      Filter.Add("RecordType", RecordType)
      Filter.Add("FieldName", FieldName)
      ' Calls the parameterless Fill of the base, which must run after both filter entries are in
      ' place to see them.
      Fill()
    End Sub

    ''' <summary>
    ''' Returns the index of the new item as Count minus one after the add, which relies on the base
    ''' Add appending at the end: with two items, adding one makes Count 3 and returns 2.
    ''' </summary>
    Public Function Add(ByVal Item As ICustomerAddressDetailStructure) As Integer _
                    Implements ICustomerAddressDetailStructures.Add

      ' The cast throws if the object does not implement IBusinessObject; a Nothing argument
      ' passes through the cast as Nothing.
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Add = Me.Count - 1

    End Function

    ''' <summary>
    ''' Lets the base create and add the item, then casts it to the typed interface; the cast throws
    ''' if the base returns a different type.
    ''' </summary>
    Public Overloads Function AddNew() As ICustomerAddressDetailStructure _
                      Implements ICustomerAddressDetailStructures.AddNew

      Return DirectCast(MyBase.AddNew(), ICustomerAddressDetailStructure)

    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and marks it new; this method itself does not call Add,
    ''' so it differs from AddNew on that point.
    ''' </summary>
    Public Function CreateNew() As ICustomerAddressDetailStructure _
                    Implements ICustomerAddressDetailStructures.CreateNew
      Dim bo As IBusinessObject

      bo = MyBase.BaseCreateNew
      ' The new-object flag is set here, on the object BaseCreateNew returned, before it is handed
      ' to the caller.
      bo.IsNewObjectFlag = True
      CreateNew = DirectCast(bo, ICustomerAddressDetailStructure)

    End Function

    ''' <summary>
    ''' Converts to IBusinessObject so the base Remove works on the same object reference that Add
    ''' stored.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICustomerAddressDetailStructure) _
                            Implements ICustomerAddressDetailStructures.Remove

      MyBase.Remove(DirectCast(Item, IBusinessObject))

    End Sub

    ''' <summary>
    ''' Sets the identity of the collection: a default name, the API namespace, and the interface
    ''' and concrete types for the list and its items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Only fills the name when none was given, so a name passed to the constructor is kept.
      If Me.Name.Length = 0 Then Me.Name = "CustomerAddressDetailStructures"
      Me.CALNENIXNamespace = NamespaceEnum.CustomerInfo
      _ListInterface = GetType(ICustomerAddressDetailStructures)
      ' The concrete class is looked up from the interface at run time, not fixed in this file;
      ' the item type on the next lines is resolved the same way.
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(ICustomerAddressDetailStructure)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' Builds one schema with sixteen properties, all with Read access, and registers it;
    ''' RecordType and FieldName are the composite key.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema
      Dim prop As IPropertyInfo

      schema = New Schema
      ' The schema is named after the full name of the list interface.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Customer Address Detail Structure"
      schema.TableName = "CUS_ADDRESS_DETAIL_STRUCTURE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.TABLE

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "RecordType"
        .ColumnName = "RECORD_TYPE"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Record Type"
        .Description = "This value property displays the record type."
        .IsValueType = True
        .IsRequired = True
        ' RecordType is the first key column and holds one character, as MaxLength 1 and the char
        ' TypeRef show.
        .KeyPosition = 1
        .MaxLength = 1
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "char"
        .IsAvailableForAdvancedSearch = True
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "FieldName"
        .ColumnName = "FIELD_NAME"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Field Name"
        .Description = "This value property displays the field name."
        .IsValueType = True
        .IsRequired = True
        ' FieldName is the second key column; together with RecordType it matches the two filter
        ' entries that the typed Fill sets.
        .KeyPosition = 2
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "Caption"
        .ColumnName = "CAPTION"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Caption"
        .Description = "This value property displays the caption."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 30
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(prop)

      prop = New IntegerValuePropertyInfo()
      With DirectCast(prop, IntegerValuePropertyInfo)
        .Name = "LineNumber"
        .ColumnName = "LINE_NO"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Line"
        .Description = "This value property displays the line number."
        .IsValueType = True
        .DefaultValue = 0
        ' LineNumber is bounded from -99 to 99 with a default of 0; Position below uses the same
        ' bounds.
        .MinValue = -99
        .MaxValue = 99
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "numeric"
      End With
      schema.Add(prop)

      prop = New IntegerValuePropertyInfo()
      With DirectCast(prop, IntegerValuePropertyInfo)
        .Name = "Position"
        .ColumnName = "POSITION"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Position"
        .Description = "This value property displays the position."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = -99
        .MaxValue = 99
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "numeric"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "Delimiter"
        .ColumnName = "DELIMITER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Delimiter"
        .Description = "This value property displays the delimiter value."
        .IsValueType = True
        ' Delimiter allows up to three characters and, unlike the key columns, is not marked
        ' required.
        .MaxLength = 3
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "Prefix"
        .ColumnName = "PREFIX"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Prefix"
        .Description = "This value property displays the prefix."
        .IsValueType = True
        .MaxLength = 15
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "varchar"
      End With
      schema.Add(prop)

      ' The three YES_NO flags map to Boolean properties; ScreenFlag and RequiredFlag set a
      ' default of False, while LabelFlag sets no DefaultValue.
      prop = New BooleanValuePropertyInfo()
      With DirectCast(prop, BooleanValuePropertyInfo)
        .Name = "ScreenFlag"
        .ColumnName = "SCREEN_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Screen"
        .Description = "This value property allows setting the Screen flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      schema.Add(prop)

      prop = New BooleanValuePropertyInfo()
      With DirectCast(prop, BooleanValuePropertyInfo)
        .Name = "LabelFlag"
        .ColumnName = "LABEL_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Label"
        .Description = "This value property displays the Label flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      schema.Add(prop)

      prop = New BooleanValuePropertyInfo()
      With DirectCast(prop, BooleanValuePropertyInfo)
        .Name = "RequiredFlag"
        .ColumnName = "REQUIRED_FLAG"
        .Type = GetType(System.Boolean)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Required"
        .Description = "This value property allows setting the Required flag."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "YES_NO"
      End With
      schema.Add(prop)

      prop = New IntegerValuePropertyInfo()
      With DirectCast(prop, IntegerValuePropertyInfo)
        .Name = "MaxLength"
        .ColumnName = "MAX_LENGTH"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Max Length"
        .Description = "This value property displays the maximum length."
        .IsValueType = True
        .DefaultValue = 0
        ' MaxLength is a data column of the row, with bounds of -999 to 999; it is separate from
        ' the MaxLength limits set on the string properties.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "numeric"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' AddedBy is required, holds up to 20 characters and uses the ToUpper capitalization rule;
        ' ChangedBy below has the same length and rule but is not required.
        .Capitalization = CapitalizationRuleEnum.ToUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      schema.Add(prop)

      prop = New DateValuePropertyInfo()
      With DirectCast(prop, DateValuePropertyInfo)
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(prop)

      prop = New StringValuePropertyInfo()
      With DirectCast(prop, StringValuePropertyInfo)
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.ToUpper
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "USER_ID"
      End With
      schema.Add(prop)

      prop = New DateValuePropertyInfo()
      With DirectCast(prop, DateValuePropertyInfo)
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "datetime"
      End With
      schema.Add(prop)

      ' ConcurrencyId is a 64-bit value from 0 to 999999999999; that twelve-digit upper bound is
      ' too large for Int32, so the property uses Int64.
      prop = New LongValuePropertyInfo
      With DirectCast(prop, LongValuePropertyInfo)
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Read
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(prop)

      ' Registers the finished schema with the collection; any property added after this line
      ' would not be part of it.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' The shared PropertyDescriptors method provides access to the corresponding instance method of the associated object type.
    ''' It can be invoked without having an object reference.  Its purpose is to provide instance level PropertyDescriptors for
    ''' the entire collection.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Resolves the concrete item type, then uses that type's own public static
      ' PropertyDescriptors if it has one, or otherwise the type's public properties.
      Dim obj As Type
      Dim xMethod As System.Reflection.MethodInfo

      obj = [Global].App.GetAPITypeForInterface(GetType(ICustomerAddressDetailStructure))

      ' FlattenHierarchy lets the lookup find a public static method declared on a base class of
      ' the item type; GetMethod throws AmbiguousMatchException if several overloads share this
      ' name.
      xMethod = obj.GetMethod("PropertyDescriptors", _
                              Reflection.BindingFlags.FlattenHierarchy Or _
                              Reflection.BindingFlags.Public Or _
                              Reflection.BindingFlags.Static)

      If xMethod Is Nothing Then

        ' Falls back to TypeDescriptor.GetProperties on the item type, so binding still gets
        ' descriptors when no such method exists.
        Return System.ComponentModel.TypeDescriptor.GetProperties(obj)

      Else

        ' Invokes the static method with no target and no arguments; the cast throws if it returns
        ' anything other than a PropertyDescriptorCollection.
        Return DirectCast(xMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

      End If

    End Function

#End Region

  End Class


End Namespace
