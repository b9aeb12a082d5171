' Extends the generated workflow metadata entity so that a new row gets a SortOrder one higher
' than the highest used by other rows of the same notification in its container. The constructors
' only forward to the generated base. SetDefaults runs the base defaults before it computes the
' order, so NotificationId must already be positive by then, or the result is 1.
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports CALNENIX.Common

Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Core.Validation


Namespace NotificationServiceInfo
<Serializable> _
Public Class NotificationserviceNotificationWorkflowMetadata
    Inherits CALNENIX.API.Generated.NotificationServiceInfo.NotificationserviceNotificationWorkflowMetadata

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

        MyBase.New(info, context)

    End Sub

    Public Sub New()
        MyBase.New
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

        MyBase.New(Container)

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

        MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

        MyBase.New(Schema)

    End Sub

#End Region

#Region " Public methods "

    Public Overrides Sub SetDefaults()

        MyBase.SetDefaults()

        Me.SortOrder = GetNextSortOrder()

    End Sub

#End Region

    Private Function GetNextSortOrder() As Integer
        Dim sortList As List(Of CALNENIX.API.Core.IBusinessObject)

        ' srtTab(0) is the primary sort: SortOrder descending, then NotificationId descending. The
        ' first matching sibling found therefore holds the highest SortOrder.
        Dim srtTab(1) As ISortPropertyInfo
        srtTab(1) = New SortPropertyInfo("NotificationId", CALNENIX.Enumerations.SortDirection.Descending)
        srtTab(0) = New SortPropertyInfo("SortOrder", CALNENIX.Enumerations.SortDirection.Descending)
        sortList = Me.Container.GetSortedList(srtTab)

        ' Returns 1 when the list is Nothing, holds at most one entry, NotificationId is not
        ' positive, or no other row shares it. For example, siblings with orders 2 and 5 give 6.
        If sortList IsNot Nothing AndAlso sortList.Count > 1 AndAlso NotificationId > 0 Then
            For index As Integer = 0 To sortList.Count - 1
                With DirectCast(sortList(index), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)
                    If (.NotificationId = NotificationId) AndAlso (Not Utilities.StringsEqual(sortList(index).UniqueKey, Me.UniqueKey)) Then
                        Return (CType(sortList(index), CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata).SortOrder + 1)
                    End If
                End With

            Next
        End If
        Return 1
    End Function

End Class
End Namespace
