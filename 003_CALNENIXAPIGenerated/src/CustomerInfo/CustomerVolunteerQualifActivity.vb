' Wraps one customer volunteer qualification activity record as a typed business object, where
' each property reads and writes a named field through the inherited Getter and Setter.
' Code-valued fields come in pairs. An ICode property stores the code object, and a String
' companion reads the same field through the Getter overload that takes True. The companion writes
' by looking the text up in the current code's List and converting the result with ToCodeObject.
' The shared PropertyDescriptors function gives binding code the bindable properties of the API
' type in a fixed order, and ContainerType links each instance to its collection class.
Imports CALNENIX.API.Core

Namespace CustomerInfo

''' <summary>
''' Marked Serializable so instances can be serialized; the deserialization constructor below hands
''' the SerializationInfo straight to the base class.
''' </summary>
<Serializable> _
<System.ComponentModel.Description("Customer Volunteer Qualif Activity")> _
Public Class CustomerVolunteerQualifActivity
	Inherits BusinessObject
	Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity

	''' <summary>
	''' Defers entirely to the base parameterless constructor.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Attaches the object to a container collection with no backing DataRow; passing Nothing for
	''' the row is the only difference from the next overload.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Same as the container-only overload, but passes an existing DataRow through to the base
	''' class instead of Nothing.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the object against an ISchema instead of a container; the schema goes to the base
	''' constructor unchanged.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor for the Serializable attribute; all restoring of state happens
	''' in the base constructor from info and context.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Tells the base class which collection type holds this kind of object, so a renamed
	''' collection class must be reflected here.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(CustomerVolunteerQualifActivities)
		End Get
	End Property
#Region "Properties"
	''' <summary>
	''' Every property follows this shape: the string given to Getter and Setter is the field name,
	''' and the CType cast fixes the type callers see, so a misspelled name only shows at run time.
	''' For Long, Integer and Date, CType turns a Nothing result into 0 or the default Date instead
	''' of failing.
	''' </summary>
	Public Overridable Property CustomerVolunteerQualifActivityId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.CustomerVolunteerQualifActivityId
		Get
            Return CType(Getter("CustomerVolunteerQualifActivityId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("CustomerVolunteerQualifActivityId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.OrganizationId
		Get
            Return CType(Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.OrganizationUnitId
		Get
            Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.MasterCustomerId
		Get
            Return CType(Getter("MasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.SubCustomerId
		Get
            Return CType(Getter("SubCustomerId"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	''' <summary>
	''' Stores the code as an ICode object; the String property below reads and writes this same
	''' field, not a separate one.
	''' </summary>
	Public Overridable Property QualificationTypeCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationTypeCode
		Get
            Return CType(Getter("QualificationTypeCode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("QualificationTypeCode", Value)
		End Set
	End Property
    ''' <summary>
    ''' Not Overridable, unlike the ICode property. The getter calls Getter with True and casts the
    ''' result to String, giving a string view of the QualificationTypeCode field.
    ''' </summary>
    Public Property QualificationTypeCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationTypeCodeString
		Get
            Return CType(Getter("QualificationTypeCode", True), String)
		End Get
		Set(ByVal Value As String)
            ' Looks the text up in the List exposed by the current QualificationTypeCode value, so
            ' the text must be a key in that list. The converted ICode is assigned through the
            ' ICode property, so the write still goes through Setter. Every other String companion
            ' repeats this pattern.
            QualificationTypeCode = QualificationTypeCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property QualificationTypeSubcode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationTypeSubcode
		Get
            Return CType(Getter("QualificationTypeSubcode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("QualificationTypeSubcode", Value)
		End Set
	End Property
    Public Property QualificationTypeSubcodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationTypeSubcodeString
		Get
            Return CType(Getter("QualificationTypeSubcode", True), String)
		End Get
		Set(ByVal Value As String)
            QualificationTypeSubcode = QualificationTypeSubcode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property QualificationLevelCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationLevelCode
		Get
            Return CType(Getter("QualificationLevelCode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("QualificationLevelCode", Value)
		End Set
	End Property
    Public Property QualificationLevelCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationLevelCodeString
		Get
            Return CType(Getter("QualificationLevelCode", True), String)
		End Get
		Set(ByVal Value As String)
            QualificationLevelCode = QualificationLevelCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property QualificationStatusCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationStatusCode
		Get
            Return CType(Getter("QualificationStatusCode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("QualificationStatusCode", Value)
		End Set
	End Property
    Public Property QualificationStatusCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationStatusCodeString
		Get
            Return CType(Getter("QualificationStatusCode", True), String)
		End Get
		Set(ByVal Value As String)
            QualificationStatusCode = QualificationStatusCode.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	''' EffectiveDate and EndDate are stored separately, and this class enforces no ordering between
	''' them.
	''' </summary>
	Public Overridable Property EffectiveDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.EffectiveDate
		Get
            Return CType(Getter("EffectiveDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Setter("EffectiveDate", Value)
		End Set
	End Property

	Public Overridable Property EndDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.EndDate
		Get
            Return CType(Getter("EndDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Setter("EndDate", Value)
		End Set
	End Property

	Public Overridable Property Comments() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.Comments
		Get
            Return CType(Getter("Comments"), String)
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property

	''' <summary>
	''' Uses the unqualified ICode, which the Imports of CALNENIX.API.Core resolves to the same
	''' Core.ICode type used by the other code properties.
	''' </summary>
	Public Overridable Property CreationSourceCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.CreationSourceCode
		Get
            Return CType(Getter("CreationSourceCode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("CreationSourceCode", Value)
		End Set
	End Property
    Public Property CreationSourceCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.CreationSourceCodeString
		Get
            Return CType(Getter("CreationSourceCode", True), String)
		End Get
		Set(ByVal Value As String)
            CreationSourceCode = CreationSourceCode.List(Value).ToCodeObject()
		End Set
	End Property

	''' <summary>
	''' AddedBy through ConcurrencyId have no setter, so through this class they can only be read;
	''' their values are whatever the base object holds under those field names.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.AddedBy
		Get
            Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.AddedOn
		Get
            Return CType(Getter("AddedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.ChangedBy
		Get
            Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.ChangedOn
		Get
            Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.ConcurrencyId
		Get
            Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	''' <summary>
	''' Setting QualificationStatusCode does not touch this date; a caller that changes the status
	''' must set it here as well if the two should agree.
	''' </summary>
	Public Overridable Property QualificationStatusDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationStatusDate
		Get
            Return CType(Getter("QualificationStatusDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Setter("QualificationStatusDate", Value)
		End Set
	End Property

	Public Overridable Property QualificationActivityCode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationActivityCode
		Get
            Return CType(Getter("QualificationActivityCode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("QualificationActivityCode", Value)
		End Set
	End Property
    Public Property QualificationActivityCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationActivityCodeString
		Get
            Return CType(Getter("QualificationActivityCode", True), String)
		End Get
		Set(ByVal Value As String)
            QualificationActivityCode = QualificationActivityCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property QualificationActivitySubcode() As Core.ICode Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationActivitySubcode
		Get
            Return CType(Getter("QualificationActivitySubcode"), Core.ICode)
		End Get
		Set(ByVal Value As Core.ICode)
			Setter("QualificationActivitySubcode", Value)
		End Set
	End Property
    Public Property QualificationActivitySubcodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationActivitySubcodeString
		Get
            Return CType(Getter("QualificationActivitySubcode", True), String)
		End Get
		Set(ByVal Value As String)
            QualificationActivitySubcode = QualificationActivitySubcode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property QualificationActivityDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationActivityDate
		Get
            Return CType(Getter("QualificationActivityDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Setter("QualificationActivityDate", Value)
		End Set
	End Property

	Public Overridable Property QualificationActivityDescription() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.QualificationActivityDescription
		Get
            Return CType(Getter("QualificationActivityDescription"), String)
		End Get
		Set(ByVal Value As String)
			Setter("QualificationActivityDescription", Value)
		End Set
	End Property

	Public Overridable Property AssignedToUserId() As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.AssignedToUserId
		Get
            Return CType(Getter("AssignedToUserId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("AssignedToUserId", Value)
		End Set
	End Property

    ''' <summary>
    ''' Read under its own field name, not derived in this class from AssignedToUserId. It is also
    ''' absent from the descriptor name list below.
    ''' </summary>
    Public Overridable ReadOnly Property AssignedUserInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity.AssignedUserInfo
		Get
            Return CType(Getter("AssignedUserInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
		End Get
	End Property

#End Region
#Region "PropertyDescriptors"
	''' <summary>
	''' Shadows the base class's shared PropertyDescriptors, so calling it through this type returns
	''' this type's list: the bindable properties of the API type for the interface, ordered by pdl.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' The Sort call places these names first, in this sequence. The String companions and
		' AssignedUserInfo are not named, so any of them that are returned come after, in the
		' collection's default order.
		Dim pdl As String() = {
            "CustomerVolunteerQualifActivityId",
            "OrganizationId",
            "OrganizationUnitId",
            "MasterCustomerId",
            "SubCustomerId",
            "QualificationTypeCode",
            "QualificationTypeSubcode",
            "QualificationLevelCode",
            "QualificationStatusCode",
            "EffectiveDate",
            "EndDate",
            "Comments",
            "CreationSourceCode",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "QualificationStatusDate",
            "QualificationActivityCode",
            "QualificationActivitySubcode",
            "QualificationActivityDate",
            "QualificationActivityDescription",
            "AssignedToUserId"
        }
		' One-element attribute filter, so the type cache returns only properties marked
		' Bindable(True).
		Dim att(0) As System.Attribute
		att(0) = New System.ComponentModel.BindableAttribute(True)
		' The inspected type comes from GetAPITypeForInterface applied to the interface, not from
		' GetType of this class, so whatever concrete type that call maps the interface to decides
		' which properties appear.
		Dim pds As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerQualifActivity)), att)
		' Sort returns a new, reordered collection and leaves pds as the cache returned it.
		Return pds.Sort(pdl)
	End Function
#End Region
End Class

End Namespace
