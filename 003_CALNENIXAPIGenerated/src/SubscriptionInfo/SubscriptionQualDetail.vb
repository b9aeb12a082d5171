' Wraps one subscription qualification detail record as a bindable business object. Each property
' reads or writes a named field through the inherited Getter and Setter, so values live in the
' base object's storage rather than in fields here. Each of the three code-valued qualification
' properties has a String companion that reads the text form and writes by looking up a matching
' code. ContainerType links the object to its SubscriptionQualDetails collection, and
' PropertyDescriptors supplies the bindable properties in a fixed display order.
Imports CALNENIX.API.Core
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo

<Serializable(), DescriptionAttribute("Subscription Qual Detail")> Public Class SubscriptionQualDetail
	Inherits BusinessObject
	Implements ISubscriptionQualDetail

#Region " Constructors/Destructor"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Builds the object around an existing DataRow; the container-only overload passes Nothing for
	''' the row instead.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Forwards serialization data to the base class so a serialized instance can be rebuilt.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region
	''' <summary>
	''' Tells the base class which collection type holds these objects.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(SubscriptionQualDetails)
		End Get
	End Property

	Public Overridable Property MasterCustomerId As String
		Get
			' CType converts the untyped Getter result, so a stored value that cannot convert
			' raises InvalidCastException here.
			Return CType(Getter("MasterCustomerId"),String)
		End Get
		Set
            Setter("MasterCustomerId", Value)
		End Set
	End Property

	
	Public Overridable Property SubCustomerId As Integer
		Get
			Return CType(Getter("SubCustomerId"),Integer)
		End Get
		Set
            Setter("SubCustomerId", Value)
		End Set
	End Property

	
	Public Overridable Property ProductId As Long
		Get
			Return CType(Getter("ProductId"),Long)
		End Get
		Set
            Setter("ProductId", Value)
		End Set
	End Property

	
	''' <summary>
	''' The audit fields and ConcurrencyId have no setter, so their values can come only from what
	''' Getter already holds.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy As String
		Get
			Return CType(Getter("AddedBy"),String)
		End Get
	End Property

	
	Public Overridable ReadOnly Property AddedOn As Date
		Get
			Return CType(Getter("AddedOn"),Date)
		End Get
	End Property

	
	Public Overridable ReadOnly Property ChangedBy As String
		Get
			Return CType(Getter("ChangedBy"),String)
		End Get
	End Property

	
	Public Overridable ReadOnly Property ChangedOn As Date
		Get
			Return CType(Getter("ChangedOn"),Date)
		End Get
	End Property

	
	Public Overridable ReadOnly Property ConcurrencyId As Long
		Get
			Return CType(Getter("ConcurrencyId"),Long)
		End Get
	End Property

	
	Public Overridable Property QualificationDate As Date
		Get
			Return CType(Getter("QualificationDate"),Date)
        End Get
		Set
            Setter("QualificationDate", Value)
		End Set
	End Property

	
	Public Overridable Property QualificationBatch As String
		Get
			Return CType(Getter("QualificationBatch"),String)
        End Get
		Set
            Setter("QualificationBatch", Value)
		End Set
	End Property

	
	Public Overridable Property QualificationSection() As ICode
		Get
			Return CType(Getter("QualificationSection"), ICode)
		End Get
		Set
            Setter("QualificationSection", Value)
		End Set
	End Property

	Public Property QualificationSectionString() As String
		Get
			' Passing True asks Getter for the field's string form rather than the ICode object.
			Return Getter("QualificationSection", True)
		End Get
		Set
            ' The lookup runs on the current QualificationSection's List, so this setter fails
            ' with NullReferenceException while that property is Nothing.
            QualificationSection = QualificationSection.List(Value).ToCodeObject
		End Set
	End Property

	Public Overridable Property QualificationSectionCode As ICode
		Get
			Return CType(Getter("QualificationSectionCode"), ICode)
		End Get
		Set
			Setter("QualificationSectionCode", Value)
        End Set
    End Property

	Public Property QualificationSectionCodeString As String
		Get
			Return Getter("QualificationSectionCode", True)
		End Get
        Set
            ' Same pattern as QualificationSectionString: the current code's List resolves Value
            ' to a new code object, which then goes through the ICode setter.
            QualificationSectionCode = QualificationSectionCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property QualificationSectionSubCode As ICode
		Get
			Return CType(Getter("QualificationSectionSubCode"), ICode)
		End Get
        Set
            Setter("QualificationSectionSubCode", Value)
        End Set
    End Property

	Public Property QualificationSectionSubCodeString As String
		Get
			Return Getter("QualificationSectionSubCode", True)
		End Get
		Set
            QualificationSectionSubCode = QualificationSectionSubCode.List(Value).ToCodeObject
		End Set
	End Property

	''' <summary>
	''' Read-only, so the master record is reached only through what Getter returns for this key.
	''' </summary>
	Public Overridable ReadOnly Property SubscriptionQualMasterInfo As ISubscriptionQualMaster
		Get
			Return CType(Getter("SubscriptionQualMasterInfo"), ISubscriptionQualMaster)
		End Get
	End Property

	''' <summary>
	''' Always throws, pointing callers to the base layer method; nothing here sets a type code.
	''' </summary>
	Public Overridable Sub SetSubscriptionQualDetailTypeCode() Implements API.SubscriptionInfo.ISubscriptionQualDetail.SetSubscriptionQualDetailTypeCode
		Throw New NotImplementedException(" SetSubscriptionQualDetailTypeCode is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub

#Region "Metadata"

	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

        Dim descriptors As PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so attributes holds one element and names holds
        ' thirteen.
        Dim attributes(0) As Attribute
        Dim names(12) As String

		names(0) = "MasterCustomerId"
		names(1) = "SubCustomerId"
		names(2) = "ProductId"
		names(3) = "AddedBy"
		names(4) = "AddedOn"
		names(5) = "ChangedBy"
		names(6) = "ChangedOn"
		names(7) = "ConcurrencyId"
		names(8) = "QualificationDate"
		names(9) = "QualificationBatch"
		names(10) = "QualificationSection"
		names(11) = "QualificationSectionCode"
		names(12) = "QualificationSectionSubCode"

		' Only properties carrying Bindable(True) are returned by the type cache call below.
		attributes(0) = New BindableAttribute(True)
        ' Resolves the concrete API type registered for ISubscriptionQualDetail, so descriptors
        ' describe that type rather than this class directly.
        descriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ISubscriptionQualDetail)), attributes)
		' Sort puts the listed names first in array order, and any other bindable properties
		' follow alphabetically.
		Return descriptors.Sort(names)
    End Function
#End Region

End Class

End Namespace
