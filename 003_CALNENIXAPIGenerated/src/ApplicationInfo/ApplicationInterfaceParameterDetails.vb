' Holds a typed list of application interface parameter detail records on top of
' BusinessObjectCollection, mapped to the table APP_INTERFACE_PARAMETER_DTL. InitializeClass
' resolves the concrete list and item types from their interfaces through
' [Global].App.GetAPITypeForInterface. InitializeSchema then builds the column map, using the
' _ListInterface value that InitializeClass set, so it depends on InitializeClass having run
' first. The six-argument Fill loads rows by rewriting the shared Filter and then calling the base
' Fill. The Item, Add, AddNew, CreateNew and Remove members pass through to the base collection
' and cast to IApplicationInterfaceParameterDetail, so callers get typed access without casting
' themselves.
Option Strict Off
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

 <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), _
  System.ComponentModel.Description("A collection of Application Interface Parameter Detail objects")> _
 Public Class ApplicationInterfaceParameterDetails
  Inherits BusinessObjectCollection
  Implements IApplicationInterfaceParameterDetails

' Class Constructors ------------------------------------------------------------
' Each class should have (over time) all four of the following constructors,
' each calling the appropriate Superclass constructor.

#Region " New "
  ''' <summary>
  ''' Default constructor; all setup is left to the base constructor.
  ''' </summary>
  Public Sub New()

    MyBase.New()

  End Sub
#End Region

#Region " New(OrgId, OrgUnitId)"
  ''' <summary>
  ''' Scopes the collection to one organization and org unit by passing both ids to the base
  ''' constructor unchanged.
  ''' </summary>
  Public Sub New(OrgId As String, OrgUnitId As String)

    MyBase.New(OrgId, OrgUnitId)

  End Sub
#End Region

#Region " New(InstanceName,ParentObject)"
  ''' <summary>
  ''' Builds a named instance attached to a parent business object; the name given here survives
  ''' InitializeClass, which only fills in a default when Name is empty.
  ''' </summary>
  Public Sub New(Name As String, ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub
#End Region

#Region " New(SerializationInfo, StreamingContext) "
  ''' <summary>
  ''' Lets the serialization infrastructure rebuild the collection, since the class is marked
  ''' Serializable; all state is restored by the base constructor.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region " InitializeClass "
  Protected Overrides Sub InitializeClass()

    ' Keeps any name already assigned and only supplies the class name when Name is empty. Name
    ' must not be Nothing at this point, because reading .Length on Nothing throws.
    If Name.Length = 0 Then _
      Name = "ApplicationInterfaceParameterDetails"

    ' Tags the collection with the ApplicationInfo namespace value of the shared enumeration.
    CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo

    ' Stores the list interface, whose FullName InitializeSchema later uses as the schema name.
    _ListInterface = GetType(IApplicationInterfaceParameterDetails)
    ' The concrete list type comes from the application's interface-to-type lookup rather than
    ' being hard-coded, so the class behind the interface is decided at run time.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)

    ' The item interface is resolved the same way, and PropertyDescriptors repeats this lookup for
    ' the same interface.
    _ItemInterface =  GetType(IApplicationInterfaceParameterDetail)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

  End Sub
#End Region

#Region " Public Default Property Item(Index as Integer) As IApplicationInterfaceParameterDetail"
  ''' <summary>
  ''' Returns the Application Interface Parameter Detail object at the specified zero-based index.
  ''' </summary>
  Default Public ReadOnly Property Item(nIndex as Integer) As IApplicationInterfaceParameterDetail _
    Implements IApplicationInterfaceParameterDetails.Item
    Get
       ' Out-of-range indexes return Nothing instead of throwing. For example, with Items.Count =
       ' 3, index 2 returns the third item, while 3 or -1 return Nothing. Callers must therefore
       ' check for Nothing.
       If (nIndex >= 0) And (nIndex < Items.Count) Then _
      Return CType(MyBase.Item(nIndex), IApplicationInterfaceParameterDetail)
       Return Nothing
    End Get
  End Property
#End Region

#Region " Fill() "
  ''' <summary>
  ''' Loads the records matching one full key. Each argument becomes one filter entry, and together
  ''' the six entries cover all six key positions declared in InitializeSchema.
  ''' </summary>
  Public Overridable Overloads Sub Fill(OrganizationId as String, OrganizationUnitId as String, _
                                      InterfaceName as String, RecordType as String, InterfaceExt as String, _
                                      ParameterName as String)

    ' Clears criteria left over from an earlier Fill, so the six conditions below replace earlier
    ' ones rather than adding to them.
    Filter.Reset()
    ' Filter keys are property names as declared in the schema, not column names. For example,
    ' InterfaceName here maps to the INTERFACE column.
    Filter.Add("OrganizationId", OrganizationId)
    Filter.Add("OrganizationUnitId", OrganizationUnitId)
    Filter.Add("ParameterName", ParameterName)
    Filter.Add("InterfaceName", InterfaceName)
    Filter.Add("InterfaceExt", InterfaceExt)
    Filter.Add("RecordType", RecordType)

    ' The parameterless base Fill runs the query using the Filter just built.
    Fill()

  End Sub
#End Region

#Region " Public Add(nItem) As Integer"
  ''' <summary>
  ''' Adds a <see cref="IApplicationInterfaceParameterDetail"/> object to the collection.
  ''' </summary>
  ''' <param name="Item">The object to add to the collection.</param>
  ''' <returns>A zero-based index of the added object.</returns>
  Public Overloads Function Add(Item As IApplicationInterfaceParameterDetail) As Integer _
    Implements IApplicationInterfaceParameterDetails.Add
    ' Hands the item to the base collection without checking its concrete type beyond the
    ' interface in the signature.
    MyBase.Add(Item)
    ' The index is derived from the count after the add. For example, adding to a collection of 4
    ' gives Count 5 and returns 4. This holds only while the base Add appends at the end.
    Return Me.Count - 1
  End Function
#End Region

#Region " Public Function AddNew() As IApplicationInterfaceParameterDetail"
  ''' <summary>
  ''' Adds a new Application Interface Parameter Detail object to the collection. 
  ''' </summary>
  ''' <remarks>Event <see cref="ListChanged"/> is raised.</remarks>
  ''' <returns>The new object.</returns>
  Public Overloads Function AddNew() As IApplicationInterfaceParameterDetail _
    Implements IApplicationInterfaceParameterDetails.AddNew
    ' The base AddNew builds the item; this overload only narrows the returned type to the item
    ' interface.
    Return CType(MyBase.AddNew(), IApplicationInterfaceParameterDetail)
  End Function
#End Region

#Region " CreateNew"
  ''' <summary>
  ''' Create a new Application Interface Parameter Detail object and assigns parent properties. 
  ''' </summary>
  ''' <returns><see cref="IApplicationInterfaceParameterDetail"/></returns>
  Public Overloads Function CreateNew() As IApplicationInterfaceParameterDetail _
    Implements IApplicationInterfaceParameterDetails.CreateNew

    ' BaseCreateNew supplies the object, including the parent properties described in the summary.
    Dim NewObject As IBusinessObject = MyBase.BaseCreateNew
    ' Marks the object as new, so the rest of the API treats it as a record that does not yet
    ' exist in the table.
    NewObject.IsNewObjectFlag = True

    Return CType(NewObject, IApplicationInterfaceParameterDetail)

  End Function
#End Region

#Region " Public Sub Remove(Item as IApplication)"
  ''' <summary>
  ''' Removes a <see cref="IApplicationInterfaceParameterDetail"/> object from the collection.
  ''' </summary>
  ''' <param name="Item">The object to remove.</param>
  Public Overloads Sub Remove(Item As IApplicationInterfaceParameterDetail) _
    Implements IApplicationInterfaceParameterDetails.Remove

    ' Passes straight to the base Remove; no lookup or type check is done here.
    MyBase.Remove(Item)

  End Sub
#End Region

#Region " InitializeSchema() As ISchema "
''' <summary>
''' Initializes the schema.
''' </summary>
  Protected Overrides Sub InitializeSchema()

    ' Builds one schema describing every property, its column and its validation rules, and
    ' registers it at the end of the method.
    Dim Schema As ISchema = New Schema()

    ' Reads _ListInterface, which is only set in InitializeClass; if InitializeClass has not run,
    ' this line throws.
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Application Interface Parameter Detail"
    Schema.TableName = "APP_INTERFACE_PARAMETER_DTL"
    ' The target is declared as a table.
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

' Property Declarations -------------------------------------------------------------------------

    Dim ThisPropertyInfo As StringValuePropertyInfo

    ' The key spans six properties: OrganizationId (1), OrganizationUnitId (2), InterfaceName (3),
    ' RecordType (4), InterfaceExt (5) and ParameterName (6). They are declared here out of key
    ' order, so KeyPosition, not declaration order, gives the key sequence.
    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "OrganizationId"
      .ColumnName = "ORG_ID"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Organization Id"
      .Description = "This value property displays the organization ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      .MaxLength = 8
      ' Upper capitalization and the 8-character limit apply to both organization columns, which
      ' also share the ORG type reference.
      .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "ORG"
    End With
    Schema.Add (ThisPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "OrganizationUnitId"
      .ColumnName = "ORG_UNIT_ID"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Organization Unit Id"
      .Description = "This value property displays the Org Unit ID."
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .MaxLength = 8
      .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "ORG"
    End With
    Schema.Add (ThisPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "ParameterName"
      .ColumnName = "PARAMETER_NAME"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Parameter Name"
      .Description = "This value property displays the parameter name."
      .IsValueType = True
      .IsRequired = True
      ' ParameterName is the last key part, at position 6, and allows up to 80 characters.
      .KeyPosition=6
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "FULL_NAME"
    End With
    Schema.Add (ThisPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      ' ParameterValue is not marked required, so a parameter may exist without a stored value.
      .Name = "ParameterValue"
      .ColumnName = "PARAMETER_VALUE"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Parameter Value"
      .Description = "This value property displays the parameter value."
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "FULL_NAME"
    End With
    Schema.Add (ThisPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "DisplaySequence"
      .ColumnName = "DISPLAY_SEQUENCE"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Display Sequence"
      .Description = "This value property displays the displays sequence."
      .IsValueType = True
      ' DisplaySequence is held as a string with an 8000-character limit, not as a number, so any
      ' ordering on it follows string rules.
      .MaxLength = 8000
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "varchar"
    End With
    Schema.Add (ThisPropertyInfo)

    Dim ThisBooleanPropertyInfo As BooleanValuePropertyInfo

    ThisBooleanPropertyInfo = New BooleanValuePropertyInfo
    With ThisBooleanPropertyInfo
      ' Boolean property with no default set here, unlike EncryptedFlag further down.
      .Name = "RequiredFlag"
      .ColumnName = "REQUIRED_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Required Flag"
      .Description = "This value property allows for the setting of the Required flag."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    Schema.Add (ThisBooleanPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Added By"
      .Description = "This value property displays the name of the person who added the record."
      .IsValueType = True
      ' AddedBy is required and upper-cased; ChangedBy below has the same limit but is optional,
      ' since a record that was never modified has no changer.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    Schema.Add (ThisPropertyInfo)

    Dim ThisDatePropertyInfo As DateValuePropertyInfo

    ThisDatePropertyInfo = New DateValuePropertyInfo
    With ThisDatePropertyInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Added On"
      .Description = "This value property displays the date the record was added."
      .IsValueType = True
      .IsRequired = True
      ' The default is computed once, when InitializeSchema runs, and keeps only the date part of
      ' the server time. Records created later in the same session therefore default to the date
      ' the schema was built, not to their own creation time.
      .DefaultValue = [Global].App.ServerDateTime.Date
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    Schema.Add (ThisDatePropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Changed By"
      .Description = "This value property displays the name of the person who last modified the record."
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "USER_ID"
    End With
    Schema.Add (ThisPropertyInfo)

    ThisDatePropertyInfo = New DateValuePropertyInfo
    With ThisDatePropertyInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(DateTime)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Changed On"
      .Description = "This value property displays the date the record was last modified."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "datetime"
    End With
    Schema.Add (ThisDatePropertyInfo)

    Dim ThisLongPropertyInfo As LongValuePropertyInfo

    ThisLongPropertyInfo = New LongValuePropertyInfo
    With ThisLongPropertyInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Concurrency Id"
      .Description = "This value property displays the concurrency ID."
      .IsValueType = True
      .IsRequired = True
      ' The concurrency value starts at 0 and is limited to the range from -999999999999 to
      ' 999999999999.
      .DefaultValue = 0
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "CONCURRENCY_ID"
    End With
    Schema.Add (ThisLongPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "InterfaceName"
      .ColumnName = "INTERFACE"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Interface Name"
      .Description = "This value property displays the interface name."
      .IsValueType = True
      .IsRequired = True
      ' Key columns are locked on update: InterfaceName, InterfaceExt and RecordType can be set on
      ' insert but not changed afterwards.
      .IsReadOnly.OnUpdate = True
      .KeyPosition=3
      .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "CODE_CODE"
    End With
    Schema.Add (ThisPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "InterfaceExt"
      .ColumnName = "INTERFACE_EXT"
      .Type = GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Interface Detail"
      .Description = "This value property displays the interface detail."
      .IsValueType = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .KeyPosition=5
      .MaxLength = 24
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef="varchar"
      ' InterfaceExt is the only property here exposed to advanced search.
      .IsAvailableforAdvancedSearch = True
    End With
    Schema.Add (ThisPropertyInfo)
    
    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      .Name = "RecordType"
      .ColumnName = "RECORD_TYPE"
      .Type=GetType(string)
      .PropertyType = Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Record Type"
      .Description = "This value property displays the record type."
      .IsValueType=True
      ' RecordType is key part 4 and read-only on update, but, unlike the other key parts, it is
      ' not flagged as required.
      .IsReadOnly.OnUpdate = True
      .KeyPosition=4
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "FULL_NAME"
    End With
    Schema.Add (ThisPropertyInfo)
    
    ThisBooleanPropertyInfo = New BooleanValuePropertyInfo
    With ThisBooleanPropertyInfo
      .Name = "EncryptedFlag"
      .ColumnName = "ENCRYPTED_FLAG"
      .Type = GetType(Boolean)
      .PropertyType =  Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Encrypted"
      .Description = "This value property allows for the setting of the Encrypted flag."
      .IsValueType = True
      ' EncryptedFlag defaults to False, so a new parameter counts as unencrypted unless it is set
      ' explicitly.
      .DefaultValue = false
      .AccessModifier = Enumerations.AccessModifiers.Private
      .TypeRef = "YES_NO"
    End With
    Schema.Add (ThisBooleanPropertyInfo)

    ThisPropertyInfo = New StringValuePropertyInfo
    With ThisPropertyInfo
      ' No ColumnName is set, so this property has no column in the table; its description calls
      ' it transient.
      .Name = "ParameterValueDecrypted"
      .Type = GetType(string)
      .PropertyType =  Enumerations.PropertyTypeEnum.DataProperty
      .Caption = "Parameter Value Decrypted"
      .Description = "This transient property displays the decrypted parameter value."
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.Private
    End With
    Schema.Add (ThisPropertyInfo)

    ' Adds the finished schema to the collection's Schemas; nothing above is visible to the schema
    ' set until this line runs.
    Schemas.Add(Schema)

  End Sub
#End Region

#Region " Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection "
  ''' <summary>
  ''' Return the collection of PropertyDescriptor objects for this class.
  ''' </summary>
  ''' <remarks>Used by System.ComponentModel for controlling Designer behavior.</remarks>
  ''' <returns>ComponentModel.PropertyDescriptorCollection</returns>
  Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    ' Resolves the concrete item type through the same interface lookup used in InitializeClass,
    ' because a Shared method cannot use the instance field _ItemType.
    Dim ItemType As Type = [Global].App.GetAPITypeForInterface(GetType(IApplicationInterfaceParameterDetail))
    ' FlattenHierarchy also finds a public static PropertyDescriptors method inherited from a base
    ' class of the item type. GetMethod by name alone throws AmbiguousMatchException if more than
    ' one overload matches.
    Dim Method As Reflection.MethodInfo = ItemType.GetMethod("PropertyDescriptors", _
                                                             Reflection.BindingFlags.Static _
                                                             Or Reflection.BindingFlags.Public _
                                                             Or Reflection.BindingFlags.FlattenHierarchy)

    If Method Is Nothing Then
      ' Without such a method, the descriptors come from standard reflection over the item type's
      ' public properties.
      Return ComponentModel.TypeDescriptor.GetProperties(ItemType)
    Else
      ' Invokes the static method with no target and no arguments. The method found must take no
      ' parameters and return a PropertyDescriptorCollection, or Invoke or the cast fails.
      Return DirectCast(Method.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection )
    End If
  End Function
#End Region

End Class
End Namespace
