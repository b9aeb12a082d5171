' Holds one uploaded product file, splits an assigned path into a stored file name and a display
' name, and keeps the files of one product in a sort order. BuildRow gives a new row the next sort
' number among rows in Container that share its ProductId. MoveSortOrderUp and MoveSortOrderDown
' find the nearest sort number above or below, then SetNewSortOrder swaps values with the row
' holding it. GetMaxSortOrder and GetMinSortOrder scan the same Container, so every reordering
' step depends on Container holding the sibling files.
Imports System.IO
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload

Namespace ProductInfo
<Serializable()>
Public Class ProductFile
    Inherits CALNENIX.API.Generated.ProductInfo.ProductFile
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
        ' Only this constructor sets the upload flag. The other constructors leave it at the False
        ' given by the field initializer.
        _IsFileUploadRequired = True
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)

    End Sub
    Dim _IsFileUploadRequired As Boolean = False
    Public Overrides Property IsFileUploadRequired() As Boolean
        Get
            Return _IsFileUploadRequired
        End Get
        Set(ByVal Value As Boolean)
            _IsFileUploadRequired = Value
        End Set
    End Property

    Public Overrides Property FileSpec() As String
        Get
            Return MyBase.FileSpec
        End Get
        Set(ByVal Value As String)
            ' The full path goes to FilePath, and FileSpec keeps only the name. For example,
            ' "C:\docs\manual.v2.pdf" gives FileSpec "manual.v2.pdf" and DisplayName "manual.v2".
            FilePath = Value
            Dim fileName As String = Path.GetFileName(Value)
            ' When Value ends in a path separator, GetFileName returns an empty name, so the whole
            ' value is used instead.
            If String.IsNullOrEmpty(fileName) Then
                fileName = Value
            End If
            MyBase.FileSpec = fileName
            ' InStrRev returns the 1-based position of the last dot, or 0 when there is none.
            ' ".hidden" gives 1, and Left with length 0 yields an empty DisplayName.
            Dim dotPosition As Integer = InStrRev(fileName, ".")
            If dotPosition > 0 Then
                DisplayName = Left(fileName, dotPosition - 1)
            Else
                DisplayName = fileName
            End If
        End Set
    End Property

    Public Overrides Sub MoveSortOrderDown()
        ' The last row cannot move down. With sort orders 1, 3 and 7, the row at 3 takes the
        ' smallest larger value, 7, and swaps with that row.
        If SortOrder <> GetMaxSortOrder() Then
            Dim newSortOrder As Integer = (From ProductFile As IProductFile In Container
                Where ProductFile.SortOrder > SortOrder AndAlso
                        ProductFile.ProductId = ProductId
                Select ProductFile.SortOrder).Min()
            SetNewSortOrder(newSortOrder)
        End If
    End Sub

    Public Overrides Sub MoveSortOrderUp()
        ' The mirror of MoveSortOrderDown: it takes the largest sort order below this row's own,
        ' among rows of the same product.
        If SortOrder <> GetMinSortOrder() Then
            Dim newSortOrder As Integer = (From ProductFile As IProductFile In Container
                Where ProductFile.SortOrder < SortOrder AndAlso
                        ProductFile.ProductId = ProductId
                Select ProductFile.SortOrder).Max()
            SetNewSortOrder(newSortOrder)
        End If
    End Sub

    Private Sub SetNewSortOrder(ByVal newSortOrder As Integer)
        ' If no sibling holds the target number, nothing changes. Otherwise both rows trade
        ' values, so no duplicate numbers are introduced.
        Dim oldSortOrderProductFile As IProductFile = (From ProductFile As IProductFile In Container
            Where ProductFile.SortOrder = newSortOrder AndAlso
                    ProductFile.ProductId = ProductId
            Select ProductFile).FirstOrDefault()
        If oldSortOrderProductFile IsNot Nothing Then
            oldSortOrderProductFile.SortOrder = SortOrder
            SortOrder = newSortOrder
        End If
    End Sub

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        ' A container holding exactly one item starts at 1. Otherwise the row gets one past the
        ' current highest sort order for the same product.
        If Container IsNot Nothing AndAlso Container.Count = 1 Then
            SortOrder = 1
        Else
            SortOrder = GetMaxSortOrder() + 1
        End If
    End Sub

    Private Function GetMaxSortOrder() As Integer
        Dim maxSortOrder As Integer = 0
        ' A missing or empty container yields 0, so BuildRow's "+ 1" still produces 1.
        If Container IsNot Nothing AndAlso Container.Count >= 1 Then
            maxSortOrder = (From ProductFile As IProductFile In Container
                Where ProductFile.ProductId = ProductId
                Select ProductFile.SortOrder).Max
        End If
        Return maxSortOrder
    End Function

    Private Function GetMinSortOrder() As Integer
        Dim minSortOrder As Integer = 0
        If Container IsNot Nothing AndAlso Container.Count >= 1 Then
            minSortOrder = (From ProductFile As IProductFile In Container
                Where ProductFile.ProductId = ProductId
                Select ProductFile.SortOrder).Min
        End If
        Return minSortOrder
    End Function

End Class
End Namespace
