Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.Exceptions
Imports CALNENIX.API.Interfaces
Namespace OrderInfo

    ''' <summary>
    ''' collection of order transfer sub products.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindable(True)>
    Public Class OrderTransferSubProducts : Inherits BindingList(Of IOrderTransferSubProduct) : Implements IOrderTransferSubProducts

#Region " Events "
        ''' <summary>
        ''' Exposes the protected OnListChanged so callers can tell bound controls about changes
        ''' that adding or clearing does not report, such as an edited item.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As ListChangedEventArgs)
            MyBase.OnListChanged(e)
        End Sub

#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Dispose Methods
        ''' </summary>
        ''' <remarks>
        ''' Clears the current collection of all existing items 
        ''' </remarks>
        Public Overloads Sub Dispose() Implements IOrderTransferSubProducts.Dispose
            ' Clear raises one Reset notification, so bound controls refresh once.
            MyBase.Clear()
        End Sub

        ''' <summary>
        ''' Empties the list without disposing any item.
        ''' </summary>
        Public Sub Reset() Implements IOrderTransferSubProducts.Reset
            MyBase.Clear()
        End Sub

        ''' <summary>
        ''' Overrides the Base Class method.
        ''' </summary>
        ''' <param name="OrderTransferSubProduct">an Order Transfer SubProduct object</param>
        ''' <remarks>
        ''' calls the Base Class method to add a OrderTransferSubProduct to the current collection.
        ''' </remarks>
        Public Overloads Sub Add(OrderTransferSubProduct As IOrderTransferSubProduct) Implements IOrderTransferSubProducts.Add
            ' The back-reference is set before the base Add, so it is in place when the ItemAdded
            ' notification fires. A Nothing argument throws here and nothing is added.
            OrderTransferSubProduct.Container = Me
            MyBase.Add(OrderTransferSubProduct)
        End Sub

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Default Property - Override Base Class Item Property
        ''' </summary>
        ''' <value>item index value.</value>
        ''' <returns>OrderTransferSubProduct interface object.</returns>
        ''' <remarks>
        ''' checks if <see cref="MyBase.Count"/> to ensure valid range value. 
        ''' </remarks>
        Default Public Overloads ReadOnly Property Item(Index As Integer) As IOrderTransferSubProduct Implements IOrderTransferSubProducts.Item
            Get
                ' Valid indexes run from 0 to Count - 1. With 3 items, 0 to 2 return an item,
                ' while 3 or -1 throws.
                If (Index >= 0 And Index < Count) Then
                    Return MyBase.Items(Index)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.ApplicationError)
                End If
            End Get
        End Property

#End Region

    End Class
End Namespace
