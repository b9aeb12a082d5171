' Holds task view rows from the database view FND_EVENT_TASKS_VW, typed through the
' IFundRaisingEventTasksViewList and IFundRaisingEventTasksView interfaces. InitializeClass
' records the list and item interfaces and resolves their concrete types through the application.
' InitializeSchema then maps each view column to a property, with EventId, SubEventId and TaskId
' as the three key positions. Fill sets those three keys as filter values and then calls the
' parameterless Fill. The typed Add, AddNew, CreateNew, Remove and Item members wrap the base
' collection so callers work with the view interface.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace FundRaisingInfo
''' <summary>
''' The View object represents the collection of
''' fund raising event tasks view objects.
''' </summary>
<Serializable(), ComponentModel.ListBindable(True)> _
<ComponentModel.Bindable(True), ComponentModel.Description("A collection of Fund Raising Event Tasks View objects")> _
Public Class FundRaisingEventTasksViewList
  Inherits BusinessObjectCollection
  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList

#Region " Base Class Support "

  Public Sub New()
  End Sub

  ''' <summary>
  ''' Creates the list scoped to an organization and an organization unit, both passed on to the
  ''' base collection.
  ''' </summary>
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  ''' <summary>
  ''' Creates the list under a name and a parent object; a non-empty Name survives InitializeClass,
  ''' which fills in a default only when Name is empty.
  ''' </summary>
  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; the rebuild is delegated entirely to BusinessObjectCollection.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    ' add your custom deserialization code here
    MyBase.New(info, context)
  End Sub

  ''' <summary>
  ''' Sets the default name, the namespace, and the list and item interfaces with their concrete
  ''' types; InitializeSchema reads _ListInterface.FullName, so this must have run first.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    If Me.Name.Length = 0 Then Me.Name = "FundRaisingEventTasksViewList"
    Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
    Me._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList)
    ' The concrete types come from the application's interface-to-type mapping, not from fixed
    ' class names.
    Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView)
    Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

#Region " Custom Child Collections "

#End Region

  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList.Item
    Get
      ' Returns Nothing instead of throwing for an index outside 0 to Count-1; with three items,
      ' indexes -1 and 3 both give Nothing.
      If ((nIndex >= 0) And (nIndex) < Me.Items.Count) Then Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView)
      Return Nothing
    End Get
  End Property

#End Region

#Region " Object Fill Methods "

  ''' <summary>
  ''' The three filter names are the same names given to the key properties in InitializeSchema.
  ''' </summary>
  Public Overridable Overloads Sub Fill(EventId As Long, SubEventId As Long, TaskId As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList.Fill
    ' Reset comes first so that values left from an earlier Fill do not stay in the filter.
    Me.Filter.Reset()
    Me.Filter.Add("EventId", EventId)
    Me.Filter.Add("SubEventId", SubEventId)
    Me.Filter.Add("TaskId", TaskId)
    ' The parameterless Fill then runs with exactly these three filter values set.
    Me.Fill()
  End Sub

#End Region

#Region " Object Method Support "

  Public Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList.Add
    MyBase.Add(Item)
    ' Returns Count - 1 as the new item's index, which holds when the base Add appends at the end;
    ' adding to a list of four returns 4.
    Return Me.Count - 1
  End Function

  ''' <summary>
  ''' Shadows the base AddNew only to return the item typed as the view interface.
  ''' </summary>
  Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList.AddNew
    Return MyBase.AddNew()
  End Function

  Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList.CreateNew
    Dim NewObject As IBusinessObject = MyBase.BaseCreateNew
    ' The object built by BaseCreateNew is marked new before it is returned as the view interface.
    NewObject.IsNewObjectFlag = True
    Return NewObject
  End Function

  Public Shadows Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksViewList.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region " Schema Methods "

  Protected Overrides Sub InitializeSchema()
    Dim obSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
    obSchema.Name = Me._ListInterface.FullName
    obSchema.ItemCaption = "Fund Raising Event Tasks View"
    obSchema.TableName = "FND_EVENT_TASKS_VW"
    ' Marks the source as a view rather than a table.
    obSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

    Dim lPropertyInfo As New CALNENIX.API.Core.LongValuePropertyInfo
    With lPropertyInfo
      .Name = "EventId"
      .ColumnName = "EVENT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Event Id"
      .Description = "Event Id"
      .IsValueType = True
      ' KeyPosition 1 to 3 on EventId, SubEventId and TaskId forms the three-part key, matching
      ' the three names used by Fill.
      .KeyPosition = 1
      .MinValue = 0
      ' A MaxValue of 999999999999 allows ids of up to twelve digits, beyond the Integer range,
      ' which is why the type is Int64.
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    obSchema.Add(lPropertyInfo)

    Dim lPropertyInfo1 As New CALNENIX.API.Core.LongValuePropertyInfo
    With lPropertyInfo1
      .Name = "SubEventId"
      .ColumnName = "SUB_EVENT_ID"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Sub Event Id"
      .Description = "Sub Event Id"
      .IsValueType = True
      .KeyPosition = 2
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    obSchema.Add(lPropertyInfo1)

    Dim lPropertyInfo2 As New CALNENIX.API.Core.LongValuePropertyInfo
    With lPropertyInfo2
      .Name = "TaskId"
      ' Column names are matched as written, including the spaces in "TASK Id", "Event Name" and
      ' "TASK NAME".
      .ColumnName = "TASK Id"
      .Type = GetType(System.Int64)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Task Id"
      .Description = "Task Id"
      .IsValueType = True
      .KeyPosition = 3
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    obSchema.Add(lPropertyInfo2)

    Dim stringPropertyInfo3 As New CALNENIX.API.Core.StringValuePropertyInfo
    With stringPropertyInfo3
      .Name = "EventName"
      .ColumnName = "Event Name"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Event Name"
      .Description = "Event Name"
      .IsValueType = True
      ' EventName allows up to 8000 characters, while TaskName below allows 255.
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    obSchema.Add(stringPropertyInfo3)

    Dim stringPropertyInfo4 As New CALNENIX.API.Core.StringValuePropertyInfo
    With stringPropertyInfo4
      .Name = "TaskName"
      .ColumnName = "TASK NAME"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Task Name"
      .Description = "Task Name"
      .IsValueType = True
      .MaxLength = 255
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "LONG_DESCRIPTION"

    End With
    obSchema.Add(stringPropertyInfo4)

    Dim booleanPropertyInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
    With booleanPropertyInfo
      .Name = "CompletedFlag"
      .ColumnName = "COMPLETED_FLAG"
      .Type = GetType(System.Boolean)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Completed Flag"
      .Description = "Completed Flag"
      .IsValueType = True
      ' The DefaultValue is False, boxed to Object.
      .DefaultValue = CType(False, Object)
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "YES_NO"
    End With
    obSchema.Add(booleanPropertyInfo)

    Dim stringPropertyInfo As New CALNENIX.API.Core.StringValuePropertyInfo
    With stringPropertyInfo
      .Name = "AssignedMasterCustomerId"
      .ColumnName = "ASSIGNED_MASTER_CUSTOMER_ID"
      .Type = GetType(System.String)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Assigned Master Customer Id"
      .Description = "Assigned Master Customer Id"
      .IsValueType = True
      ' MaxLength is read from CustomerIDLength when the schema is built; together with uppercase
      ' and left padding with '0', a shorter id is filled with zeros on the left, so with a length
      ' of 8, "42" becomes "00000042".
      .MaxLength = CInt([Global].App.ApplicationRuntimeParameters.CustomerIDLength)
      .Capitalization = CapitalizationRuleEnum.Uppercase
      .PaddingDirection = StringPaddingDirectionEnum.Left
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CUSTOMER_ID"
    End With
    obSchema.Add(stringPropertyInfo)

    Dim lIntegerPropertyInfo1 As New CALNENIX.API.Core.IntegerValuePropertyInfo
    With lIntegerPropertyInfo1
      .Name = "AssignedSubCustomerId"
      .ColumnName = "ASSIGNED_SUB_CUSTOMER_ID"
      .Type = GetType(System.Int32)
      .PropertyType = PropertyTypeEnum.Concrete
      .Caption = "Assigned Sub Customer Id"
      .Description = "Assigned Sub Customer Id"
      .IsValueType = True
      .MinValue = 0
      ' The sub customer id ranges from 0 to 999.
      .MaxValue = 999
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "SUB_SEQUENCE"
    End With
    obSchema.Add(lIntegerPropertyInfo1)
    ' The schema is registered only after all eight properties have been added.
    Me.Schemas.Add(obSchema)
  End Sub

#End Region

#Region " Shared "

  ''' <summary>
  ''' Delegates to the item type, so the list presents its columns the same way its items do.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim oMethodInfo As System.Reflection.MethodInfo
    Dim oType As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView))
    ' FlattenHierarchy lets a public static PropertyDescriptors inherited from a base type be
    ' found as well.
    oMethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or _
                                                         System.Reflection.BindingFlags.Public Or _
                                                         System.Reflection.BindingFlags.Static)
    If (oMethodInfo Is Nothing) Then
      ' When the item type defines no such method, the standard TypeDescriptor properties of that
      ' type are returned instead.
      Return System.ComponentModel.TypeDescriptor.GetProperties(oType)

    Else
      ' The method is static, so it is invoked with no instance and no arguments.
      Return CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)

    End If
  End Function

#End Region

End Class
End Namespace
