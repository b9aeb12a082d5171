' Keeps a per-product ordering of related links inside their shared container. A new row copies
' the root product's Subsystem and is placed after the current highest sort position. Moving up or
' down finds the nearest link of the same ProductId and swaps the two SortOrder values through
' SetNewSortOrder. Sort orders therefore need not be contiguous.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
  <Serializable()> _
  Public Class ProductRelatedLink
    Inherits CALNENIX.API.Generated.ProductInfo.ProductRelatedLink

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Overrides Sub MoveSortOrderDown()
      ' Only links with the same ProductId count as neighbours. With orders 1, 3, 5, moving the
      ' 3-link down picks 5, the smallest value above it. The swap leaves the other link at 3 and
      ' this one at 5.
      If Me.SortOrder <> GetMaxSortOrder() Then
        Dim newSortOrder As Integer = (From p As IProductRelatedLink In Me.Container.Cast(Of Object).Select(Function(obj) DirectCast(obj, IProductRelatedLink)).Where(Function(obj) obj.SortOrder > Me.SortOrder AndAlso obj.ProductId = Me.ProductId) Select p.SortOrder).Min
        SetNewSortOrder(newSortOrder)
      End If
    End Sub

    ''' <summary> Swap sort order with object immediately before this one </summary>
    Public Overrides Sub MoveSortOrderUp()
      ' Targets the largest same-product order below this one. With 1, 3, 5, the 3-link trades
      ' places with the 1-link.
      If Me.SortOrder <> GetMinSortOrder() Then
        Dim newSortOrder As Integer = (From p As IProductRelatedLink In Me.Container.Cast(Of Object).Select(Function(obj) DirectCast(obj, IProductRelatedLink)).Where(Function(obj) obj.SortOrder < Me.SortOrder AndAlso obj.ProductId = Me.ProductId) Select p.SortOrder).Max
        SetNewSortOrder(newSortOrder)
      End If
    End Sub


    Private Sub SetNewSortOrder(ByVal newSortOrder As Integer)
      ' Only the first link holding newSortOrder is swapped. If none matches, both orders stay
      ' unchanged.
      Dim p As IProductRelatedLink = Me.Container.Cast(Of Object).Select(Function(obj) DirectCast(obj, IProductRelatedLink)).FirstOrDefault(Function(obj) obj.SortOrder = newSortOrder AndAlso obj.ProductId = Me.ProductId)
      If Not p Is Nothing Then
        p.SortOrder = Me.SortOrder
        Me.SortOrder = newSortOrder
      End If
    End Sub


    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      ' Requires the root object to be a Product; any other root type makes DirectCast throw.
      Me.Subsystem = DirectCast(Me.RootObject, Product).Subsystem
      ' Fills the string from the code object only when the string is still empty, so an existing
      ' string is kept.
      If Not Me.PlacementCode Is Nothing AndAlso Not String.IsNullOrEmpty(Me.PlacementCode.Code) AndAlso String.IsNullOrEmpty(Me.PlacementCodeString) Then
        Me.PlacementCodeString = Me.PlacementCode.Code
      End If
      ' A container count of one is treated as the first link. Otherwise the row goes after the
      ' current maximum, so existing orders 1 to 4 give 5.
      If Not Me.Container Is Nothing AndAlso Me.Container.Count = 1 Then
        Me.SortOrder = 1
      Else
        Me.SortOrder = GetMaxSortOrder() + 1
      End If
    End Sub

    Private Function GetMaxSortOrder() As Integer
      ' Returns 0 for a missing or empty container. Otherwise it returns the highest SortOrder
      ' among links of this ProductId.
      If Not Me.Container Is Nothing AndAlso Me.Container.Count >= 1 Then
        Return (From p As IProductRelatedLink In Me.Container.Cast(Of Object).Select(Function(obj) DirectCast(obj, IProductRelatedLink)).Where(Function(obj) obj.ProductId = Me.ProductId) Select p.SortOrder).Max
      End If
      Return 0
    End Function
    Private Function GetMinSortOrder() As Integer
      ' Mirrors GetMaxSortOrder but returns the lowest same-product SortOrder, or 0 when there are
      ' no items.
      If Not Me.Container Is Nothing AndAlso Me.Container.Count >= 1 Then
        Return (From p As IProductRelatedLink In Me.Container.Cast(Of Object).Select(Function(obj) DirectCast(obj, IProductRelatedLink)).Where(Function(obj) obj.ProductId = Me.ProductId) Select p.SortOrder).Min
      End If
      Return 0

    End Function
  End Class
End Namespace
