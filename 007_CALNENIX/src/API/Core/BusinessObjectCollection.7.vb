Imports System.ComponentModel

Namespace API.Core

#Region " Interface "

    Public Interface IBusinessObjectCollection
        Inherits IList(Of IBusinessObject)

    End Interface

#End Region

    <Serializable, ListBindable(True), Bindable(True)> Partial Public MustInherit Class BusinessObjectCollection
        Inherits BindingList(Of IBusinessObject)
        Implements IBusinessObjectCollection, ITypedList, System.Xml.Serialization.IXmlSerializable, System.Runtime.Serialization.ISerializable

#Region " Properties "

        Public ReadOnly Property BusinessObjectList() As List(Of IBusinessObject)
            Get
                Return Me.Items
            End Get
        End Property
        Public Property CollectionType As Type

#End Region

#Region "Methods"

        Public Sub BulkLoad(Data As BusinessObjectCollection)
            Me.BusinessObjectList.AddRange(Data.Items)
            Me.OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
        End Sub
#End Region

#Region "ITypedList"
        Function GetListName(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As String Implements System.ComponentModel.ITypedList.GetListName
            Return ("Business Object Collection")
        End Function
        Function GetItemProperties(ByVal listAccessors() As System.ComponentModel.PropertyDescriptor) As System.ComponentModel.PropertyDescriptorCollection Implements System.ComponentModel.ITypedList.GetItemProperties
            Return TypeDescriptor.GetProperties(GetType(Milerel.DataServices.Common.ServiceInfoDefinition.Property))
        End Function
#End Region
    End Class

End Namespace
