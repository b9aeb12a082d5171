' Pairs a list type and an item type for the SUB670_SKIPPED_RECORDS table on the CALNENIX
' business-object base classes. InitializeClass sets the name, the namespace and the
' interface-mapped list and item types. InitializeSchema then registers a schema holding only a
' name, caption, table name and object type, with no property infos. The item class defines no
' data properties of its own. The list's PropertyDescriptors locates the item's shared
' PropertyDescriptors by reflection, and that method has no preferred property order to apply.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace SubscriptionInfo

<Serializable(), ComponentModel.Bindable(True), Global.System.ComponentModel.Description("A collection of SUB670 Skipped Records objects"), ComponentModel.ListBindable(True)> _
Public Class SUB670SkippedRecordsList
Inherits Global.CALNENIX.API.Core.BusinessObjectCollection
Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecordsList

#Region " Constructors "
  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As Global.CALNENIX.API.Core.IBusinessObject)
    MyBase.new(Name, ParentObject)
  End Sub

  Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


#End Region

#Region " Class Overrides "
    Protected Overrides Sub InitializeClass()
        ' A default name is set only when none is assigned. _ListInterface must be filled here
        ' before InitializeSchema reads its FullName.
        If Me.Name.Length = 0 Then Me.Name = "SUB670SkippedRecordsList"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo
        _ListInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecordsList)
        _ListType = CALNENIX.Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords)
        _ItemType = CALNENIX.Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub
#End Region

#Region " Public Members "
  Public Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords
    Get
      ' Out-of-range indexes such as -1 or Count return Nothing instead of throwing.
      If nIndex >= 0 And nIndex < Items.Count Then Return CType(Items(nIndex), Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords)
      Return Nothing
    End Get
  End Property
  Public Shadows Function Add(ByVal Item As Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords) As Integer
    MyBase.Add(Item)
    ' Returns Count - 1 after the base Add, so adding to an empty list returns 0.
    Return Me.Count - 1
  End Function

  Public Shadows Function AddNew() As Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords
    Return CType(MyBase.AddNew(), Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords)
  End Function

  Public Shadows Function CreateNew() As Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords
    Dim br As Global.CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()
    ' The object from BaseCreateNew is flagged as new before being returned as
    ' ISUB670SkippedRecords.
    br.IsNewObjectFlag = True
    Return CType(br, Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords)
  End Function

  Public Shadows Sub Remove(ByVal Item As Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords)
    MyBase.Remove(Item)
  End Sub

#End Region

#Region " Schema "
    Protected Overrides Sub InitializeSchema()

    Dim s As Global.CALNENIX.API.Core.ISchema

    s = New CALNENIX.API.Core.Schema()

    ' No PropertyInfo is added, so this schema names the table but declares no columns, keys or
    ' value rules.
    With s
        .Name = Me._ListInterface.FullName
        .ItemCaption = "SUB670 Skipped Records"
        .TableName = "SUB670_SKIPPED_RECORDS"
        .DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
      End With
      Schemas.Add(s)
    End Sub
#End Region

  ''' <summary>
  ''' Calls the concrete item type's public shared, parameterless PropertyDescriptors if reflection
  ''' finds one; otherwise it falls back to TypeDescriptor.GetProperties for that type.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim mi As System.Reflection.MethodInfo
    Dim t As System.Type = CALNENIX.Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords))
    mi = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(t)
    Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function

End Class

<Serializable(), Global.System.ComponentModel.Description("SUB670 Skipped Records")> _
Public Class SUB670SkippedRecords
  Inherits Global.CALNENIX.API.Core.BusinessObject
  Implements Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords

  Public Sub New()
    MyBase.New()
  End Sub
  Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub
  Public Sub New(ByVal Container As Global.CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub
  Public Sub New(ByVal Schema As Global.CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub


  Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


  ''' <summary>
  ''' Links each item back to SUB670SkippedRecordsList as its collection type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(SUB670SkippedRecordsList)
    End Get
  End Property

  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    ' BindableOnly(-1) declares an empty array, so Sort gets no explicit order and applies only
    ' its default sort by property name to whatever bindable descriptors TypeCache returns.
    Dim BindableOnly(-1) as String
    Dim arr(0) as Attribute
    arr(0) = New System.ComponentModel.BindableAttribute(True)
    Dim pdc As System.ComponentModel.PropertyDescriptorCollection = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(Global.CALNENIX.API.SubscriptionInfo.ISUB670SkippedRecords)), arr)
    Return pdc.Sort(BindableOnly)
  End Function

End Class


End Namespace
