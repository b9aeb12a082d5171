Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace NotificationServiceInfo

#Region " NotificationserviceNotificationWorkflowMetadata Class "

	''' <summary>
	''' The Notificationservice Notification Workflow Metadata class holds the properties of a single Notificationservice
	''' Notification Workflow Metadata object.
	''' </summary>
    <Serializable()> _
    <System.ComponentModel.Description("Notificationservice Notification Workflow Metadata")> _
    Public Class NotificationserviceNotificationWorkflowMetadata
        Inherits _
            CALNENIX.API.Core.BusinessObject
            Implements _
                CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata

#Region " Object Initialization "

		''' <summary>
		''' Creates an instance of a Notificationservice Notification Workflow Metadata.
		''' </summary>
		Public Sub New()
			' Starts with no container and no row, so the property getters have nothing stored
			' behind them until the base class supplies data.
			MyBase.New()
		End Sub

		''' <summary>
		''' Creates an instance of a Notificationservice Notification Workflow Metadata.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			' Passes Nothing as the row, so the instance belongs to the container but has no
			' backing data row yet.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Creates an instance of a Notificationservice Notification Workflow Metadata.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates an instance of a Notificationservice Notification Workflow Metadata.
		''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " De-Serialization Constructor "

        ''' <summary>
        ''' This constructor is the one .NET serialization calls to rebuild the object. If it is
        ''' removed, the object can no longer be deserialized while the base keeps its own state in
        ''' SerializationInfo.
        ''' </summary>
        Public Sub New(
          ByVal info As SerializationInfo,
          ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Object Identity "

		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				' Ties this item type to its collection type. The value must name the matching
				' plural class, or code that builds containers from items gets the wrong type.
				Return GetType(NotificationserviceNotificationWorkflowMetadatas)
			End Get
		End Property

#End Region

#Region " Properties "

		''' <summary>
		''' This value property displays the workflow metadata identifier. This is the unique identifier for the workflow metadata.
		''' </summary>
		Public Overridable Property WorkflowMetadataId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.WorkflowMetadataId
			Get
				' CLng turns Nothing into 0 but throws InvalidCastException on DBNull.Value, so a
				' null column surfaces here as an exception.
				Return CLng(Getter("WorkflowMetadataId"))
			End Get
			Set(ByVal Value As Long)
				Setter("WorkflowMetadataId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the notification identifier. This is the unique identifier of the notification.
		''' </summary>
		Public Overridable Property NotificationId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.NotificationId
			Get
				Return CLng(Getter("NotificationId"))
			End Get
			Set(ByVal Value As Long)
				Setter("NotificationId", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the database column name of the property in the data.
		''' </summary>
		Public Overridable Property DatabaseColumnName() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.DatabaseColumnName
			Get
				' CStr passes Nothing through as Nothing, so callers may get Nothing rather than
				' an empty string.
				Return CStr(Getter("DatabaseColumnName"))
			End Get
			Set(ByVal Value As String)
				Setter("DatabaseColumnName", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the API property name as it appears in the API.
		''' </summary>
		Public Overridable Property ApiPropertyName() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.ApiPropertyName
			Get
				Return CStr(Getter("ApiPropertyName"))
			End Get
			Set(ByVal Value As String)
				Setter("ApiPropertyName", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the sort order information of the metadata in the workflow.
		''' </summary>
		Public Overridable Property SortOrder() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.SortOrder
			Get
				Return CInt(Getter("SortOrder"))
			End Get
			Set(ByVal Value As Integer)
				Setter("SortOrder", Value)
			End Set
		End Property

		''' <summary>
		''' This value property displays the name of the person who created the metadata in the workflow.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.AddedBy
			Get
				' The audit fields and ConcurrencyId have no setter on this class, so callers can
				' read them but cannot assign them through this API.
				Return CStr(Getter("AddedBy"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the date when the metadata was added to the workflow.
		''' </summary>
		Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.AddedOn
			Get
				' CDate turns Nothing into Date.MinValue (1 January 0001) and throws on
				' DBNull.Value, so a missing date is not reported as Nothing.
				Return CDate(Getter("AddedOn"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the name of the person who changed the metadata in the workflow.
		''' </summary>
		Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the date when the metadata was changed in the workflow.
		''' </summary>
		Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property

		''' <summary>
		''' This value property displays the concurrency identifier that will be used to validate that the metadata hasn't been changed or edited outside of the current transaction.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property

#End Region

#Region " Static Property Descriptors "

		''' <summary>
		''' Returns Property Descriptors for dynamic property creation.
		''' </summary>
		''' <returns></returns>
		Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' The bound is 9, so the array holds 10 names. Adding a property to the ordering means
            ' raising this bound and adding a slot.
            Dim Filter(9) As String

			Filter(0) = "WorkflowMetadataId"
			Filter(1) = "NotificationId"
			Filter(2) = "DatabaseColumnName"
			Filter(3) = "ApiPropertyName"
			Filter(4) = "SortOrder"
			Filter(5) = "AddedBy"
			Filter(6) = "AddedOn"
			Filter(7) = "ChangedBy"
			Filter(8) = "ChangedOn"
			Filter(9) = "ConcurrencyId"

			Dim attributes(0) As System.Attribute

			attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Only properties marked Bindable(True) are returned. Sort(Filter) lists the named
            ' properties first, in array order, and any others after them in default order.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationWorkflowMetadata)), attributes).Sort(Filter)

		End Function

#End Region

    End Class

#End Region

End Namespace
