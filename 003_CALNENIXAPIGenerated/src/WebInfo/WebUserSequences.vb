' Typed collection of web user sequence records bound to the WEB_USER_SEQUENCE table.
' InitializeClass names the collection and resolves its list and item types through App, and
' InitializeSchema then describes each column, with UserId, UserIdNum and Sequence forming a
' three-part key. Fill builds a filter from those three key values and calls the base Fill. The
' Item, Add, AddNew, CreateNew and Remove members only cast between IWebUserSequence and the base
' business-object types. The shared PropertyDescriptors delegates to the item type's own ordered
' list when one exists.
Option Strict On
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

  <Serializable()> _
  <ComponentModel.Bindable(True)> _
  <ComponentModel.Description("A collection of WebUserSequence objects.")> _
  <ComponentModel.ListBindable(True)> _
  Public Class WebUserSequences
    Inherits BusinessObjectCollection
    Implements IWebUserSequences

#Region " Class Member Declarations "
#End Region

#Region " Class Factory Methods "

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

#End Region

#Region " Class Property Declarations "

    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is out of range; for example, with three
    ''' items, indexes -1 and 3 both give Nothing, while 0 to 2 return the cast item.
    ''' </summary>
    Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IWebUserSequence Implements IWebUserSequences.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), IWebUserSequence)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region " Class Method Declarations "
    ''' <summary>
    ''' The three filter values correspond to key positions 1 to 3 in the schema, so together they
    ''' name a single key.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal UserId As String, _
                                          ByVal UserIdNum As Long, _
                                          ByVal Sequence As Integer) Implements IWebUserSequences.Fill

      Filter.Reset()
      Filter.Add("UserId", UserId)
      ' CStr turns the numbers into text, as UserId already is; for example, a UserIdNum of 1001
      ' becomes "1001".
      Filter.Add("UserIdNum", CStr(UserIdNum))
      Filter.Add("Sequence", CStr(Sequence))

      ' The parameterless base Fill runs only after the filter holds all three key values.
      Fill()
    End Sub

    Public Overloads Function Add(ByVal Item As IWebUserSequence) As Integer Implements IWebUserSequences.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      ' Reports Count - 1 as the new item's index; for example, adding to a collection of three
      ' items returns 3.
      Return Count - 1
    End Function

    Public Overloads Function AddNew() As IWebUserSequence Implements IWebUserSequences.AddNew
      Return DirectCast(MyBase.AddNew, IWebUserSequence)
    End Function

    ''' <summary>
    ''' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag to True before
    ''' returning the object as IWebUserSequence.
    ''' </summary>
    Public Function CreateNew() As IWebUserSequence Implements IWebUserSequences.CreateNew
      Dim ReturnValue As IBusinessObject = Me.BaseCreateNew()

      ReturnValue.IsNewObjectFlag = True

      Return DirectCast(ReturnValue, IWebUserSequence)
    End Function

    Public Overloads Sub Remove(ByVal Item As IWebUserSequence) Implements IWebUserSequences.Remove
      MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub
#End Region

#Region " Private Class Member Declarations "
    Protected Overrides Sub InitializeClass()
      ' Keeps any name already set and falls back to "WebUserSequences" only when Name is empty.
      If Name.Length = 0 Then
        Name = "WebUserSequences"
      End If

      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.WebInfo

      ' InitializeSchema reads _ListInterface.FullName, so these fields must be set before it
      ' runs.
      _ListInterface = GetType(IWebUserSequences)
      _ListType = App.GetAPITypeForInterface(_ListInterface)

      _ItemInterface = GetType(IWebUserSequence)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema

      ' One schema for the WEB_USER_SEQUENCE table. Each entry's Name matches a key string used by
      ' WebUserSequence's Getter and Setter, while ColumnName gives the table column.
      schema = New Schema
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Web User Sequence"
      schema.TableName = "WEB_USER_SEQUENCE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim userIdInfo As New StringValuePropertyInfo
      With userIdInfo
        .Name = "UserId"
        .ColumnName = "USER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "User ID"
        .Description = "User ID"
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition 1, 2 and 3 on UserId, UserIdNum and Sequence make the three-part key that
        ' Fill filters on.
        .KeyPosition = 1
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AutoUpdatable
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(userIdInfo)

      Dim userIdNumInfo As New LongValuePropertyInfo
      With userIdNumInfo
        .Name = "UserIdNum"
        .ColumnName = "USER_ID_NUM"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "User ID"
        .Description = "User ID"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .DefaultValue = 0
        ' UserIdNum allows -999999999999999999 to 999999999999999999, which fits in Int64, with a
        ' default of 0.
        .MinValue = -999999999999999999
        .MaxValue = 999999999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "numeric"
      End With
      schema.Add(userIdNumInfo)

      Dim sequenceInfo As New IntegerValuePropertyInfo
      With sequenceInfo
        .Name = "Sequence"
        .ColumnName = "SEQUENCE"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Sequence"
        .Description = "Sequence"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        .DefaultValue = 0
        ' Sequence allows -99999 to 99999, which fits in Int32, with a default of 0.
        .MinValue = -99999
        .MaxValue = 99999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "COUNT_SMALL"
      End With
      schema.Add(sequenceInfo)

      Dim addedByInfo As New StringValuePropertyInfo
      With addedByInfo
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        ' AddedBy is required, but ChangedBy further down is not; the audit values map to the
        ' ADDOPER, ADDDATE, MODOPER and MODDATE columns.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AutoUpdatable
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(addedByInfo)

      Dim addedOnInfo As New DateValuePropertyInfo
      With addedOnInfo
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(addedOnInfo)

      Dim changedByInfo As New StringValuePropertyInfo
      With changedByInfo
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Modified By"
        .Description = "Modified By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.AutoUpdatable
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(changedByInfo)

      Dim changedOnInfo As New DateValuePropertyInfo
      With changedOnInfo
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Modified On"
        .Description = "Modified On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(changedOnInfo)

      Dim concurrencyIdInfo As New LongValuePropertyInfo
      With concurrencyIdInfo
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Data
        .Caption = "Concurrency ID"
        .Description = "Concurrency ID"
        .IsValueType = True
        .DefaultValue = 0
        ' ConcurrencyId is limited to 0 through 999999999999, with a default of 0.
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(concurrencyIdInfo)

      ' The schema takes effect only once it is added to Schemas.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Finds a public static PropertyDescriptors method on the type App maps to IWebUserSequence.
    ''' FlattenHierarchy lets a mapped subclass use WebUserSequence's inherited shared method. The
    ''' method is invoked with a Nothing target because it is static.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim apiType As Type = App.GetAPITypeForInterface(GetType(IWebUserSequence))
      Dim method As System.Reflection.MethodInfo = apiType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)

      If method Is Nothing Then
        ' Without such a method, it falls back to TypeDescriptor's unfiltered, unordered property
        ' list for that type.
        Return TypeDescriptor.GetProperties(apiType)
      Else
        Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
#End Region

#Region " Private Class Variable Declarations "
#End Region

#Region " Serialization "

#End Region

  End Class

End Namespace
