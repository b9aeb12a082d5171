' Exposes the collection's inner item list, a bulk load, and explicit implementations that settle
' Clear and IsReadOnly for the interface. BulkLoad writes straight into the inner list, then
' raises a single Reset so bound controls reread everything once.
Imports System.ComponentModel

Namespace API.Core

#Region " Interface "

    Partial Public Interface IBusinessObjectCollection
        Inherits IList(Of IBusinessObject)

        ''' <summary>
        ''' Both list bases declare Clear and IsReadOnly; declaring them here keeps calls through
        ''' this interface unambiguous.
        ''' </summary>
        Shadows Sub Clear()
        Shadows ReadOnly Property IsReadOnly() As Boolean

    End Interface

#End Region

    Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, ITypedList, System.Xml.Serialization.IXmlSerializable, System.Runtime.Serialization.ISerializable

#Region " Properties "

        Public ReadOnly Property BusinessObjectList() As List(Of IBusinessObject)
            Get
                ' Changes made through this list raise no ListChanged events.
                Return Me.Items
            End Get
        End Property
        Public Property CollectionType As Type

#End Region

#Region "Methods"

        Public Sub BulkLoad(Data As BusinessObjectCollection)
            ' Adding to the inner list skips per-item add events and duplicate checks.
            Me.BusinessObjectList.AddRange(Data.Items)
            Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
        End Sub
#End Region

#Region "IBusinessObjectCollection"
        Private Sub ClearList() Implements IBusinessObjectCollection.Clear
            Me.Clear()
        End Sub

        Private ReadOnly Property IsListReadOnly() As Boolean Implements IBusinessObjectCollection.IsReadOnly
            Get
                ' Read through the non-generic IList view of the inherited list.
                Return CType(Me, IList).IsReadOnly
            End Get
        End Property
#End Region
    End Class

End Namespace
