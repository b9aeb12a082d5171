' Keeps the list of comment entries that belong to fund-raising prospect moves plans. It is filled
' from a database table and handed out through the IFundRaisingProspectMovesPlanComments
' interface. InitializeClass records the list and item interfaces and the API types mapped from
' them, and the cast-based Item, AddNew and CreateNew members return objects typed by those
' interfaces. InitializeSchema maps each property to a column of the table. The plan id and
' comment sequence together form the key that Fill filters on. PropertyDescriptors passes binding
' requests on to the item type when that type provides its own descriptor method.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization


Namespace FundRaisingInfo

  ''' <summary>
  ''' Marked list-bindable and bindable, so UI data binding may treat this collection as a list
  ''' source.
  ''' </summary>
  <Serializable()>
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of Fund Raising Prospect Moves Plan  Comment objects")> _
  Public Class FundRaisingProspectMovesPlanComments
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments


#Region " Construction "

    ''' <summary>
    ''' Each constructor passes its arguments to the base collection, which is expected to call
    ''' InitializeClass and InitializeSchema overridden here.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit passed to the base class.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a named child collection owned by a parent business object.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the default name only when no name was supplied, so a name given through the parent
    ''' constructor is kept.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "FundRaisingProspectMovesPlanComments"
      CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
      _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments)
      ' The concrete list type is looked up from the interface at run time rather than named
      ' directly, so AddNew and CreateNew produce whatever type is mapped for that interface.
      _ListType = GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment)
      _ItemType = GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region 'Construction


#Region " Properties "

    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment _
      Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments.Item
      Get
        ' An out-of-range index returns Nothing instead of raising an error. For example, with 3
        ' items, index 3 or -1 gives Nothing, so callers must test the result.
        If (nIndex >= 0) And (nIndex < Items.Count) Then
          Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region 'Properties


#Region " Methods "

    ''' <summary>
    ''' Loads the comments for one plan and sequence number, that is, both columns of the composite
    ''' key defined in the schema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanId As Long, ByVal CommentSeq As Long) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments.Fill
      ' Clears earlier criteria first; otherwise filters from a previous Fill would pile up and
      ' narrow the result.
      Filter.Reset()
      ' The filter takes string values, so each Long key is converted with CStr, for example 42
      ' becomes "42".
      Filter.Add("FundRaisingProspectMovesPlanId", CStr(FundRaisingProspectMovesPlanId))
      Filter.Add("CommentSeq", CStr(CommentSeq))
      ' Calls the base parameterless Fill, which runs against the filter just built.
      Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1 after the add as the new item's index. For example, adding to a list of 3
    ''' items reports 3.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to cast its result to the comment interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments.AddNew
      Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment)
    End Function

    ''' <summary>
    ''' Gets a fresh object from BaseCreateNew and sets IsNewObjectFlag before returning it, so the
    ''' object is marked as new.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments.CreateNew
      Dim o As IBusinessObject = BaseCreateNew()
      o.IsNewObjectFlag = True
      Return CType(o, CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment)
    End Function

    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComments.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region 'Methods


#Region " Schema / Property Info "

    ''' <summary>
    ''' Builds the column map between the comment properties and the table. The schema is registered
    ''' with Schemas only after every property has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      ' define the table layout
      Dim s As ISchema
      s = New Schema
      s.Name = _ListInterface.FullName
      s.ItemCaption = "Fund Raising Prospect Moves Plan Task Comment"
      s.TableName = "FND_PROSPECT_MOVES_PLAN_COMMENT"
      ' Marked as a table object type, in contrast with other database object types.
      s.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' define each property

      ' -------------------------------
      Dim prop_FundRaisingProspectMovesPlanId As New LongValuePropertyInfo
      With prop_FundRaisingProspectMovesPlanId
        .Name = "FundRaisingProspectMovesPlanId"
        .ColumnName = "FND_PROSPECT_MOVES_PLAN_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Fund Raising Prospect Moves Plan Id"
        .Description = "Fund Raising Prospect Moves Plan Id"
        .IsValueType = True
        .IsRequired = True
        ' Key position 1 of the composite key; CommentSeq below is position 2, and Fill filters on
        ' the same pair.
        .KeyPosition = 1
        .MinValue = 0
        ' Range 0 to 999999999999, twelve nines, so a negative id falls outside the declared
        ' range.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "NUMERIC_ID"
      End With
      s.Add(prop_FundRaisingProspectMovesPlanId)

      ' -------------------------------
      Dim prop_CommentSeq As New LongValuePropertyInfo
      With prop_CommentSeq
        .Name = "CommentSeq"
        .ColumnName = "COMMENT_SEQ"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Comment Seq"
        .Description = "Comment Seq"
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MinValue = 0
        ' Sequence values are limited to 0 to 999 per plan.
        .MaxValue = 999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "SORT_ORDER"
      End With
      s.Add(prop_CommentSeq)

      ' -------------------------------
      Dim prop_Comments As New StringValuePropertyInfo
      With prop_Comments
        .Name = "Comments"
        .ColumnName = "COMMENTS"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Comments"
        .Description = "Comments"
        .IsValueType = True
        .IsRequired = True
        ' Comment text is capped at 2000 characters and is required.
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "COMMENTS_LONG"
      End With
      s.Add(prop_Comments)

      ' -------------------------------
      Dim prop_CommentDate As New DateValuePropertyInfo
      With prop_CommentDate
        .Name = "CommentDate"
        .ColumnName = "COMMENT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Comment Date"
        .Description = "Comment Date"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(prop_CommentDate)

      ' -------------------------------
      Dim prop_AddedOn As New DateValuePropertyInfo
      With prop_AddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(prop_AddedOn)

      ' -------------------------------
      Dim prop_AddedBy As New StringValuePropertyInfo
      With prop_AddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        ' User ids are limited to 20 characters and declared upper-case.
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      s.Add(prop_AddedBy)

      ' -------------------------------
      Dim prop_ChangedOn As New DateValuePropertyInfo
      With prop_ChangedOn
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        ' Unlike AddedOn and AddedBy, ChangedOn and ChangedBy are not marked required.
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "datetime"
      End With
      s.Add(prop_ChangedOn)

      ' -------------------------------
      Dim prop_ChangedBy As New StringValuePropertyInfo
      With prop_ChangedBy
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.UpperCase
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "USER_ID"
      End With
      s.Add(prop_ChangedBy)

      ' -------------------------------
      Dim prop_ConcurrencyId As New LongValuePropertyInfo
      With prop_ConcurrencyId
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Database
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        ' The concurrency stamp range is symmetric around zero, so negative values are within
        ' range, unlike the key ids.
        .MinValue = -999999999999
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.ReadWrite
        .TypeRef = "CONCURRENCY_ID"
      End With
      s.Add(prop_ConcurrencyId)

      ' Registers the finished schema with the collection's schema list.
      Schemas.Add(s)

    End Sub

#End Region 'Schema / Property Info


#Region " Property Descriptors For Binding "

    ''' <summary>
    ''' Gives binding descriptors for the item type rather than for the collection itself.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

      Dim _classType As Type, _mi As MethodInfo
      _classType = GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanComment))
      ' Looks for a public static PropertyDescriptors method on the item type. FlattenHierarchy
      ' also finds one declared on a base class.
      _mi = _classType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      If _mi Is Nothing Then
        ' With no such method, falls back to the standard reflected properties of the item type,
        ' with no filtering or ordering.
        Return TypeDescriptor.GetProperties(_classType)
      Else
        ' Invokes the static method with no target and no arguments, then casts its result to a
        ' descriptor collection.
        Return CType(_mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function

#End Region 'Property Descriptors For Binding

  End Class 'FundRaisingProspectMovesPlanComments

End Namespace
