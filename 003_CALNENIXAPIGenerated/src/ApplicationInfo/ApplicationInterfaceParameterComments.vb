Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ApplicationInfo

''' <summary>
''' One row of APP_INTERFACE_PARAMETER_COMMENTS. Every value goes through Getter and Setter by
''' property name, so these names must match the Name strings in the collection schema exactly.
''' </summary>
<Serializable(),
	Description("Application Interface Parameter Comments")>
	Public Class ApplicationInterfaceParameterComments
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments

#Region "Constructor(s)"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' The cast picks the DataRow overload. An untyped Nothing could match more than one
		' two-argument base constructor.
		MyBase.New(Container, CType(Nothing, System.Data.DataRow))
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

#Region "Properties"

	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' This returns the generated collection type directly, not one resolved through
			' App.GetAPITypeForInterface.
			Return GetType(CALNENIX.API.Generated.ApplicationInfo.ApplicationInterfaceParameterCommentes)
		End Get
	End Property

#Region "Subsystem Property"

	''' <summary>The Subsystem Property is a value property that returns the Subsystem.</summary>
	''' <returns>Returns a variable of type System.String.</returns>
	Public Overridable Shadows Property Subsystem() As String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.Subsystem
		Get
			Subsystem = Getter("Subsystem")
		End Get
		Set(ByVal Value As String)
			Setter("Subsystem", Value)
		End Set
	End Property
#End Region

#Region "ParameterName Property"

	''' <summary>The ParameterName Property is a value property that returns the ParameterName.</summary>
	''' <returns>Returns a variable of type System.String.</returns>
	Public Overridable Shadows Property ParameterName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.ParameterName
		Get
			ParameterName = Getter("ParameterName")
		End Get
		Set(ByVal Value As String)
			Setter("ParameterName", Value)
		End Set
	End Property
#End Region

#Region "Comments Property"

	''' <summary>The Comments Property is a value property that returns the Comments.</summary>
	''' <returns>Returns a variable of type System.String.</returns>
	Public Overridable Shadows Property Comments() As String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.Comments
		Get
			Comments = Getter("Comments")
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property
#End Region

#Region "AddedBy Property"

	''' <summary>The AddedBy Property is a value property that returns the AddedBy.</summary>
	''' <returns>Returns a variable of type System.String.</returns>
	Public Overridable Shadows ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.AddedBy
		Get
			' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have only a Getter on this
			' class, even though the schema marks them ReadWrite.
			AddedBy = Getter("AddedBy")
		End Get
	End Property
#End Region

#Region "AddedOn Property"

	''' <summary>The AddedOn Property is a value property that returns the AddedOn.</summary>
	''' <returns>Returns a variable of type System.DateTime.</returns>
	Public Overridable Shadows ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.AddedOn
		Get
			AddedOn = Getter("AddedOn")
		End Get
	End Property
#End Region

#Region "ChangedBy Property"

	''' <summary>The ChangedBy Property is a value property that returns the ChangedBy.</summary>
	''' <returns>Returns a variable of type System.String.</returns>
	Public Overridable Shadows ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.ChangedBy
		Get
			ChangedBy = Getter("ChangedBy")
		End Get
	End Property
#End Region

#Region "ChangedOn Property"

	''' <summary>The ChangedOn Property is a value property that returns the ChangedOn.</summary>
	''' <returns>Returns a variable of type System.DateTime.</returns>
	Public Overridable Shadows ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.ChangedOn
		Get
			ChangedOn = Getter("ChangedOn")
		End Get
	End Property
#End Region

#Region "ConcurrencyId Property"

	''' <summary>The ConcurrencyId Property is a value property that returns the ConcurrencyId.</summary>
	''' <returns>Returns a variable of type System.Int64.</returns>
	Public Overridable Shadows ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.ConcurrencyId
		Get
			ConcurrencyId = Getter("ConcurrencyId")
		End Get
	End Property
#End Region

#Region "InterfaceName Property"

	''' <summary>The InterfaceName Property is a value property that returns the InterfaceName.</summary>
	''' <returns>Returns a variable of type System.String.</returns>
	Public Overridable Shadows Property InterfaceName() As String Implements CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments.InterfaceName
		Get
			InterfaceName = Getter("InterfaceName")
		End Get
		Set(ByVal Value As String)
			Setter("InterfaceName", Value)
		End Set
	End Property
#End Region

	''' <summary>
	''' Shadows hides the base shared method. The collection finds this one by reflection to get the
	''' grid column order.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		'The property collection is sorted here to determine the column order
		Dim pis() As String = {"Subsystem", "ParameterName", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "InterfaceName"}
		Dim at(0) As Attribute
		' Only properties marked Bindable(True) are returned.
		at(0) = New BindableAttribute(True)
		Dim pd As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationInterfaceParameterComments)), at)
		' Sort puts the listed names first, in array order, so InterfaceName shows last even
		' though it is key part 2. Any bindable property missing from the list comes after them.
		Return pd.Sort(pis)
	End Function

#End Region

End Class

End Namespace
