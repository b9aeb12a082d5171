Option Strict On
Option Explicit On
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API
Namespace PersonaSecurityInfo
  ''' <summary>
  ''' A collection of Persona Security Access-point
  '''
  ''' The generated collection of Persona Security Access-point contains the base Add, Remove and Item methods as well as collection-level properties.
  ''' </summary>
  <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Persona Security Access-point objects")> _
  Public Class PersonaSecurityAccesspoints
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints


    ''' <summary>
    ''' Default constructor for PersonaSecurityAccesspoints
    ''' </summary>
    Public Sub New()
      ' Name stays empty here, so InitializeClass gives it the default collection name.
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor for PersonaSecurityAccesspoints which will indicate the OrgId and OrgUnitId to use in this instance
    ''' If an instance of this collection has a specific Org/OrgUnit it will always use that value. For those collections that do not have their own specific Org/OrgUnit,
    ''' they will ask their nearest ancesor (parent objects)
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' An Org/OrgUnit passed here is always used by this instance. Collections built without one
      ' ask their nearest parent object instead.
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructor for PersonaSecurityAccesspoints when it is being called from the Parent Object (Ex: Lead.Phones())
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' The name given by the parent is kept, because InitializeClass only fills in a name when it
      ' is empty.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Constructor that handles deserialization of the BusinessObjectCollection object.  This constructor simply calls the base class BusinessObjectCollection constructor which handles deserialization.
    ''' </summary>
    ''' <param name="info">Serialization info containing name/value pairs required for deserialialization</param>
    ''' <param name="context">Streaming context source for this deserilaiation instance</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' This method initializes the PersonaSecurityAccesspoints object.
    ''' This method sets essential variables such as Name, ListInterface, ListType, ItemInterface and ItemType.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when none was supplied, so the parent-given name from the
      ' constructor above survives.
      If Name.Length = 0 Then Name = "PersonaSecurityAccesspoints"
      CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
      _ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints)
      ' This must come after _ListInterface is assigned on the previous line, because the concrete
      ' list type is resolved from it.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)
      ' The item type is resolved through App, so a registered subtype is created instead of the
      ' generated class if one is registered.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    '''    Item Persona Security Access-point
    '''
    '''  Returns the Persona Security Access-point at the given position, or Nothing if the position is out of range.
    ''' <code>
    '''    PersonaSecurityAccesspoint = xobj.PersonaSecurityAccesspoints(3)
    ''' </code>
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints.Item
      Get
        ' An index below 0 or at Count or above returns Nothing instead of throwing. Callers must
        ' check the result. For example, with 3 items, indexes 0 to 2 return an item and index 3
        ' returns Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fill the PersonaSecurityAccesspoints collection by calling a Business Service, passing a DataFilter object, constructed
    ''' from provided parameters passed by the consumer.
    ''' </summary>
    ''' <param name="AccesspointCode">Access-point Code</param>
    ''' <remarks>The Fill method generated here will accept the indicated parameters, clear the existing DataFilter object, populate it with the current parameters, then call the base layer Fill method.</remarks>
    Public Overridable Overloads Sub Fill(ByVal AccesspointCode As String)
      ' Reset discards criteria left from an earlier call, so this load is filtered only by the
      ' given access point code.
      Filter.Reset()
      Filter.Add("AccesspointCode", AccesspointCode)

      ' The parameterless base Fill performs the load using the Filter built just above.
      Fill()
    End Sub

    ''' <summary>
    ''' This code generated method allows the consumer to add an APIObject to this collection by simply calling
    ''' Collection.Add(APIObject) without having to cast the object to IBusinessObject or DirectCast the returned reference.
    ''' </summary>
    ''' <param name="Item">The PersonaSecurityAccesspoint to be added to the collection</param>
    Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint) As Integer Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints.Add
      ' The Integer result of the base Add is not used.
      MyBase.Add(CType(Item, IBusinessObject))
      ' The returned index is the last position, which is the new item's position when the base
      ' Add appends it. With 3 items already present, this returns 3.
      Return Count - 1
    End Function

    ''' <summary>
    ''' This code generated method allows the consumer to create a new APIObject of this type without having to cast the returned object.
    ''' </summary>
    ''' <returns>Returns a newly instantiated PersonaSecurityAccesspoint.</returns>
    Public Overloads Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints.AddNew
      ' Unlike CreateNew, this goes through the base AddNew.
      Return CType(MyBase.AddNew(), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)
    End Function

    ''' <summary>
    ''' This code generated method creates a new instance of a Persona Security Access-point object to be added to the Persona Security Access-point collection.
    ''' The developer is responsible for populating any other required values and adding the instance to the collection using the Add method.</summary>
    ''' <returns>IPersonaSecurityAccesspoint object</returns>
    ''' <remarks>This method should not be used with IList.Add()</remarks>
    Public Overloads Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints.CreateNew
      Dim bo As IBusinessObject

      ' BaseCreateNew only creates the object. The caller must still add it with Add, and it must
      ' not be passed to IList.Add.
      bo = MyBase.BaseCreateNew()
      ' The object is flagged as new before it is returned, so callers never see it without the
      ' flag.
      bo.IsNewObjectFlag = True
      Return CType(bo, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint)
    End Function

    ''' <summary>
    ''' This code generated method allows the consumer to remove an APIObject from this collection by simply calling
    ''' Collection.Remove(APIObject) without having to cast the object to IBusinessObject.
    ''' </summary>
    ''' <param name="Item">The PersonaSecurityAccesspoint to be removed from the collection</param>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints.Remove
      ' Shadows hides the base Remove for this item type. The call is passed on as an
      ' IBusinessObject.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    ''' This method initializes the schema for the Persona Security Access-point and defines each Property and RelationshipInfo which make up the
    '''   definition for the Persona Security Access-point.
    '''
    ''' The collection schema defines all information about the business object.  Each ProperyInfo or RelationshipInfo injects knowledge
    ''' about each property or grouping of properties as needed to perform validation, querying, etc.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim _sch As ISchema = New Schema


      '  Setup Schema elements returning compleated schema objects
      _sch.Name = _ListInterface.FullName
      _sch.ItemCaption = "Persona Security Access-point"
      ' All value properties below map to columns of this table. For example, the AccesspointCode
      ' property reads and writes the Accesspoint_CODE column.
      _sch.TableName = "PSM_Accesspoint"
      _sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table


      '  StringValuePropertyInfo
      'AccesspointDescription
      'Access-point Description
      Dim StringValuePropertyInfo3 As New StringValuePropertyInfo
      With StringValuePropertyInfo3
        .Name = "AccesspointDescription"
        .ColumnName = "Accesspoint_DESCR"  'db
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Access-point Description"
        .Description = "This value property displays a description of the access point."
        .IsValueType = True
        ' The description is required and limited to 255 characters.
        .IsRequired = True
        .MaxLength = 255

        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "LONG_DESCRIPTION"

        .IsAvailableforAdvancedSearch = True
      End With
      _sch.Add(StringValuePropertyInfo3)


      '  BooleanValuePropertyInfo
      'ActiveFlag
      'Is Active?
      Dim BooleanValuePropertyInfo1 As New BooleanValuePropertyInfo
      With BooleanValuePropertyInfo1
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"  'db
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Is Active?"
        .Description = "This value property allows for the setting of the Is Active? flag."
        .IsValueType = True
        ' A new access point starts active. AdministrativeFlag and AvailableToDataServices both
        ' start False.
        .DefaultValue = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"


      End With
      _sch.Add(BooleanValuePropertyInfo1)


      '  StringValuePropertyInfo
      'AddedBy
      'Added By
      Dim StringValuePropertyInfo24 As New StringValuePropertyInfo
      With StringValuePropertyInfo24
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"  'db
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' AddedBy and ChangedBy are held in uppercase and limited to 20 characters. Only AddedBy
        ' is required.
        .Capitalization = CapitalizationRuleEnum.Uppercase

        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"

      End With
      _sch.Add(StringValuePropertyInfo24)


      '  DateValuePropertyInfo
      'AddedOn
      'Added On
      Dim DateValuePropertyInfo26 As New DateValuePropertyInfo
      With DateValuePropertyInfo26
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"  'db
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"


      End With
      _sch.Add(DateValuePropertyInfo26)


      '  StringValuePropertyInfo
      'ChangedBy
      'Changed By
      Dim StringValuePropertyInfo31 As New StringValuePropertyInfo
      With StringValuePropertyInfo31
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"  'db
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Changed By"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase

        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"

      End With
      _sch.Add(StringValuePropertyInfo31)


      '  DateValuePropertyInfo
      'ChangedOn
      'Changed On
      Dim DateValuePropertyInfo12 As New DateValuePropertyInfo
      With DateValuePropertyInfo12
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"  'db
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Changed On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True

        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"


      End With
      _sch.Add(DateValuePropertyInfo12)


      '  LongValuePropertyInfo
      'ConcurrencyId
      'Concurrency Id
      Dim LongValuePropertyInfo24 As New LongValuePropertyInfo
      With LongValuePropertyInfo24
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"  'db
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Concurrency Id"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .IsRequired = True
        ' The allowed range is plus or minus 999,999,999,999, which is twelve nines and fits well
        ' within a Long.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"


      End With
      _sch.Add(LongValuePropertyInfo24)


      '  StringValuePropertyInfo
      'AccesspointCode
      'Access-point Code
      Dim StringValuePropertyInfo41 As New StringValuePropertyInfo
      With StringValuePropertyInfo41
        .Name = "AccesspointCode"
        .ColumnName = "Accesspoint_CODE"  'db
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Access-point Code"
        .Description = "This value property displays the access point code."
        .IsValueType = True
        .IsRequired = True
        ' Once a record exists, its code cannot be changed on update. The MemberGroups
        ' relationship below also joins child permissions on this code.
        .IsReadOnly.OnUpdate = True
        ' This makes the code the first key column of the table.
        .KeyPosition = 1
        .MaxLength = 24
        ' Codes are held in uppercase and limited to 24 characters.
        .Capitalization = CapitalizationRuleEnum.Uppercase

        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CODE_CODE"

        .IsAvailableforAdvancedSearch = True
      End With
      _sch.Add(StringValuePropertyInfo41)


      '  BooleanValuePropertyInfo
      'AdministrativeFlag
      'Administrative Access-Point
      Dim BooleanValuePropertyInfo4 As New BooleanValuePropertyInfo
      With BooleanValuePropertyInfo4
        .Name = "AdministrativeFlag"
        .ColumnName = "ADMINISTRATIVE_FLAG"  'db
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Administrative Access-Point"
        .Description = "AdministrativeFlag shows that this access point is Administrative access point."
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"


      End With
      _sch.Add(BooleanValuePropertyInfo4)


      '  BooleanValuePropertyInfo
      'AvailableToDataServices
      'Available To Data Services
      Dim BooleanValuePropertyInfo5 As New BooleanValuePropertyInfo
      With BooleanValuePropertyInfo5
        .Name = "AvailableToDataServices"
        .ColumnName = "ENTITY_ACCESSPOINT_FLAG"  'db
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueProperty
        .Caption = "Available To Data Services"
        .Description = "Indicates whether this access point is available to the Fabrikam Data Services"
        .IsValueType = True
        .DefaultValue = False
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "YES_NO"


      End With
      _sch.Add(BooleanValuePropertyInfo5)


      '  ListPropertyInfo
      'MemberGroups
      'Member Groups
      Dim ListPropertyInfo26 As New ListPropertyInfo
      With ListPropertyInfo26
        .Name = "MemberGroups"
        ' This list property has no ColumnName, because it is filled through the relationship
        ' below and not from a column of this table.
        .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions)
        .PropertyType = PropertyTypeEnum.ListProperty
        .Caption = "Member Groups"
        .Description = "This list property displays the member groups."
        .IsValueType = False

        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspointPermissions)
        ' A MinOccurs of 0 allows an access point to have no member groups.
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 0
        ' This pairs the parent's AccesspointCode with the AccesspointCode of each permission row,
        ' so the child list is matched on the code.
        .Relationship.Add(New RelationshipPair("AccesspointCode", "AccesspointCode", True, ValuePropogationFlags.Both))

        .Relationship.RelationshipType = RelationshipTypeEnum.DefaultRelationship
        .AccessModifier = AccessModifiers.ReadOnly


      End With
      _sch.Add(ListPropertyInfo26)

      ' The schema takes effect only once it is added here, so every property info must be added
      ' to _sch before this line.
      Schemas.Add(_sch)
    End Sub

    ''' <summary>
    ''' This method returns all the Property Descriptors which are available in the PersonaSecurityAccesspoint Object list.
    ''' This method respects any custom TypeDescriptors (Interered with or by consumers). This helps to alter behavior of the interface format
    ''' based on attributes set in the ui layer TypeDescriptionProvider
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection with all the property descriptors that are in the PersonaSecurityAccesspoint object list.</returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim Method As System.Reflection.MethodInfo
      Dim ItemType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint))

      ' FlattenHierarchy lets a public Shared PropertyDescriptors declared on a base class of the
      ' registered item type be found as well.
      Method = ItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      If Method Is Nothing Then
        ' If no such method exists, this falls back to all properties of the type, unfiltered and
        ' in TypeDescriptor's own order.
        Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
      Else
        ' The method is Shared and takes no arguments, so it is invoked with Nothing for both the
        ' target and the arguments.
        Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function


  End Class

End Namespace
