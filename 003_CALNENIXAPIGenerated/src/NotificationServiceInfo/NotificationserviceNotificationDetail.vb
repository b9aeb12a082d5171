' Represents one row of the NTS_NOTIFICATION_DETAIL table as a business object. Its ten
' column-backed properties read and write through the base class's name-keyed Getter and Setter.
' AttachmentTableFlag and PreventRecursion are held only in fields of this instance. The column
' layout, keys and defaults come from the schema that NotificationserviceNotificationDetails
' builds, and ContainerType points back to that collection. PropertyDescriptors hands data-binding
' code the bindable properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.Shared


Namespace NotificationServiceInfo

<Serializable(), _
ComponentModel.Description("Notificationservice Notification Detail")> Public Class NotificationserviceNotificationDetail
	Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail

    ''' <summary>
    ''' Backing store for AttachmentTableFlag, kept on the instance instead of going through Setter;
    ''' the schema gives this property no ColumnName.
    ''' </summary>
    Friend _AttachmentTableFlag As Boolean
    ''' <summary>
    ''' Backing store for PreventRecursion, likewise held on the instance with no ColumnName in the
    ''' schema.
    ''' </summary>
    Friend _PreventRecursion As Boolean

#Region " Class "

#Region " Constructors "

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Passes Nothing as the row, so the base gets a container but no DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor; all state restoration is left to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Tells the base which collection type holds these objects, tying each detail to
    ''' NotificationserviceNotificationDetails.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(NotificationserviceNotificationDetails)
        End Get
    End Property


#End Region

#Region " Properties "

    Public Overridable Property _
    NotificationId() As Long Implements INotificationserviceNotificationDetail.NotificationId
        Get
          ' The key string must match the Name given to this property in the collection's schema;
          ' if Getter returns Nothing, CType yields 0 for the Long.
          Return CType(Getter(“NotificationId”),Long)
        End Get
        Set (ByVal Value As Long)
          Setter(“NotificationId”, Value)
        End Set
    End Property

    Public Overridable Property _
    NotificationDetailId() As Long Implements INotificationserviceNotificationDetail.NotificationDetailId
        Get
          Return CType(Getter(“NotificationDetailId”),Long)
        End Get
        Set (ByVal Value As Long)
          Setter(“NotificationDetailId”, Value)
        End Set
    End Property

    Public Overridable Property _
    TableName() As String Implements INotificationserviceNotificationDetail.TableName
        Get
          Return CType(Getter(“TableName”),String)
        End Get
        Set (ByVal Value As String)
          Setter(“TableName”, Value)
        End Set
    End Property

    Public Overridable Property _
    TableOrder() As Integer Implements INotificationserviceNotificationDetail.TableOrder
        Get
          Return CType(Getter(“TableOrder”),Integer)
        End Get
        Set (ByVal Value As Integer)
          Setter(“TableOrder”, Value)
        End Set
    End Property

    Public Overridable Property _
    ActiveFlag() As Boolean Implements INotificationserviceNotificationDetail.ActiveFlag
        Get
          Return CType(Getter(“ActiveFlag”),Boolean)
        End Get
        Set (ByVal Value As Boolean)
          Setter(“ActiveFlag”, Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency values are exposed read-only, and this class never calls Setter
    ''' for them.
    ''' </summary>
    Public Overridable ReadOnly _
    Property AddedBy() As String Implements INotificationserviceNotificationDetail.AddedBy
        Get
          Return CType(Getter(“AddedBy”),String)
        End Get
    End Property

    Public Overridable ReadOnly _
    Property AddedOn() As DateTime Implements INotificationserviceNotificationDetail.AddedOn
        Get
          Return CType(Getter(“AddedOn”),DateTime)
        End Get
    End Property

    Public Overridable ReadOnly _
    Property ChangedBy() As String Implements INotificationserviceNotificationDetail.ChangedBy
        Get
          Return CType(Getter(“ChangedBy”),String)
        End Get
    End Property

    Public Overridable ReadOnly _
    Property ChangedOn() As DateTime Implements INotificationserviceNotificationDetail.ChangedOn
        Get
          Return CType(Getter(“ChangedOn”),DateTime)
        End Get
    End Property

    Public Overridable ReadOnly _
    Property ConcurrencyId() As Long Implements INotificationserviceNotificationDetail.ConcurrencyId
        Get
          Return CType(Getter(“ConcurrencyId”),Long)
        End Get
    End Property
    ''' <summary>
    ''' Unlike the column properties, reads and writes the Friend field directly and bypasses Getter
    ''' and Setter.
    ''' </summary>
    Public Overridable Property AttachmentTableFlag() As Boolean Implements INotificationserviceNotificationDetail.AttachmentTableFlag
        Get
          Return _AttachmentTableFlag
        End Get
        Set (ByVal Value As Boolean)
          _AttachmentTableFlag = Value
        End Set
    End Property

    Public Overridable Property PreventRecursion() As Boolean Implements INotificationserviceNotificationDetail.PreventRecursion
        Get
          Return _PreventRecursion
        End Get
        Set (ByVal Value As Boolean)
          _PreventRecursion = Value
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Always throws, whatever NewTableOrderNumber is, so the -1 default is never used here.
    ''' </summary>
    Public Overridable Sub MoveTableOrderDown(Optional ByVal NewTableOrderNumber As Integer = - 1) Implements INotificationserviceNotificationDetail.MoveTableOrderDown
        Throw New NotImplementedException(" MoveTableOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Always throws, just like MoveTableOrderDown.
    ''' </summary>
    Public Overridable Sub MoveTableOrderUp(Optional ByVal NewTableOrderNumber As Integer = - 1) Implements INotificationserviceNotificationDetail.MoveTableOrderUp
        Throw New NotImplementedException(" MoveTableOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    ''' <summary>
    ''' Asks App.TypeCache for the properties marked Bindable(True) on the concrete type resolved
    ''' from the item interface, then sorts them by the name list.
    ''' </summary>
    Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
        ' New String(9) allocates ten slots, indexes 0 to 9, one for each column-backed property;
        ' the two transient flags are not in the list.
        Dim fieldnames As String() = New String(9) {}
        fieldnames(0) = “NotificationId”
        fieldnames(1) = “NotificationDetailId”
        fieldnames(2) = “TableName”
        fieldnames(3) = “TableOrder”
        fieldnames(4) = “ActiveFlag”
        fieldnames(5) = “AddedBy”
        fieldnames(6) = “AddedOn”
        fieldnames(7) = “ChangedBy”
        fieldnames(8) = “ChangedOn”
        fieldnames(9) = “ConcurrencyId”
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationDetail)), New Attribute(){New System.ComponentModel.BindableAttribute(True)}).Sort(fieldnames)
    End Function
#End Region
End Class
End Namespace
