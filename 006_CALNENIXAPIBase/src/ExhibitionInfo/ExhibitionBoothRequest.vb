' Extends the generated booth request so that a request created inside a collection gets its
' default priority and request date, and so that its booth size is recalculated whenever either
' dimension changes. The default priority is one above the highest priority among the booth
' requests that the parent order detail lists by show. BoothSize is kept as a string holding
' Length times Width, rounded to two decimals.
Imports CALNENIX
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common


Namespace ExhibitionInfo
<Serializable()> _
Public Class ExhibitionBoothRequest
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionBoothRequest

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, Byval context as System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
        ' This runs after the base constructor, and SetNextPriority reads ParentObject. The
        ' priority therefore depends on the parent the object has at this point, and it falls back
        ' to 1 when that parent is not an order detail.
        Me.Priority = SetNextPriority()
        ' Only the date part of the server time is kept, so every request made on the same server
        ' day carries the same RequestDate.
        Me.RequestDate = [Global].App.ServerDateTime.Date
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Properties Overrides"

    Public Overrides Property Length() As Decimal
        Get
            Return MyBase.Length
        End Get
        Set(ByVal value As Decimal)
            MyBase.Length() = value
            ' Math.Round uses banker's rounding by default, so Length 3.5 and Width 2.25 give
            ' 7.875, which becomes "7.88". While the other dimension is still zero, the size is
            ' "0".
            Me.BoothSize() = CStr(Math.Round(Me.Length * Me.Width, 2))
        End Set
    End Property

    Public Overrides Property Width() As Decimal
        Get
            Return MyBase.Width
        End Get
        Set(ByVal value As Decimal)
            MyBase.Width() = value
            Me.BoothSize() = CStr(Math.Round(Me.Length * Me.Width, 2))
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns 1 when there is no parent, when the parent is not an IOrderDetail, or when it has no
    ''' requests; otherwise it returns the maximum plus one. For example, existing priorities 1, 3
    ''' and 2 yield 4.
    ''' </summary>
    Private Function SetNextPriority() As Integer
        Dim Priority As Integer = 0
        Dim oOrderDetail As IOrderDetail = Nothing
        If Not Me.ParentObject Is Nothing Then
            If TypeOf (Me.ParentObject) Is IOrderDetail Then
                oOrderDetail = CType(Me.ParentObject, IOrderDetail)
                If oOrderDetail.BoothRequestsByShow.Count > 0 Then
                    Priority = GetMaxPriority(oOrderDetail.BoothRequestsByShow)
                End If
            End If
        End If
        Return Priority + 1
    End Function

    ''' <summary>
    ''' This is a linear scan that starts from 0, so zero or negative priorities never raise the
    ''' result, and a collection holding only such values returns 0.
    ''' </summary>
    Private Function GetMaxPriority(ByVal oBoothRequests As IExhibitionBoothRequests) As Integer
        Dim MaxPriority As Integer = 0
        For Each oBothRequest As IExhibitionBoothRequest In oBoothRequests
            If MaxPriority < oBothRequest.Priority Then
                MaxPriority = oBothRequest.Priority
            End If
        Next
        Return MaxPriority
    End Function

#End Region
End Class
End Namespace
