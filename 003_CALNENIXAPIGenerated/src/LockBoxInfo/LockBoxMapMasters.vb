' Defines a bindable, serializable collection of lockbox map master records stored in table
' LCK_MAP_MASTER, built on a shared business-object collection base. InitializeClass fixes the
' collection name and resolves the concrete list and item types from their interfaces.
' InitializeSchema then describes each column, the two-part key of MapId and RecordTypeCode, and
' the child lists linked through those keys. It reads _ListInterface, so InitializeClass must have
' run before it. Fill loads rows by both key parts, and the typed members cast items to and from
' the base IBusinessObject so callers work only with ILockBoxMapMaster.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo

Namespace LockBoxInfo
''' <summary>
''' A collection of LockBoxMapMaster objects.
''' </summary>
<Serializable(), _
 System.ComponentModel.Bindable(True), _
 System.ComponentModel.Description("A collection of LockBoxMapMaster objects."), _
 System.ComponentModel.ListBindable(True)> _
Public Class LockBoxMapMasters : Inherits BusinessObjectCollection : Implements ILockBoxMapMasters

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Gives the collection a name and a parent object; because InitializeClass only fills Name when
  ''' it is empty, a name passed here is kept instead of the default.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor that goes with the Serializable attribute; the runtime calls it by
  ''' this signature, so the parameter list must stay as it is.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

  Protected Overrides Sub InitializeClass()
    ' Sets the default name only when none was given, so a name from a constructor is not
    ' overwritten.
    If Me.Name.Length = 0 Then Me.Name = "LockBoxMapMasters"
    MyBase.CALNENIXNamespace = Enumerations.NamespaceEnum.LockBoxInfo
    MyBase._ListInterface = GetType(ILockBoxMapMasters)
    ' _ListInterface has to be set on the previous line, because this lookup reads it to find the
    ' concrete list type; the item type below is resolved the same way.
    MyBase._ListType = App.GetAPITypeForInterface(_ListInterface)
    MyBase._ItemInterface = GetType(ILockBoxMapMaster)
    MyBase._ItemType = App.GetAPITypeForInterface(_ItemInterface)
  End Sub

    '''<summary>
    ''' Returns the indexed member of the collection
    '''</summary>
  Default Public ReadOnly Property Item(ByVal nIndex As Integer) As ILockBoxMapMaster Implements ILockBoxMapMasters.Item
    Get
      ' valid index ?
      If nIndex >= 0 And nIndex < Items.Count Then 'yes
        'return to property get
        Return CType(MyBase.Item(nIndex), ILockBoxMapMaster)
      End If
      ' An out-of-range index returns Nothing instead of throwing. For example, with 3 items,
      ' index 3 or -1 gives Nothing and index 2 gives the last item. Callers must check for
      ' Nothing.
      Return Nothing 'no, so return nothing.
    End Get
  End Property

    '''<summary>
    ''' Fills the collection, based on the provided parameters
    '''</summary>
    '''<param name="MapId">Map Id</param>
    '''<param name="RecordTypeCode">Record Type Code</param>
    Public Overridable Overloads Sub Fill( _
      ByVal MapId As String, _
      ByVal RecordTypeCode As String _
    ) Implements ILockBoxMapMasters.Fill

    ' Resetting first keeps criteria left from an earlier call from joining these two, so the
    ' parameterless Fill sees only the two key parts.
    Me.Filter.Reset()
    Me.Filter.Add("MapId", MapId)
    Me.Filter.Add("RecordTypeCode", RecordTypeCode)
    ' The parameterless Fill from the base class does the actual load, using the filter built
    ' above.
    Fill()
  End Sub

    ''' <summary>
    ''' Adds an item to the collection and returns its index.
    ''' </summary>
    Public Overloads Function [Add](ByVal Item As ILockBoxMapMaster) As Integer Implements ILockBoxMapMasters.Add
    MyBase.Add(CType(Item, IBusinessObject))
    ' The index is worked out as Count - 1, which relies on the base Add putting the item at the
    ' end. With 2 items before the call, Count becomes 3 and the method returns 2.
    Return Me.Count - 1
  End Function

  Public Overloads Function AddNew() As ILockBoxMapMaster Implements ILockBoxMapMasters.AddNew
    ' Delegates to the base AddNew and only narrows the result to the item interface.
    Return CType(MyBase.AddNew(), ILockBoxMapMaster)
  End Function

  Public Overloads Function CreateNew() As ILockBoxMapMaster Implements ILockBoxMapMasters.CreateNew
    Dim obj As IBusinessObject = MyBase.BaseCreateNew
    ' Unlike AddNew, this method marks the new object as new itself before handing it back.
    obj.IsNewObjectFlag = True
    Return CType(obj, ILockBoxMapMaster)
  End Function

  Public Overloads Sub Remove(ByVal Item As ILockBoxMapMaster) Implements ILockBoxMapMasters.Remove
    ' The item is cast to IBusinessObject, so the base class finds and removes it by that
    ' reference.
    MyBase.Remove(CType(Item, IBusinessObject))
  End Sub



  ''' <summary>
  ''' Initializes the schema objects for this collection.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    ' Named after the list interface's full name, taken from _ListInterface as set in
    ' InitializeClass.
    Dim Schema As ISchema = New Schema
    Schema.Name = MyBase._ListInterface.FullName
    Schema.ItemCaption = "LockBox Map Master"
    Schema.TableName = "LCK_MAP_MASTER"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
    Dim oVal As StringValuePropertyInfo
    Dim oDateVal As DateValuePropertyInfo
    Dim oListProp As ListPropertyInfo
    Dim oIVal As IntegerValuePropertyInfo
    Dim oLongVal As LongValuePropertyInfo
    Dim oBoolVal As BooleanValuePropertyInfo
    Dim oCodeVal As CodePropertyInfo

    '******************Primary Key***********
    oVal = New StringValuePropertyInfo
    With oVal
      .Name = "MapId"
      .ColumnName = "MAP_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Map ID"
      .Description = "Map Name"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' KeyPosition 1 makes MapId the first part of the composite key; RecordTypeCode further down
      ' is part 2. Both are required and read-only on update, so a saved row's key cannot be
      ' changed.
      .KeyPosition = 1
      .MaxLength = 12
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "varchar"
    End With
    Schema.Add(oVal)

    oVal = New StringValuePropertyInfo
    With oVal
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Organization"
      .Description = "Organization"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .MaxLength = 8
      ' Uppercase capitalization and MaxLength 8 apply to both organization columns.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "ORG"
    End With
    Schema.Add(oVal)


    oVal = New StringValuePropertyInfo
    With oVal
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Org Unit"
      .Description = "Org Unit"
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .MaxLength = 8
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "ORG"
    End With
    Schema.Add(oVal)

    oVal = New StringValuePropertyInfo
    With oVal
      .Name = "Identifier"
      .ColumnName = "IDENTIFIER"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Identifier"
      .Description = "Identifier"
      .IsValueType = True
      .MaxLength = 5
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "varchar"
    End With
    Schema.Add(oVal)


    oIVal = New IntegerValuePropertyInfo
    With oIVal
      .Name = "StartPosition"
      .ColumnName = "START_POSITION"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Start Position"
      .Description = "Start Position"
      .IsValueType = True
      ' Start and end positions each accept values from -9999 to 9999.
      .MinValue = -9999
      .MaxValue = 9999
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "FIELD_POSITION"
    End With
    Schema.Add(oIVal)

    oIVal = New IntegerValuePropertyInfo
    With oIVal
      .Name = "EndPosition"
      .ColumnName = "END_POSITION"
      .Type = GetType(System.Int32)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "End Position"
      .Description = "End Position"
      .IsValueType = True
      .MinValue = -9999
      .MaxValue = 9999
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "FIELD_POSITION"
    End With
    Schema.Add(oIVal)

    oBoolVal = New BooleanValuePropertyInfo
    With oBoolVal
      .Name = "ValidFlag"
      .ColumnName = "VALID_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Valid"
      .Description = "Valid"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "YES_NO"
    End With
    Schema.Add(oBoolVal)

    oBoolVal = New BooleanValuePropertyInfo
    With oBoolVal
      .Name = "ComplexFileFlag"
      .ColumnName = "COMPLEX_FILE_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Complex File"
      .Description = "Complex File"
      .IsValueType = True
      ' Read-only on update like the key fields, and it is the only property in this schema marked
      ' available for advanced search.
      .IsReadOnly.OnUpdate = True
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "YES_NO"
      .IsAvailableforAdvancedSearch = True
    End With
    Schema.Add(oBoolVal)


    oVal = New StringValuePropertyInfo
    With oVal
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added by"
      .Description = "Added by"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "USER_ID"
    End With
    Schema.Add(oVal)

    oDateVal = New DateValuePropertyInfo
    With oDateVal
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added on"
      .Description = "Added on"
      .IsValueType = True
      ' AddedOn is required while ChangedOn further down is not, so a row can have an add date but
      ' no change date.
      .IsRequired = True
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "datetime"
    End With
    Schema.Add(oDateVal)

    oVal = New StringValuePropertyInfo
    With oVal
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(System.String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified by"
      .Description = "Modified by"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "USER_ID"
    End With
    Schema.Add(oVal)

    oDateVal = New DateValuePropertyInfo
    With oDateVal
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(System.DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Modified on"
      .Description = "Modified on"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "datetime"
    End With
    Schema.Add(oDateVal)

    oLongVal = New LongValuePropertyInfo
    With oLongVal
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(System.Int64)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency ID"
      .Description = "Concurrency ID"
      .IsValueType = True
      .DefaultValue = 0
      ' The range of plus or minus 999999999999 is larger than Int32 allows, which is why this
      ' property uses Int64 and a LongValuePropertyInfo.
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      .TypeRef = "CONCURRENCY_ID"
    End With
    Schema.Add(oLongVal)

    '******************Primary Key***********
    oCodeVal = New CodePropertyInfo
    ' Unlike MapId, the record type is an AppCode code property, not a plain string, yet Fill
    ' passes it into the filter as a string.
    With oCodeVal
      .Name = "RecordTypeCode"
      .ColumnName = "RECORD_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Record Type"
      .Description = "Record Type"
      .KeyPosition = 2
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
      ' The Subsystem and Type parameters, LCK and RECORD_TYPE, are attached to this code
      ' property; neither is flagged True in the third argument.
      .Parameters.Add(New CodeParameter("Subsystem", "LCK", False))
      .Parameters.Add(New CodeParameter("Type", "RECORD_TYPE", False))
    End With
    Schema.Add(oCodeVal)

    '********Associations
    oListProp = New ListPropertyInfo
    With oListProp
      .Name = "Details"
      .Type = GetType(ILockBoxMapDetails)
      .PropertyType = Enumerations.PropertyTypeEnum.List
      .Caption = ""
      .Description = ""
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(ILockBoxMapDetails)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Details rows are joined on both key parts, and both pairs use
      ' ValuePropogationFlags.Always.
      .Relationship.Add(New RelationshipPair("MapId", "MapId", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.Add(New RelationshipPair("RecordTypeCode", "RecordTypeCode", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany

      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
    End With
    Schema.Add(oListProp)

    oListProp = New ListPropertyInfo
    With oListProp
      .Name = "ReceiptTypes"
      .Type = GetType(ILockBoxMapReceiptTypes)
      .PropertyType = Enumerations.PropertyTypeEnum.List
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(ILockBoxMapReceiptTypes)
      .Relationship.MinOccurs = 0
      ' MaxOccurs 0 here, as for Details, while LckMapInfo below uses 1 with a one-to-one
      ' relationship.
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("MapId", "MapId", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.Add(New RelationshipPair("RecordTypeCode", "RecordTypeCode", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
    End With
    Schema.Add(oListProp)

    oListProp = New ListPropertyInfo
    With oListProp
      .Name = "LckMapInfo"
      .Type = GetType(ILockBoxMap)
      .PropertyType = Enumerations.PropertyTypeEnum.List
      .Caption = "Lck Map Info"
      .Description = "Lck Map Information"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(ILockBoxMaps)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      ' Unlike the other lists, this one joins on MapId alone, and its target collection is
      ' ILockBoxMaps while its Type is the single-item ILockBoxMap.
      .Relationship.Add(New RelationshipPair("MapId", "MapId", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
    End With
    Schema.Add(oListProp)

    oListProp = New ListPropertyInfo
    With oListProp
      .Name = "LckMapReceiptTypes"
      .Type = GetType(ILockBoxMapReceiptTypes)
      .PropertyType = Enumerations.PropertyTypeEnum.List
      .Caption = "Lck Map Receipt Types"
      .Description = ""
      .IsValueType = False
      ' Has the same target and the same two join pairs as ReceiptTypes, just under a different
      ' name and caption, so both names describe one relationship.
      .Relationship.TargetCollectionInterface = GetType(ILockBoxMapReceiptTypes)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New RelationshipPair("MapId", "MapId", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.Add(New RelationshipPair("RecordTypeCode", "RecordTypeCode", True, Enumerations.ValuePropogationFlags.Always))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToMany
      .AccessModifier = Enumerations.AccessModifiers.ReadWrite
    End With
    Schema.Add(oListProp)

    ' The schema is registered only after every property and relationship has been added to it.
    Schemas.Add(Schema)
  End Sub

  '''<summary>
  ''' Retrieves a list of PropertyDescriptors that represents the properties of this object.
  '''</summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
   ' The concrete item type is found at run time, so descriptors come from whichever class is
   ' registered for ILockBoxMapMaster.
   Dim realSharedType As Type = App.GetAPITypeForInterface(GetType(ILockBoxMapMaster))
   ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class of the
   ' item type be found as well.
   Dim realSharedMethod As Reflection.MethodInfo = _
      realSharedType.GetMethod( _
         "PropertyDescriptors", _
         Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or _
         Reflection.BindingFlags.FlattenHierarchy)

   If realSharedMethod Is Nothing Then
      ' If the item type has no such method, the standard TypeDescriptor properties of that type
      ' are returned.
      Return System.ComponentModel.TypeDescriptor.GetProperties(realSharedType)
   Else
      ' The method is shared and called with no arguments, so Nothing is passed for both the
      ' target and the argument list.
      Return CType( _
                realSharedMethod.Invoke(Nothing, Nothing), _
                System.ComponentModel.PropertyDescriptorCollection)
   End If
  End Function

End Class
End Namespace
