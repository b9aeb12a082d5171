' Defines a typed, bindable collection of meeting parent product tracks over the inherited
' business object collection. InitializeClass names the list and resolves its list and item types
' from their interfaces. InitializeSchema then describes the MTG_PARENT_PRODUCT_TRACK table: a
' composite key of product and session track code, audit and concurrency columns, and a child
' collection of session product tracks. The typed Fill overload replaces any current filter with
' those two key values before the inherited load runs. Item, Add, AddNew, CreateNew and Remove
' cast to and from IMeetingParentProductTrack around the base members.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.Enumerations

Namespace MeetingInfo
''' <summary>
''' ListBindable and Bindable let designers and grids treat the collection itself as a data source.
''' </summary>
<System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Meeting Parent Product Track objects")>
Public Class MeetingParentProductTracks
  Inherits BusinessObjectCollection
  Implements IMeetingParentProductTracks

#Region " Constructors "

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " InitializeClass "

  ''' <summary>
  ''' Runs the setup that the base class needs before items can be created. The list and item types
  ''' are resolved through App.GetAPITypeForInterface rather than fixed to a class name.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' Keeps a name that was already given, for example one passed by the Name/ParentObject
    ' constructor, and only falls back to the default when the name is empty.
    If Me.Name.Length = 0 Then
      Me.Name = "MeetingParentProductTracks"
    End If
    Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MeetingInfo
    Me._ListInterface = GetType(IMeetingParentProductTracks)
    Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
    Me._ItemInterface = GetType(IMeetingParentProductTrack)
    Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

#End Region

#Region " Properties & Methods "

  ''' <summary>
  ''' Shadows the base indexer to return the item interface. An index outside 0 to Count-1 returns
  ''' Nothing instead of throwing; for example, with three items, both 3 and -1 give Nothing.
  ''' </summary>
  Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingParentProductTrack Implements IMeetingParentProductTracks.Item
    Get
      If nIndex >= 0 And nIndex < Me.Items.Count Then
        Return CType(MyBase.Item(nIndex), IMeetingParentProductTrack)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' Loads the rows for one product and session track. The filter is reset first so that conditions
  ''' from an earlier fill do not also narrow this one. ProductId goes in as text, so 42 becomes
  ''' "42".
  ''' </summary>
  Public Overridable Overloads Sub Fill(ByVal ProductId As Int64, ByVal SessionTrackCode As String) Implements IMeetingParentProductTracks.Fill
    Me.Filter.Reset()
    Me.Filter.Add("ProductId", CStr(ProductId))
    Me.Filter.Add("SessionTrackCode", SessionTrackCode)
    Me.Fill()
  End Sub

#End Region

#Region " Methods "

  Public Function Add(ByVal Item As IMeetingParentProductTrack) As Integer Implements IMeetingParentProductTracks.Add
    MyBase.Add(Item)
    ' Returns Count - 1 after the base Add, which is the index of the last item.
    Return Count - 1
  End Function

  Public Function AddNew() As IMeetingParentProductTrack Implements IMeetingParentProductTracks.AddNew
    Return CType(MyBase.AddNew(), IMeetingParentProductTrack)
  End Function

  ''' <summary>
  ''' Gets a new object from BaseCreateNew and flags it as new, so later handling treats it as an
  ''' insert and not an existing row.
  ''' </summary>
  Public Function CreateNew() As IMeetingParentProductTrack Implements IMeetingParentProductTracks.CreateNew
    Dim obj As IBusinessObject

    obj = MyBase.BaseCreateNew()
    obj.IsNewObjectFlag = True
    Return CType(obj, IMeetingParentProductTrack)
  End Function

  Public Shadows Sub Remove(ByVal Item As IMeetingParentProductTrack) Implements IMeetingParentProductTracks.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#Region "Schema"

  ''' <summary>
  ''' Builds a single schema for this list and registers it in Schemas. Property names here must
  ''' match what the item's Getter and Setter keys use.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim schema As ISchema = New CALNENIX.API.Core.Schema

    schema.Name = Me._ListInterface.FullName
    schema.ItemCaption = "Meeting Parent Product Track"
    schema.TableName = "MTG_PARENT_PRODUCT_TRACK"
    schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim ProductId As New LongValuePropertyInfo
    With ProductId
      .Name = "ProductId"
      .ColumnName = "PRODUCT_ID"
      .Type = GetType(Global.System.Int64)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Product ID"
      .Description = "Product Id"
      .IsValueType = True
      .IsAutoNumbered = True
      .IsNumberGeneratedUpfront = True
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      ' KeyPosition 1 here and 2 on SessionTrackCode make a two-part key. Both parts are required,
      ' and neither can be changed once the row exists, because IsReadOnly.OnUpdate is set.
      .KeyPosition = 1
      .MinValue = CType(0, System.Int64)
      ' The range allows 0 through 999999999999, which is twelve nines.
      .MaxValue = CType(999999999999, System.Int64)
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "NUMERIC_ID"
    End With
    schema.Add(ProductId)

    Dim SessionSummary As New StringValuePropertyInfo
    With SessionSummary
      .Name = "SessionSummary"
      .ColumnName = "SESSION_SUMMARY"
      .Type = GetType(Global.System.String)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Session Summary"
      .Description = "Session Summary"
      .IsValueType = True
      .MaxLength = 8000
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "varchar"
    End With
    schema.Add(SessionSummary)

    Dim AddedBy As New StringValuePropertyInfo
    With AddedBy
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(Global.System.String)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    schema.Add(AddedBy)

    Dim AddedOn As New DateValuePropertyInfo
    With AddedOn
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Global.System.DateTime)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      ' Date.Today is read when this schema is built, so the default is the date at schema setup
      ' and not the date each row is later added.
      .DefaultValue = Date.Today.Date
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    schema.Add(AddedOn)

    Dim ChangedBy As New StringValuePropertyInfo
    With ChangedBy
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(Global.System.String)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = CapitalizationRuleEnum.UpperCase
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "USER_ID"
    End With
    schema.Add(ChangedBy)

    Dim ChangedOn As New DateValuePropertyInfo
    With ChangedOn
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Global.System.DateTime)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "datetime"
    End With
    schema.Add(ChangedOn)

    Dim ConcurrencyId As New LongValuePropertyInfo
    With ConcurrencyId
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Global.System.Int64)
      .PropertyType = PropertyTypeEnum.ValueData
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .IsRequired = True
      ' Unlike ProductId, the concurrency value may be negative, within plus or minus twelve
      ' nines.
      .MinValue = CType(-999999999999, System.Int64)
      .MaxValue = CType(999999999999, System.Int64)
      .AccessModifier = AccessModifiers.Public
      .TypeRef = "CONCURRENCY_ID"
    End With
    schema.Add(ConcurrencyId)

    Dim SessionTrackCode As New CodePropertyInfo
    With SessionTrackCode
      .Name = "SessionTrackCode"
      .ColumnName = "SESSION_TRACK_CODE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.CodeData
      .Type = GetType(Global.CALNENIX.API.Core.AppCode)
      .Caption = "Session Track Code"
      .Description = "Session Track Code"
      ' Second key part; it is typed as an AppCode, and its code list carries the Type parameter
      ' shown below.
      .KeyPosition = 2
      .IsRequired = True
      .IsReadOnly.OnUpdate = True
      .AccessModifier = AccessModifiers.Public
      .Parameters.Add(New CodeParameter("Type", "SESSION_TRACK", False))
    End With
    schema.Add(SessionTrackCode)

    Dim SessionTracks As New ListPropertyInfo
    With SessionTracks
      .Name = "SessionTracks"
      .Type = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
      .PropertyType = PropertyTypeEnum.Collection
      .Caption = "Session Tracks"
      .Description = ""
      .IsValueType = False
      ' Links child session product tracks by copying this ProductId into their ParentProductId
      ' and this track code into their SessionTrackCode. Both pairs carry the Update propagation
      ' flag, and MinOccurs and MaxOccurs are both 0.
      .Relationship.TargetCollectionInterface = GetType(Global.CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("ProductId", "ParentProductId", True, Enumerations.ValuePropogationFlags.Update))
      .Relationship.Add(New Global.CALNENIX.API.Core.RelationshipPair("SessionTrackcode", "SessionTrackCode", True, Enumerations.ValuePropogationFlags.Update))
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Children
      .AccessModifier = Enumerations.AccessModifiers.Public
    End With
    schema.Add(SessionTracks)

    ' The schema takes effect only once it is added here. Properties built above but not added
    ' would be ignored.
    Me.Schemas.Add(schema)

  End Sub

#End Region

#Region "GetPropertyDescriptors"

  ''' <summary>
  ''' Gets descriptors for the item type rather than the list, so bound grids show item columns.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim type As Global.System.Type
    Dim mi As Reflection.MethodInfo

    type = App.GetAPITypeForInterface(GetType(IMeetingParentProductTrack))
    ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class be found
    ' too. When none exists, plain TypeDescriptor properties are returned, with no custom
    ' ordering.
    mi = type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then
      Return System.ComponentModel.TypeDescriptor.GetProperties(type)
    Else
      Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End If
  End Function

#End Region

End Class
End Namespace
