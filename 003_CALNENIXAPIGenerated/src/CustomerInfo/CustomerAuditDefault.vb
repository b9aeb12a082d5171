' Wraps one customer audit-default record as a business object: each typed property reads and
' writes a named field through the base class Getter and Setter, so the values are held by the
' base object rather than in fields declared here. Coded fields come in pairs, an ICode property
' and a String companion. The companion's getter calls Getter on the same field with a second
' argument True, and its setter looks the text up through the current code object's List and
' stores the result through the ICode property. Audit columns such as AddedBy and ConcurrencyId
' have no setter here. The shared PropertyDescriptors function gives binding tools the interface's
' bindable properties in a fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
''' <summary>
''' Serializable lets instances pass through the runtime's formatter-based serialization, and the
''' SerializationInfo constructor below pairs with it.
''' </summary>
<Serializable()> _
<Description("Customer Audit Default")> _
Public Class CustomerAuditDefault
    Inherits BusinessObject
    Implements ICustomerAuditDefault
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Passes Nothing as the row, so the object joins the container without a backing DataRow at
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Hands both the container and an existing DataRow to the base constructor, for records that
    ''' already have a row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Has the signature the .NET serialization runtime calls when rebuilding an object that
    ''' handles its own serialization, and forwards both arguments unchanged to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports CustomerAuditDefaults as the collection type that holds records of this kind, for
    ''' base class code that asks through ContainerType.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(CustomerAuditDefaults)
        End Get
    End Property

	''' <summary>
	''' The string passed to Getter and Setter is the field name, so it must match the entry in
	''' PropertyDescriptors; renaming a property means updating its literal and that list together.
	''' </summary>
	Public Overridable Property [MasterCustomerId]() As String Implements ICustomerAuditDefault.MasterCustomerId
		Get
			Return Getter("MasterCustomerId")
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property [SubCustomerId]() As Integer Implements ICustomerAuditDefault.SubCustomerId
		Get
			Return Getter("SubCustomerId")
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property [OrganizationId]() As String Implements ICustomerAuditDefault.OrganizationId
		Get
			Return Getter("OrganizationId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property [OrganizationUnitId]() As String Implements ICustomerAuditDefault.OrganizationUnitId
		Get
			Return Getter("OrganizationUnitId")
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	''' <summary>
	''' Each DateTime property returns whatever Getter yields for the field, converted to DateTime
	''' on return.
	''' </summary>
	Public Overridable Property [QualificationDate]() As DateTime Implements ICustomerAuditDefault.QualificationDate
		Get
			Return Getter("QualificationDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("QualificationDate", Value)
		End Set
	End Property

	Public Overridable Property [QualificationBatch]() As String Implements ICustomerAuditDefault.QualificationBatch
		Get
			Return Getter("QualificationBatch")
		End Get
		Set(ByVal Value As String)
			Setter("QualificationBatch", Value)
		End Set
	End Property

	''' <summary>
	''' Holds the code object itself; QualificationMethodCodeString below is the text view of the
	''' same field.
	''' </summary>
	Public Overridable Property [QualificationMethodCode]() As ICode Implements ICustomerAuditDefault.QualificationMethodCode
		Get
			Return Getter("QualificationMethodCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("QualificationMethodCode", Value)
		End Set
	End Property

    ''' <summary>
    ''' Reads the same field as QualificationMethodCode but calls Getter with True as a second
    ''' argument, which returns the field as a String instead of an ICode.
    ''' </summary>
    Public Property [QualificationMethodCodeString]() As String Implements ICustomerAuditDefault.QualificationMethodCodeString
        Get
            Return Getter("QualificationMethodCode", True)
        End Get
        Set(ByVal Value As String)
            ' Needs QualificationMethodCode to already hold an object, since its List is called;
            ' for example, assigning "X" calls List("X"), converts the result with ToCodeObject,
            ' and stores it through Setter("QualificationMethodCode", ...).
            Me.QualificationMethodCode = Me.QualificationMethodCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property [QualificationSourceCode]() As ICode Implements ICustomerAuditDefault.QualificationSourceCode
		Get
			Return Getter("QualificationSourceCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("QualificationSourceCode", Value)
		End Set
	End Property

    Public Property [QualificationSourceCodeString]() As String Implements ICustomerAuditDefault.QualificationSourceCodeString
        Get
            Return Getter("QualificationSourceCode", True)
        End Get
        Set(ByVal Value As String)
            ' Same lookup as QualificationMethodCodeString, so QualificationSourceCode must be set
            ' before text is assigned here.
            Me.QualificationSourceCode = Me.QualificationSourceCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property [ResponderName]() As String Implements ICustomerAuditDefault.ResponderName
		Get
			Return Getter("ResponderName")
		End Get
		Set(ByVal Value As String)
			Setter("ResponderName", Value)
		End Set
	End Property

	Public Overridable Property [PersonalInfo]() As String Implements ICustomerAuditDefault.PersonalInfo
		Get
			Return Getter("PersonalInfo")
		End Get
		Set(ByVal Value As String)
			Setter("PersonalInfo", Value)
		End Set
	End Property

	Public Overridable Property [IndustryCode]() As ICode Implements ICustomerAuditDefault.IndustryCode
		Get
			Return Getter("IndustryCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("IndustryCode", Value)
		End Set
	End Property

    Public Property [IndustryCodeString]() As String Implements ICustomerAuditDefault.IndustryCodeString
        Get
            Return Getter("IndustryCode", True)
        End Get
        Set(ByVal Value As String)
            ' Resolves the text through the current IndustryCode's List, so a code object must
            ' already be present.
            Me.IndustryCode = Me.IndustryCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property [CompanySizeCode]() As ICode Implements ICustomerAuditDefault.CompanySizeCode
		Get
			Return Getter("CompanySizeCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("CompanySizeCode", Value)
		End Set
	End Property

    Public Property [CompanySizeCodeString]() As String Implements ICustomerAuditDefault.CompanySizeCodeString
        Get
            Return Getter("CompanySizeCode", True)
        End Get
        Set(ByVal Value As String)
            ' Same code-lookup pattern, using the current CompanySizeCode's List.
            Me.CompanySizeCode = Me.CompanySizeCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property [JobTitleCode]() As ICode Implements ICustomerAuditDefault.JobTitleCode
		Get
			Return Getter("JobTitleCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("JobTitleCode", Value)
		End Set
	End Property

    Public Property [JobTitleCodeString]() As String Implements ICustomerAuditDefault.JobTitleCodeString
        Get
            Return Getter("JobTitleCode", True)
        End Get
        Set(ByVal Value As String)
            ' Same code-lookup pattern, using the current JobTitleCode's List.
            Me.JobTitleCode = Me.JobTitleCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property [JobFunctionCode]() As ICode Implements ICustomerAuditDefault.JobFunctionCode
		Get
			Return Getter("JobFunctionCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("JobFunctionCode", Value)
		End Set
	End Property

    Public Property [JobFunctionCodeString]() As String Implements ICustomerAuditDefault.JobFunctionCodeString
        Get
            Return Getter("JobFunctionCode", True)
        End Get
        Set(ByVal Value As String)
            ' Same code-lookup pattern, using the current JobFunctionCode's List.
            Me.JobFunctionCode = Me.JobFunctionCode.List(Value).ToCodeObject
        End Set
    End Property

	Public Overridable Property [SicCode]() As ICode Implements ICustomerAuditDefault.SicCode
		Get
			Return Getter("SicCode")
		End Get
		Set(ByVal Value As ICode)
			Setter("SicCode", Value)
		End Set
	End Property

    Public Property [SicCodeString]() As String Implements ICustomerAuditDefault.SicCodeString
        Get
            Return Getter("SicCode", True)
        End Get
        Set(ByVal Value As String)
            ' Same code-lookup pattern, using the current SicCode's List.
            Me.SicCode = Me.SicCode.List(Value).ToCodeObject
        End Set
    End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so callers
	''' cannot assign them through this class or its interface.
	''' </summary>
	Public Overridable ReadOnly Property [AddedBy]() As String Implements ICustomerAuditDefault.AddedBy
		Get
			Return Getter("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property [AddedOn]() As DateTime Implements ICustomerAuditDefault.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property [ChangedBy]() As String Implements ICustomerAuditDefault.ChangedBy
		Get
			Return Getter("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property [ChangedOn]() As DateTime Implements ICustomerAuditDefault.ChangedOn
		Get
			Return Getter("ChangedOn")
		End Get
	End Property

	''' <summary>
	''' Returned as Long, read from the ConcurrencyId field like the other audit columns.
	''' </summary>
	Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements ICustomerAuditDefault.ConcurrencyId
		Get
			Return Getter("ConcurrencyId")
		End Get
	End Property

	''' <summary>
	''' IndustryDate, CompanySizeDate, JobTitleDate, JobFunctionDate and SicCodeDate each sit beside
	''' the coded field of the same prefix but are stored as separate fields.
	''' </summary>
	Public Overridable Property [IndustryDate]() As DateTime Implements ICustomerAuditDefault.IndustryDate
		Get
			Return Getter("IndustryDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("IndustryDate", Value)
		End Set
	End Property

	Public Overridable Property [CompanySizeDate]() As DateTime Implements ICustomerAuditDefault.CompanySizeDate
		Get
			Return Getter("CompanySizeDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("CompanySizeDate", Value)
		End Set
	End Property

	Public Overridable Property [JobTitleDate]() As DateTime Implements ICustomerAuditDefault.JobTitleDate
		Get
			Return Getter("JobTitleDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("JobTitleDate", Value)
		End Set
	End Property

	Public Overridable Property [JobFunctionDate]() As DateTime Implements ICustomerAuditDefault.JobFunctionDate
		Get
			Return Getter("JobFunctionDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("JobFunctionDate", Value)
		End Set
	End Property

	Public Overridable Property [SicCodeDate]() As DateTime Implements ICustomerAuditDefault.SicCodeDate
		Get
			Return Getter("SicCodeDate")
		End Get
		Set(ByVal Value As DateTime)
			Setter("SicCodeDate", Value)
		End Set
	End Property

		''' <summary>
		''' Shared, so binding code can get the column layout without creating an instance.
		''' </summary>
		Public Shared Function [PropertyDescriptors]() As PropertyDescriptorCollection
				Dim coll As PropertyDescriptorCollection
				' Declared with upper bound 0, giving exactly one slot for the BindableAttribute
				' filter.
				Dim ba(0) As System.Attribute
				' Upper bound 24 gives 25 slots, one per field name; the String companion
				' properties are not listed.
				Dim names() As String = New String(24) {}
				names(0) = "MasterCustomerId"
				names(1) = "SubCustomerId"
				names(2) = "OrganizationId"
				names(3) = "OrganizationUnitId"
				names(4) = "QualificationDate"
				names(5) = "QualificationBatch"
				names(6) = "QualificationMethodCode"
				names(7) = "QualificationSourceCode"
				names(8) = "ResponderName"
				names(9) = "PersonalInfo"
				names(10) = "IndustryCode"
				names(11) = "CompanySizeCode"
				names(12) = "JobTitleCode"
				names(13) = "JobFunctionCode"
				names(14) = "SicCode"
				names(15) = "AddedBy"
				names(16) = "AddedOn"
				names(17) = "ChangedBy"
				names(18) = "ChangedOn"
				names(19) = "ConcurrencyId"
				names(20) = "IndustryDate"
				names(21) = "CompanySizeDate"
				names(22) = "JobTitleDate"
				names(23) = "JobFunctionDate"
				names(24) = "SicCodeDate"
				' Only properties marked Bindable(True) pass the filter handed to GetProperties.
				ba(0) = New BindableAttribute(True)
				' Properties come from the API type resolved for ICustomerAuditDefault, not from
				' this class directly, so the result follows that type's members.
				coll = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(ICustomerAuditDefault)), ba)
				' PropertyDescriptorCollection.Sort returns a new collection that puts the named
				' properties first in array order and sorts any others after them by the default
				' order; coll itself is left unchanged.
				Return coll.Sort((names))
			End Function


End Class
End Namespace
