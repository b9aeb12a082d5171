Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
	''' <summary>
	''' Represents a CustomerCertification object.
	''' </summary>
	<Serializable(), _
	Description("Customer Certification")> _
	Public Class CustomerCertification
		Inherits BusinessObject
		Implements ICustomerCertification

#Region "Constructors"

		''' <summary>
		''' Creates a new <see cref="ICustomerCertification">ICustomerCertification</see> from scratch.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		''' <summary>
		''' Creates a new <see cref="ICustomerCertification">ICustomerCertification</see> to be contained in the specified <see cref="BusinessObjectCollection">CustomerCertificationCollection</see>.
		''' </summary>
		''' <param name="Container">Reference to the collection that will contain the new <see cref="BusinessObject">BusinessObject</see>.</param>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub
		''' <summary>
		''' Creates a new <see cref="ICustomerCertification">ICustomerCertification</see> to be contained in the specified <see cref="BusinessObjectCollection">BusinessObjectCollection</see> and populated with the values specified in the <see cref="DataRow">DataRow</see> object.
		''' </summary>
		''' <param name="Container">Reference to the collection that will contain the new <see cref="BusinessObject">BusinessObject</see>.</param>
		''' <param name="Row">Represents <see cref="DataRow">DataRow</see> object containing the state data with which to populate the new <see cref="BusinessObject">BusinessObject</see>.</param>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Creates a new <see cref="ICustomerCertification">ICustomerCertification</see> from scratch.
		''' </summary>
		''' <param name="Schema">Reference to the schema of type <see cref="Core.Schema" /> being used for this <see cref="Core.BusinessObject" />.</param>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Creates and initializes a <see cref="Generated.CustomerInfo.CustomerCertification">CustomerCertification</see> object.
		''' </summary>
		''' <param name="info">A <see cref="SerializationInfo">SerializationInfo</see> object containing the 
		'''		information required to serialize the new <see cref="Generated.CustomerInfo.CustomerCertification">CustomerCertification</see> object.</param>
		''' <param name="context">A <see cref="StreamingContext">StreamingContext</see> object 
		'''		containing the source of the serialized stream associated with 
		'''		the new <see cref="Generated.CustomerInfo.CustomerCertification">CustomerCertification</see> object.</param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

#Region " Overrides "

		''' <summary>
		''' Returns the <see cref="CustomerCertifications">CustomerCertifications</see> collection type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(CustomerCertifications)
			End Get
		End Property

#End Region

#Region "ICustomerCertification "

		''' <summary>
		''' Getters cast through CType, so a missing value yields the type's default: Nothing for
		''' String, 0 for Integer and Long, and Date.MinValue for Date.
		''' </summary>
		Public Overridable Property MasterCustomerId() As String Implements ICustomerCertification.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer Implements ICustomerCertification.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
		End Property

        Public Overridable Property CertificationCode() As ICode Implements ICustomerCertification.CertificationCode
            Get
                Return CType(Getter("CertificationCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CertificationCode", Value)
            End Set
        End Property

        Public Property CertificationCodeString As String Implements ICustomerCertification.CertificationCodeString
            Get
                ' Reads the same stored property as CertificationCode, passing True to get it as a
                ' String instead of an ICode.
                Return CType(Getter("CertificationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Resolves Value through the list of the current CertificationCode. That code must
                ' already be set, or the List access throws a NullReferenceException.
                Me.CertificationCode = Me.CertificationCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property CertificationDate() As Date Implements ICustomerCertification.CertificationDate
			Get
				Return CType(Getter("CertificationDate"), Date)
			End Get
            Set(ByVal Value As Date)
                Setter("CertificationDate", Value)
            End Set
		End Property

		Public Overridable Property OrganizationId() As String Implements ICustomerCertification.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
		End Property

        Public Overridable Property BoardTypeCode() As ICode Implements ICustomerCertification.BoardTypeCode
            Get
                Return CType(Getter("BoardTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("BoardTypeCode", Value)
            End Set
        End Property

        Public Property BoardTypeCodeString As String Implements ICustomerCertification.BoardTypeCodeString
            Get
                Return CType(Getter("BoardTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' Same rule as CertificationCodeString. BoardTypeCode must be non-Nothing before a
                ' string can be assigned.
                Me.BoardTypeCode = Me.BoardTypeCode.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property RecordedDate() As Date Implements ICustomerCertification.RecordedDate
            Get
                Return CType(Getter("RecordedDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("RecordedDate", Value)
            End Set
        End Property

        Public Overridable Property Comments() As String Implements ICustomerCertification.Comments
			Get
				Return CType(Getter("Comments"), String)
			End Get
            Set(ByVal Value As String)
                Setter("Comments", Value)
            End Set
		End Property

        ''' <summary>
        ''' The audit fields and ConcurrencyId have no setter here, so they change only through
        ''' state loaded into the object, never through this interface.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerCertification.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerCertification.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerCertification.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerCertification.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerCertification.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' Returns a collection of <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see> used by System.ComponentModel to represent properties.
		''' </summary>
		''' <returns>A <see cref="System.ComponentModel.PropertyDescriptorCollection">PropertyDescriptorCollection</see> object containing the <see cref="System.ComponentModel.PropertyDescriptor">PropertyDescriptors</see> associated with this class.</returns>
		Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Each name must match a property name exactly. Names in this array come first in this
            ' order, and any other bindable property follows, sorted alphabetically.
            Dim sOrder() As String = {"MasterCustomerId", "SubCustomerId", "CertificationCode", "CertificationDate", "OrganizationId", _
                                      "BoardTypeCode", "RecordedDate", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            Dim aFilter(0) As Attribute
            ' The filter passes Bindable(True), so the descriptor lookup is restricted by that
            ' attribute.
            aFilter(0) = New System.ComponentModel.BindableAttribute(True)
            ' Properties are read from whatever type is mapped to ICustomerCertification, which
            ' need not be this class.
            Dim pds As System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ICustomerCertification)), aFilter)

            ' Sort returns a new collection. The pds collection itself keeps its original order.
            Return pds.Sort(sOrder)
		End Function

#End Region

	End Class
End Namespace
