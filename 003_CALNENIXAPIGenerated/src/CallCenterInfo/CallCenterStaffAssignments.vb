' Holds CallCenterStaffAssignment items and defines how they map to the MRM_STAFF_ASSIGNMENT
' table. InitializeClass records the list and item interfaces and resolves their concrete types
' through the app mapping. InitializeSchema then uses the list interface's full name to build one
' schema of typed property infos, each tying a property Name to a column, range, length or code
' list. The item class relies on these Names for every Getter and Setter call. Fill(Int64) narrows
' the base filter to one key before loading. The typed Add, AddNew, CreateNew, Remove and Item
' members cast between the item interface and the base business object.
Option Strict On
Imports System
Imports System.ComponentModel

Namespace CallCenterInfo

  '''-----------------------------------------------------------------------------
  ''' <summary>
  ''' A collection of <see cref="CallCenterStaffAssignment"/> objects.
  ''' </summary>
  '''-----------------------------------------------------------------------------
  <Serializable(), _
   ListBindable(True), _
   Bindable(True), _
   Description("A collection of CallCenterStaffAssignment objects.")> _
  Public Class CallCenterStaffAssignments
    Inherits Core.BusinessObjectCollection
    Implements API.CallCenterInfo.ICallCenterStaffAssignments

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organization and org unit pair to the base collection; each item carries the same
    ''' pair of columns.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
      ' Named collection owned by a parent business object; both values go to the base
      ' constructor.
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <exclude />
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Protected Overrides Sub InitializeClass()
      ' An empty Name is replaced with the default, and a Name already set is kept.
      If Name.Length = 0 Then
        Name = "CallCenterStaffAssignments"
      End If

      CALNENIXNamespace = Enumerations.NamespaceEnum.CallCenterInfo

      ' The interfaces are fixed, but the concrete list and item types come from the app's
      ' interface-to-type mapping, so a type registered for an interface is used instead of these
      ' classes. InitializeSchema reads _ListInterface, so this method must run before the schema
      ' is built.
      _ListInterface = GetType(API.CallCenterInfo.ICallCenterStaffAssignments)
      _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.CallCenterInfo.ICallCenterStaffAssignment)
      _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " Indexer "

    Public ReadOnly Property Item(ByVal nIndex As Integer) As API.CallCenterInfo.ICallCenterStaffAssignment _
    Implements API.CallCenterInfo.ICallCenterStaffAssignments.Item
      Get
        ' An index outside 0 to Count-1 returns Nothing instead of throwing. With three items,
        ' index 3 or -1 returns Nothing.
        If (nIndex >= 0 And nIndex < Items.Count) Then
          Return CType(MyBase.Item(nIndex), API.CallCenterInfo.ICallCenterStaffAssignment)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Fill From Criteria "


    ''' <summary>
    ''' Fills the collection with the assignment that has the specified CallCenterStaffAssignmentId.
    ''' </summary>
    ''' <param name="CallCenterStaffAssignmentId">The CallCenterStaffAssignmentId to filter on.</param>
    Public Overridable Overloads Sub Fill(ByVal CallCenterStaffAssignmentId As Int64)

      ' Clears earlier criteria first so the load matches on the id alone; without this, an
      ' earlier filter would still be in place.
      Filter.Reset()
      ' Filter values are strings, so CStr converts the Int64 key; for example, 42 becomes "42".
      Filter.Add("CallCenterStaffAssignmentId", CStr(CallCenterStaffAssignmentId))
      ' Runs the base parameterless Fill, which loads using the filter just set.
      Fill()

    End Sub

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Adds a business object to the collection and returns its index
    ''' </summary>
    '''-----------------------------------------------------------------------------
    Public Function Add(ByVal Item As API.CallCenterInfo.ICallCenterStaffAssignment) As Integer Implements API.CallCenterInfo.ICallCenterStaffAssignments.Add
      ' The returned index assumes the base adds at the end: adding to a collection of 4 makes
      ' Count 5 and returns 4.
      MyBase.Add(CType(Item, Core.IBusinessObject))
      Return Count - 1
    End Function

    Public Shadows Function AddNew() As API.CallCenterInfo.ICallCenterStaffAssignment Implements API.CallCenterInfo.ICallCenterStaffAssignments.AddNew
      ' Shadows the base method only to return the typed interface; the base does the creating and
      ' adding.
      Return CType(MyBase.AddNew(), API.CallCenterInfo.ICallCenterStaffAssignment)
    End Function

    '''-----------------------------------------------------------------------------
    ''' <summary>
    ''' Creates a new instance of the business object but does not add it to the collection
    ''' </summary>
    '''-----------------------------------------------------------------------------
    Public Shadows Function CreateNew() As API.CallCenterInfo.ICallCenterStaffAssignment Implements API.CallCenterInfo.ICallCenterStaffAssignments.CreateNew
      ' The base builds the object but does not add it to the collection. The flag set next marks
      ' it as new.
      Dim obj As Core.IBusinessObject = BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return CType(obj, API.CallCenterInfo.ICallCenterStaffAssignment)
    End Function

    Public Sub Remove(ByVal Item As API.CallCenterInfo.ICallCenterStaffAssignment) Implements API.CallCenterInfo.ICallCenterStaffAssignments.Remove
      ' Casts to the base business object type so the base Remove can find it.
      MyBase.Remove(CType(Item, Core.IBusinessObject))
    End Sub

#End Region

#Region " Schema Methods "

    Protected Overrides Sub InitializeSchema()
      Dim vpi As Core.StringValuePropertyInfo
      Dim vpiDateTime As Core.DateValuePropertyInfo
      Dim vpiLong As Core.LongValuePropertyInfo
      Dim vpiInteger As Core.IntegerValuePropertyInfo
      Dim cpi, cpiSubcode As Core.CodePropertyInfo
      Dim schema As Core.ISchema

      ' Builds a new schema on each call, named after the list interface's full name and mapped to
      ' one table. Each Name below must match the strings the item class passes to Getter and
      ' Setter.
      schema = New Core.Schema
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "CallCenter Staff Assignment"
      schema.TableName = "MRM_STAFF_ASSIGNMENT"
      schema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

      'Call Center Staff Assignment Id
      vpiLong = New Core.LongValuePropertyInfo
      With vpiLong
        .Name = "CallCenterStaffAssignmentId"
        .ColumnName = "MRM_STAFF_ASSIGNMENT_ID"
        .Type = GetType(Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Staff Assignment ID"
        .Description = "This value property displays the call center staff assignment ID."
        .IsValueType = True
        ' Auto-numbered key at position 1, the same value Fill(Int64) filters on. The 12-digit
        ' MaxValue fits Int64 but not Int32.
        .IsAutoNumbered = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "NUMERIC_ID"
      End With
      schema.Add(vpiLong)

      'Organization ID
      vpi = New Core.StringValuePropertyInfo
      With vpi
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        ' Eight characters, uppercase; OrganizationUnitId below uses the same limits and TypeRef.
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      schema.Add(vpi)

      'Org Unit Id
      vpi = New Core.StringValuePropertyInfo
      With vpi
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      schema.Add(vpi)

      'Calls Assigned
      vpiInteger = New Core.IntegerValuePropertyInfo
      With vpiInteger
        .Name = "CallsAssigned"
        .ColumnName = "CALLS_ASSIGNED"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Calls Assigned"
        .Description = "This value property displays all of the calls that have been assigned."
        .IsValueType = True
        .IsRequired = True
        ' CallsAssigned is bounded on both sides, so negative counts down to -99999 are within
        ' range.
        .MinValue = -99999
        .MaxValue = 99999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "COUNT_SMALL"
      End With
      schema.Add(vpiInteger)

      'Add Operator
      vpi = New Core.StringValuePropertyInfo
      With vpi
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added " & _
                    "the record."
        .IsValueType = True
        ' AddedBy is required, while ChangedBy below does not set IsRequired.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(vpi)

      'Add Date
      vpiDateTime = New Core.DateValuePropertyInfo
      With vpiDateTime
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(vpiDateTime)

      'Change Operator
      vpi = New Core.StringValuePropertyInfo
      With vpi
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last " & _
                    "modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(vpi)

      'Change Date
      vpiDateTime = New Core.DateValuePropertyInfo()
      With vpiDateTime
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last " & _
                    "modified."
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(vpiDateTime)

      'Concurrency control
      vpiLong = New Core.LongValuePropertyInfo
      With vpiLong
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Int64)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Enumerations.AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(vpiLong)

      'Call top level Category
      cpi = New Core.CodePropertyInfo
      With cpi
        .Name = "CallTopicCode"
        .ColumnName = "CALL_TOPIC_CODE"
        .IsValueType = True
        ' Static code property whose list is chosen by the fixed Subsystem and Type values; both
        ' parameters carry the False flag.
        .PropertyType = Enumerations.PropertyTypeEnum.Static
        .Type = GetType(Core.AppCode)
        .Caption = "Call Topic"
        .Description = "Call Topic Code"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New Core.CodeParameter("Subsystem", "MRM", False))
        .Parameters.Add(New Core.CodeParameter("Type", "CALL_TOPIC", False))

      End With
      schema.Add(cpi)

      'Call topic Sub-category
      cpiSubcode = New Core.CodePropertyInfo
      With cpiSubcode
        .Name = "CallTopicSubcode"
        .ColumnName = "CALL_TOPIC_SUBCODE"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Static
        ' AppSubcode rather than AppCode, and left optional, unlike CallTopicCode.
        .Type = GetType(Core.AppSubcode)
        .Caption = "Sub-Topic"
        .Description = "Sub-Topic"
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New Core.CodeParameter("Subsystem", "MRM", False))
        .Parameters.Add(New Core.CodeParameter("Type", "CALL_TOPIC", False))
        ' This is the only parameter here flagged True. Its value is the column name of
        ' CallTopicCode, just as the True-flagged StaffUserID parameters below name the ORG_ID and
        ' ORG_UNIT_ID columns.
        .Parameters.Add(New Core.CodeParameter("Code", "CALL_TOPIC_CODE", True))
      End With
      schema.Add(cpiSubcode)

      cpi = New Core.CodePropertyInfo
      With cpi
        .Name = "StaffUserID"
        .ColumnName = "STAFF_USER_ID"
        .IsValueType = True
        .PropertyType = Enumerations.PropertyTypeEnum.Static
        ' Staff codes are SecUser values rather than AppCode, and their parameters are the row's
        ' organization and org unit columns.
        .Type = GetType(API.Core.SecUser)
        .Caption = "Staff Assigned"
        .Description = "Staff Assigned"
        .IsRequired = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .Parameters.Add(New API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
        .Parameters.Add(New API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
      End With
      schema.Add(cpi)

      'assigned calls
      vpiInteger = New Core.IntegerValuePropertyInfo
      With vpiInteger
        ' Unlike the entries above, this one sets no ColumnName, and its default is 0. The item
        ' returns this name from its own field rather than through Getter.
        .Name = "TotalCallsAssigned"
        .Type = GetType(Integer)
        .PropertyType = Enumerations.PropertyTypeEnum.Normal
        .Caption = "TotalCallsAssigned"
        .Description = ""
        .IsValueType = True
        .AccessModifier = Enumerations.AccessModifiers.Public
        .DefaultValue = 0
      End With
      schema.Add(vpiInteger)
      ' The schema joins Schemas only after all thirteen property infos have been added.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Returns a list of PropertyDescriptor objects that represent the properties
    ''' of the <see cref="CallCenterStaffAssignment">CallCenterStaffAssignment</see> class.
    ''' </summary>
    ''' <remarks>
    ''' This is a convenience method that enables a quick reference to 
    ''' the property descriptors in order to pass them to a host.
    ''' </remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Resolves the concrete item type through the same mapping InitializeClass uses.
      Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(API.CallCenterInfo.ICallCenterStaffAssignment))
      Dim mi As Reflection.MethodInfo
      ' FlattenHierarchy lets a shared PropertyDescriptors declared on a base class, such as
      ' CallCenterStaffAssignment, be found when the mapped type derives from it.
      mi = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

      'If the most derived class does not expose a shared PropertyDescriptors() method,
      'fall back to the type's own property descriptors
      If mi Is Nothing Then
        ' Without such a method, every property TypeDescriptor reports is returned, with no
        ' Bindable filter or name order applied.
        Return TypeDescriptor.GetProperties(t)
      Else
        ' The method is shared, so Invoke gets no target and no arguments; the result is cast to
        ' the descriptor collection.
        Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function


#End Region

  End Class

End Namespace
