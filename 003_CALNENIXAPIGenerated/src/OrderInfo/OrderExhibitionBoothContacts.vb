' Holds order exhibition booth contact records as a typed collection on top of
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete types at runtime. Fill, Add, AddNew, CreateNew, Remove and the Item indexer wrap
' the base members and cast results to IOrderExhibitionBoothContact. Fill replaces the filter with
' a single id criterion before loading. The column and relationship schema lives in the partial
' class's schema file.
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
 
 Namespace OrderInfo
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of OrderExhibitionBoothContact objects.")> _
Partial Public Class OrderExhibitionBoothContacts
  Inherits BusinessObjectCollection
  Implements IOrderExhibitionBoothContacts

#Region " Constructors "

  Public Sub New()
  End Sub

  Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
    MyBase.New(OrgId, OrgUnitId)
  End Sub

  Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
    MyBase.New(Name, ParentObject)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; hands the serialization data to the base so the Serializable
  ''' collection can be rebuilt.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Business Methods "

#End Region

#Region " Validation "

#End Region

#Region " Data Access "

#Region " Schema Definitions "

  ''' <summary>
  ''' Initialize the class with metadata.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' An already assigned name is kept, and only an empty name gets the default. The schema file's
    ' s.Name uses _ListInterface, which is assigned below, so this method must run before
    ' InitializeSchema.
    If Me.Name.Length = 0 Then Me.Name = "OrderExhibitionBoothContacts"
    Me.CALNENIXNamespace = Enumerations.NamespaceEnum.OrderInfo
    _ListInterface = GetType(IOrderExhibitionBoothContacts)
    ' The concrete list and item types come from the application's interface lookup, not from
    ' fixed classes, so whatever implementation the app maps to each interface is used.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(IOrderExhibitionBoothContact)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
  End Sub

#End Region

#End Region

#Region " Shared Methods "

#End Region

#Region " Change Tracking "

#End Region

#Region " Ugly Hacks "

  ''' <summary>
  ''' Return the item at the specified index.
  ''' </summary>
  ''' <param name="nIndex">Index position of item to return.</param>
  Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IOrderExhibitionBoothContact Implements IOrderExhibitionBoothContacts.Item
    Get
      ' An index outside 0 to Count-1 returns Nothing instead of throwing. For example, with 3
      ' items, index 3 or -1 yields Nothing.
      If (nIndex >= 0) And (nIndex < Items.Count) Then
        Return CType(MyBase.Item(nIndex), IOrderExhibitionBoothContact)
      Else
        Return Nothing
      End If
    End Get
  End Property

#End Region

#Region " Objects and Collections "

#Region " Supporting Child Classes "

#End Region

#Region " Collection Methods "

  Public Overridable Shadows Sub Fill(OrderExhibitionBoothContactId As Long) Implements IOrderExhibitionBoothContacts.Fill
    ' Reset discards criteria from any earlier call, so the load matches only this id. The key
    ' "OrderExhibitionBoothContactId" must equal the property Name declared in the schema.
    Filter.Reset()
    Filter.Add("OrderExhibitionBoothContactId", OrderExhibitionBoothContactId)
    MyBase.Fill()
  End Sub

#End Region

#Region " Add "

  Public Overloads Function Add(ByVal Item As IOrderExhibitionBoothContact) As Integer Implements IOrderExhibitionBoothContacts.Add
    MyBase.Add(Item)
    ' The returned index assumes the base appends at the end. For example, adding to a 2-item list
    ' returns 2.
    Return Count - 1
  End Function

#End Region

#Region " Add New "

  Public Overloads Function [AddNew]() As IOrderExhibitionBoothContact Implements IOrderExhibitionBoothContacts.AddNew
    Return CType(MyBase.AddNew(), IOrderExhibitionBoothContact)
  End Function

#End Region

#Region " Create New "

  Public Overloads Function CreateNew() As IOrderExhibitionBoothContact Implements IOrderExhibitionBoothContacts.CreateNew
    Dim o As IBusinessObject = MyBase.BaseCreateNew
    ' Unlike AddNew, the object comes from BaseCreateNew and is explicitly flagged as new before
    ' it is returned as the typed interface.
    o.IsNewObjectFlag = True
    Return CType(o, IOrderExhibitionBoothContact)
  End Function

#End Region

#Region " Remove "

  Public Overloads Sub Remove(ByVal Item As IOrderExhibitionBoothContact) Implements IOrderExhibitionBoothContacts.Remove
    MyBase.Remove(Item)
  End Sub

#End Region

#End Region

End Class
End Namespace
