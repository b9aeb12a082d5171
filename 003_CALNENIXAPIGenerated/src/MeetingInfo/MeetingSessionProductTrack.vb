' Defines a bindable collection of meeting session product track business objects and the item
' class it holds. InitializeClass resolves the list and item interfaces to concrete API types
' through App. InitializeSchema then maps item properties to MTG_SESSION_PRODUCT_TRACK columns,
' with ProductId and SessionTrackCode as the two-part key. Fill narrows the collection's filter to
' exactly those two key values before loading. On the item, most properties read and write through
' the base Getter and Setter by schema name, while SessionSummary and ParentTrackList return
' Friend fields that are not mapped to any column. Both classes expose PropertyDescriptors, and
' the collection's version defers to the resolved item type's version when one exists.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.PropertyInfo
Imports Microsoft.VisualBasic

Namespace MeetingInfo


  ''' <summary>
  ''' Typed wrapper over BusinessObjectCollection: each member casts base results to the track
  ''' interface, so callers never handle raw IBusinessObject values.
  ''' </summary>
  <Serializable()> _
  <ListBindable(True)> _
  <Bindable(True)> _
  <Description("A collection of Meeting Session Product Track objects")> _
  Public  Class MeetingSessionProductTracks
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks

#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Organisation and unit ids go straight to the base; this class does no further setup with
    ''' them.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' A name given here survives InitializeClass, which only assigns a default when the name is
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Deserialization Constructor"

    'Supports remoting
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Restores state from serialized data so the collection can cross remoting boundaries.
      MyBase.New(info, context)
    End Sub
#End Region

#Region "InitializeClass - Required Override"
    ''' <summary>
    ''' Must run before InitializeSchema, which reads _ListInterface.FullName for the schema name.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      If Me.Name.Length = 0 Then Me.Name = "MeetingSessionProductTracks"
      Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MeetingInfo
      Me._ListInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks)
      ' The concrete types come from App.GetAPITypeForInterface, so _ListType and _ItemType may be
      ' classes other than the ones declared here.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region

#Region "Indexers"
    ''' <summary>
    ''' An out-of-range index returns Nothing instead of throwing; with 3 items, nIndex 3 or -1 both
    ''' yield Nothing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region "Fill"
    ''' <summary>
    ''' Loads by composite key: Reset clears earlier criteria so they cannot combine with these.
    ''' ProductId is passed as text, so Fill(42, "X") filters ProductId "42" and SessionTrackCode
    ''' "X".
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Long, ByVal SessionTrackCode As String)
      With Me.Filter
        .Reset()
        .Add("ProductId", CType(ProductId, String))
        .Add("SessionTrackCode", SessionTrackCode)
      End With

      ' The parameterless base Fill performs the load using the filter just built.
      Me.Fill()
    End Sub


#End Region

#Region "AddNew"
    ''' <summary>
    ''' Shadows the base AddNew only to return the track interface instead of the base type.
    ''' </summary>
    Shadows Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack)
    End Function

#End Region

#Region "Add"
    ''' <summary>
    ''' The returned index assumes the base appends at the end; with 2 items before the call, it
    ''' returns 2.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack) As Integer Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks.Add
      MyBase.Add(CType(Item, IBusinessObject))
      Return Me.Count - 1
    End Function

#End Region

#Region "CreateNew"
    ''' <summary>
    ''' Creates an item through the base and flags it as new, so later persistence can treat it as
    ''' an insert rather than an update.
    ''' </summary>
    Shadows Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks.CreateNew
      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True
      Return DirectCast(Item, CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack)
    End Function

#End Region

#Region "Remove"
    ''' <summary>
    ''' Casts to IBusinessObject so the base Remove overload is chosen.
    ''' </summary>
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack) Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub


#End Region
#Region "Schema Initialize"
    ''' <summary>
    ''' Builds the single schema describing item columns, types, keys and limits, and adds it to
    ''' Schemas at the end.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim ISchema As ISchema = New Schema()
      ISchema.Name = Me._ListInterface.FullName
      ISchema.ItemCaption = "Meeting Session Product Track"
      ISchema.TableName = "MTG_SESSION_PRODUCT_TRACK"
      ISchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table
      Dim pi As Object
      pi = New LongValuePropertyInfo

      With pi
        .Name = "ProductId"
        .ColumnName = "PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Product ID"
        .Description = "Product Id"
        .IsValueType = True
        ' ProductId is key position 1, numbered upfront and read-only on update, so it cannot
        ' change once saved.
        .IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .KeyPosition = 1

        DirectCast(pi, LongValuePropertyInfo).MinValue = CType(0, Long)
        ' Range is 0 through 999999999999, the same limits used for ParentProductId.
        DirectCast(pi, LongValuePropertyInfo).MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"

      End With
      ISchema.Add(pi)
      pi = New LongValuePropertyInfo

      ' Required but not part of the key, and also read-only on update.
      With pi
        .Name = "ParentProductId"
        .ColumnName = "PARENT_PRODUCT_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Parent Product ID"
        .Description = "Parent Product Id"
        .IsValueType = True
        .IsRequired = True
        .IsReadOnly.OnUpdate = True

        DirectCast(pi, LongValuePropertyInfo).MinValue = CType(0, Long)
        DirectCast(pi, LongValuePropertyInfo).MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "NUMERIC_ID"

      End With
      ISchema.Add(pi)
      pi = New StringValuePropertyInfo

      With pi
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        ' Limited to 20 characters and kept lowercase, matching the ChangedBy rules.
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 20
        DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Lowercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"

      End With
      ISchema.Add(pi)
      pi = New DateValuePropertyInfo

      With pi
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        ' Date.Today is taken when the schema is built, not when each item is created.
        DirectCast(pi, DateValuePropertyInfo).DefaultValue = Date.Today.Date
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"

      End With
      ISchema.Add(pi)
      pi = New StringValuePropertyInfo

      With pi
        ' Unlike AddedBy, ChangedBy is not required, since a row that was never changed has no
        ' modifier.
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        DirectCast(pi, StringValuePropertyInfo).MaxLength = 20
        DirectCast(pi, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Lowercase
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "USER_ID"

      End With
      ISchema.Add(pi)
      pi = New DateValuePropertyInfo

      With pi
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "datetime"

      End With
      ISchema.Add(pi)
      pi = New LongValuePropertyInfo

      With pi
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True

        ' Unlike the id fields, the range also allows negatives, down to -999999999999.
        DirectCast(pi, LongValuePropertyInfo).MinValue = CType(-999999999999, Long)
        DirectCast(pi, LongValuePropertyInfo).MaxValue = CType(999999999999, Long)
        .AccessModifier = AccessModifiers.ReadOnly
        .TypeRef = "CONCURRENCY_ID"

      End With
      ISchema.Add(pi)

      ' SessionTrackCode is key position 2; together with ProductId it forms the key that Fill
      ' filters on. The Type parameter with value SESSION_TRACK selects which code list the value
      ' must come from.
      pi = New CodePropertyInfo

      With pi
        .Name = "SessionTrackCode"
        .ColumnName = "SESSION_TRACK_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Session Track Code"
        .Description = "Session Track Code"
        DirectCast(pi, CodePropertyInfo).KeyPosition = 2
        .IsRequired = True
        .IsReadOnly.OnUpdate = True
        .AccessModifier = AccessModifiers.ReadOnly
        DirectCast(pi, CodePropertyInfo).Parameters.Add(New CodeParameter("Type", "SESSION_TRACK", False))
      End With
      ISchema.Add(pi)
      pi = New StringValuePropertyInfo

      With pi
        ' No ColumnName is set, so this property maps to no table column; the value comes from the
        ' item's _SessionSummary field.
        .Name = "SessionSummary"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "Session Summary"
        .Description = "SessionSummary"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly

      End With
      ISchema.Add(pi)
      pi = New ObjectValuePropertyInfo

      With pi
        ' Also unmapped; the item serves it from _ParentTrackList.
        .Name = "ParentTrackList"
        .Type = GetType(ICodeList)
        .PropertyType = PropertyTypeEnum.DataProperty
        .Caption = "ParentTrackList"
        .Description = "ParentTrackList"
        .IsValueType = True
        .AccessModifier = AccessModifiers.ReadOnly

      End With
      ISchema.Add(pi)
      Me.Schemas.Add(ISchema)
    End Sub


    ''' <summary>
    ''' Finds a public static PropertyDescriptors method on the resolved item type, including
    ''' inherited ones, and invokes it. Only if no such method exists does it fall back to
    ''' TypeDescriptor.GetProperties for that type.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim c As PropertyDescriptorCollection = Nothing
      Dim m As MethodInfo = Nothing
      Dim MemberType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack))
      m = MemberType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Static Or BindingFlags.Public)
      If m Is Nothing Then
        c = TypeDescriptor.GetProperties(MemberType)
      Else
        c = CType(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
      Return c
    End Function


#End Region

  End Class

  <Serializable()> _
  <Description("Meeting Session Product Track")> _
  Partial Public Class MeetingSessionProductTrack
    Inherits BusinessObject
    Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack

    ''' <summary>
    ''' Friend so other code in the assembly can fill these. SessionSummary starts as an empty
    ''' string and ParentTrackList as Nothing until assigned.
    ''' </summary>
    Friend _SessionSummary As String = String.Empty
    Friend _ParentTrackList As ICodeList

#Region "Constructors"
    Public Sub New()
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes no data row, so the item starts without loaded column values.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)

    End Sub
    ''' <summary>
    ''' Builds the item from an existing row owned by the container.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)

    End Sub
    ''' <summary>
    ''' Builds the item from a schema alone, without a container.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)

    End Sub
#End Region


#Region "Deserialization Constructor"

    'Supports remoting
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      ' Restores state from serialized data so the item can cross remoting boundaries.
      MyBase.New(info, context)

    End Sub
#End Region

#Region "Callback Properties"

#End Region

#Region "Property Overrides"
    ''' <summary>
    ''' Links the item back to its collection type, the same one that defines the schema.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(MeetingSessionProductTracks)
      End Get
    End Property
#End Region

#Region "Custom Method Declarations"

#End Region

#Region "Control Helper Methods"
#Region "ProductId"
    ''' <summary>
    ''' The value is stored in the base under the schema name "ProductId", so renaming either side
    ''' breaks the link.
    ''' </summary>
    Overridable Property ProductId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.ProductId
      Get
        Return CType(Getter("ProductId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

#End Region
#Region "SessionTrackCode"
    Overridable Property SessionTrackCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.SessionTrackCode
      Get
        Return CType(Getter("SessionTrackCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("SessionTrackCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' The getter passes True to Getter to get the code's string form instead of the code object.
    ''' The setter looks Value up in the list of the currently assigned code, so a code must already
    ''' be set before the string is assigned.
    ''' </summary>
    Property SessionTrackCodeString() As String Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.SessionTrackCodeString
      Get
        Return CType(Getter("SessionTrackCode", True), String)
      End Get
      Set(ByVal Value As String)
        Me.SessionTrackCode = SessionTrackCode.List.Item(Value).ToCodeObject

      End Set
    End Property

#End Region
#Region "ParentProductId"
    Overridable Property ParentProductId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.ParentProductId
      Get
        Return CType(Getter("ParentProductId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("ParentProductId", Value)
      End Set
    End Property

#End Region
#Region "AddedBy"
    ''' <summary>
    ''' No setter is provided, so AddedBy can only be set by the base, for example while loading.
    ''' </summary>
    ReadOnly Overridable Property AddedBy() As String Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

#End Region
#Region "AddedOn"
    ReadOnly Overridable Property AddedOn() As Date Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

#End Region
#Region "ChangedBy"
    ReadOnly Overridable Property ChangedBy() As String Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

#End Region
#Region "ChangedOn"
    ReadOnly Overridable Property ChangedOn() As Date Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

#End Region
#Region "ConcurrencyId"
    ''' <summary>
    ''' Read-only here; the schema requires a value in the range -999999999999 to 999999999999.
    ''' </summary>
    ReadOnly Overridable Property ConcurrencyId() As Long Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

#End Region
#Region "SessionSummary"
    ''' <summary>
    ''' Returns the field directly and bypasses Getter, because the schema gives this property no
    ''' column.
    ''' </summary>
    ReadOnly Overridable Property SessionSummary() As String Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.SessionSummary
      Get
        Return Me._SessionSummary
      End Get
    End Property

#End Region
#Region "ParentTrackList"
    ''' <summary>
    ''' Nothing until code in the assembly assigns _ParentTrackList.
    ''' </summary>
    ReadOnly Overridable Property ParentTrackList() As ICodeList Implements CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack.ParentTrackList
      Get
        Return Me._ParentTrackList
      End Get
    End Property

#End Region
    ''' <summary>
    ''' Returns the bindable properties of the resolved item type in a fixed order: the eight listed
    ''' names come first, in list order, and any other properties follow them in name order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim propList As String() = New String() {"ProductId", _
                                                "SessionTrackCode", _
                                                "ParentProductId", _
                                                "AddedBy", _
                                                "AddedOn", _
                                                "ChangedBy", _
                                                "ChangedOn", _
                                                "ConcurrencyId"}


      ' Only properties marked Bindable(True) are kept by the type cache lookup.
      Dim attributes() As Attribute = {New BindableAttribute(True)}

      Dim c As PropertyDescriptorCollection
      c = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack)), attributes)
      Return c.Sort(propList)

    End Function


#End Region
  End Class

End Namespace
