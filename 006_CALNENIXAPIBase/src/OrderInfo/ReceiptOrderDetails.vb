' Keeps cancellation receipt detail items in a bindable list that carries an organization and unit
' context. Add passes items into the list unchanged, and Item checks the index. Both Dispose and
' Reset just empty the list.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Imports CALNENIX.Common
Imports CALNENIX.Exceptions


Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.Interfaces
Imports CALNENIX.API.Generated

Namespace OrderInfo

    <Serializable(), ListBindable(True), Category("CALNENIX"), Description("Cancellations"), Bindable(True)>
    Public Class ReceiptOrderDetails
        Inherits BindingList(Of CALNENIX.API.Core.ICancellationOrderReceiptDetail)
        Implements CALNENIX.API.Core.ICancellationOrderReceiptDetails


        Private _BusinessContext As CALNENIX.API.Core.BusinessContext


        ''' <summary>
        ''' Only clears the list; the items themselves are not disposed or altered.
        ''' </summary>
        Public Sub Dispose() Implements ICancellationOrderReceiptDetails.Dispose
            MyBase.Clear()
        End Sub

        Public Sub Reset() Implements ICancellationOrderReceiptDetails.Reset
            Me.Clear()
        End Sub

        Public Overloads Sub Add(ByVal oReceiptOrderDetail As ICancellationOrderReceiptDetail) Implements ICancellationOrderReceiptDetails.Add
            ' Passes the item straight to the base list without setting Container or any other
            ' property on it.
            MyBase.Add(oReceiptOrderDetail)
        End Sub

        ''' <summary>
        ''' An index out of range raises a CalnenixException with Warning severity.
        ''' </summary>
        Public Overloads ReadOnly Property Item(ByVal Index As Integer) As ICancellationOrderReceiptDetail Implements ICancellationOrderReceiptDetails.Item
            Get
                ' Valid indexes run from 0 to Count-1, so with two items an index of 2 throws.
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items.Item(Index)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.Warning)
                End If

            End Get

        End Property

        ''' <summary>
        ''' Initializes a new instance of the ReceiptOrderDetails class.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            ' This is the only place the context is set; BusinessContext returns it read-only.
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)


        End Sub

        Public ReadOnly Property BusinessContext As BusinessContext Implements ICancellationOrderReceiptDetails.BusinessContext
            Get

                Return _BusinessContext
            End Get

        End Property

    End Class
End Namespace
