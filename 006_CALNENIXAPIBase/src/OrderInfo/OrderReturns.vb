Option Explicit On
Option Strict On
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.Exceptions
Imports CALNENIX.API.Interfaces

Namespace OrderInfo

    ''' <summary>
    ''' collection of order return lines.
    ''' </summary>
    <Serializable()>
    <Bindable(True)>
    <ListBindable(True)>
    Public Class OrderReturns : Inherits BindingList(Of IReturn) : Implements IReturns

#Region " Events "
        ''' <summary>
        ''' Lets callers raise a list-change notification that the protected OnListChanged would
        ''' otherwise keep internal.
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
        Public Overloads Sub Dispose() Implements IReturns.Dispose
            ' Clear sends a single Reset notification to bound controls.
            MyBase.Clear()
        End Sub
        ''' <summary>
        ''' Removes every line but disposes none of them.
        ''' </summary>
        Public Sub Reset() Implements IReturns.Reset
            MyBase.Clear()
        End Sub
        ''' <summary>
        ''' Overrides the Base Class method.
        ''' </summary>
        ''' <param name="oReturn">an Order_Return object</param>
        ''' <remarks>
        ''' calls the Base Class method to add an order return to the current collection.
        ''' </remarks>
        Public Overloads Sub Add(oReturn As IReturn) Implements IReturns.Add
            ' Container is assigned first so the line already points to this collection when
            ' ItemAdded is raised. A Nothing argument fails here before anything is added.
            oReturn.Container = Me
            MyBase.Add(oReturn)
        End Sub
#End Region

#Region " Public Properties "
        ''' <summary>
        ''' Default Property - Override Base Class Item Property
        ''' </summary>
        ''' <value>item index value.</value>
        ''' <returns>Order Return interface object.</returns>
        ''' <remarks>
        ''' checks if <see cref="MyBase.Count"/> to ensure valid range value. 
        ''' </remarks>
        Default Public Overloads ReadOnly Property Item(Index As Integer) As IReturn Implements IReturns.Item
            Get
                ' Accepts 0 through Count - 1 only. An empty list rejects every index, including
                ' 0.
                If (Index >= 0 And Index < Count) Then
                    Return MyBase.Items(Index)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.ApplicationError)
                End If
            End Get
        End Property
#End Region

        ''' <summary>
        ''' Each collection is created for one organization and unit, and there is no parameterless
        ''' constructor.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Read-only. The reference is assigned only in the constructor.
        ''' </summary>
        Public ReadOnly Property BusinessContext As BusinessContext Implements IReturns.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property
        Private _BusinessContext As BusinessContext
    End Class
End Namespace
