' AwardNominee is a business object whose stored values are read and written through the base
' class's Getter and Setter, keyed by the property's own name, so each property body only converts
' between Object and its declared type. The constructors all forward to BusinessObject, and
' ContainerType names the collection type that holds these objects. Three read-only values come
' from Friend fields instead of that store, so only code in the same assembly can fill them.
' PropertyDescriptors gives data binding a fixed, ordered list of the scalar properties.
Option Strict On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo

<Serializable()> <Description("Award Nominee")> Public Class AwardNominee : Inherits CALNENIX.API.Core.BusinessObject : Implements CALNENIX.API.AwardInfo.IAwardNominee

	''' <summary>
	''' These Friend fields live outside the Getter/Setter store and are not named in
	''' PropertyDescriptors; until assembly code assigns them they read as an empty string or False.
	''' </summary>
	Friend _NomineeLastFirstName As String = String.Empty
	Friend _NomineeLabelName As String = String.Empty
	Friend _IsEligibleForRecognition As Boolean

	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object is tied to its container without any data row yet.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema as ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization uses this constructor; it hands info and context to the base so the base can
	''' restore its own state.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' The container type sits in the Generated namespace, not in the namespace of the
			' interface this class implements.
			Return GetType(CALNENIX.API.Generated.AwardInfo.AwardNominees)
		End Get
	End Property

	'
	' Basic Fields
	'
	Public Overridable Property OrganizationId() As String Implements API.AwardInfo.IAwardNominee.OrganizationId
		Get
			' Under Option Strict On the Object from Getter needs an explicit CType; a Nothing
			' result stays Nothing for String properties.
			Return CType(Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements API.AwardInfo.IAwardNominee.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property AwardNomineeId() As Long Implements API.AwardInfo.IAwardNominee.AwardNomineeId
		Get
			' For value types such as Long, CType turns a Nothing from Getter into 0, so a missing
			' id reads as 0 rather than failing.
			Return CType(Getter("AwardNomineeId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AwardNomineeId", Value)
		End Set
	End Property

	Public Overridable Property AwardId() As Long Implements API.AwardInfo.IAwardNominee.AwardId
		Get
			Return CType(Getter("AwardId"), Long)
		End Get
		Set(ByVal Value As Long)
			Setter("AwardId", Value)
		End Set
	End Property

	Public Overridable Property MasterCustomerId() As String Implements API.AwardInfo.IAwardNominee.MasterCustomerId
		Get
			Return CType(Getter("MasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Setter("MasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property SubCustomerId() As Integer Implements API.AwardInfo.IAwardNominee.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
		Set(ByVal Value As Integer)
			Setter("SubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property NomineeStatusCode() As ICode Implements API.AwardInfo.IAwardNominee.NomineeStatusCode
		Get
			' CType here does no code lookup; the store must already hold an ICode, or the cast
			' throws.
			Return CType(Getter("NomineeStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Setter("NomineeStatusCode", Value)
		End Set
	End Property

	''' <summary>
	''' Not Overridable, unlike the other properties, so subclasses cannot change how the string
	''' form maps to the code object.
	''' </summary>
	Public Property NomineeStatusCodeString() As String Implements API.AwardInfo.IAwardNominee.NomineeStatusCodeString
		Get
			' The extra True argument asks Getter for the value of the same NomineeStatusCode
			' entry in String form, so this reads from the same stored value rather than a
			' separate field.
			Return CType(Getter("NomineeStatusCode", True), String)
		End Get
		Set(ByVal Value As String)
			' Reaches the code list through the current NomineeStatusCode, so that property must
			' not be Nothing before this setter runs; the chosen entry is then stored through the
			' NomineeStatusCode setter.
			Me.NomineeStatusCode = Me.NomineeStatusCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property NomineeStatusDate() As Date Implements API.AwardInfo.IAwardNominee.NomineeStatusDate
		Get
			Return CType(Getter("NomineeStatusDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Setter("NomineeStatusDate", Value)
		End Set
	End Property

	''' <summary>
	''' The audit values and ConcurrencyId have no setter here, so this class exposes them for
	''' reading only.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements API.AwardInfo.IAwardNominee.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements API.AwardInfo.IAwardNominee.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements API.AwardInfo.IAwardNominee.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements API.AwardInfo.IAwardNominee.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.AwardInfo.IAwardNominee.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), Long)
		End Get
	End Property

	'
	' Child Relationships
	'
	Public Overridable ReadOnly Property Conditions() As CALNENIX.API.AwardInfo.IAwardNomineeConditions Implements API.AwardInfo.IAwardNominee.Conditions
		Get
			' The child collections are fetched by relationship name and have no setters; callers
			' change their members rather than replace them.
			Return CType(Getter("Conditions"), CALNENIX.API.AwardInfo.IAwardNomineeConditions)
		End Get
	End Property

	Public Overridable ReadOnly Property Nominations() As CALNENIX.API.AwardInfo.IAwardNomineeNominations Implements API.AwardInfo.IAwardNominee.Nominations
		Get
			Return CType(Getter("Nominations"), CALNENIX.API.AwardInfo.IAwardNomineeNominations)
		End Get
	End Property

	Public Overridable ReadOnly Property Reviewers() As CALNENIX.API.AwardInfo.IAwardNomineeReviewers Implements API.AwardInfo.IAwardNominee.Reviewers
		Get
			Return CType(Getter("Reviewers"), CALNENIX.API.AwardInfo.IAwardNomineeReviewers)
		End Get
	End Property

	'
	' Related Children
	'
	Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements API.AwardInfo.IAwardNominee.CustomerInfo
		Get
			' Related objects are likewise read only through Getter under their own names.
			Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	Public Overridable ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram Implements API.AwardInfo.IAwardNominee.AwardProgram
		Get
			Return CType(Getter("AwardProgram"), CALNENIX.API.AwardInfo.IAwardProgram)
		End Get
	End Property


    Public Overridable ReadOnly Property NomineeLastFirstName() As String Implements IAwardNominee.NomineeLastFirstName
        Get
            ' Returns the Friend field directly, so it never consults the Getter store.
            Return _NomineeLastFirstName
        End Get
    End Property

    Public Overridable ReadOnly Property NomineeLabelName() As String Implements IAwardNominee.NomineeLabelName
        Get
            Return _NomineeLabelName
        End Get
    End Property

    Public Overridable ReadOnly Property Recognitions() As IAwardProgramRecognitions Implements IAwardNominee.Recognitions
        Get
            ' DirectCast performs no conversion: a Nothing result passes through, but any stored
            ' object that does not implement the interface throws InvalidCastException.
            Return DirectCast(Getter("Recognitions"), IAwardProgramRecognitions)
        End Get
    End Property

    Public Overridable Property NomineeCreatedOnlineFlag() As Boolean Implements IAwardNominee.NomineeCreatedOnlineFlag
        Get
            Return CType(Getter("NomineeCreatedOnlineFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("NomineeCreatedOnlineFlag", Value)
        End Set
    End Property

    Public Overridable Property PointofContactName() As String Implements IAwardNominee.PointofContactName
        Get
            Return CType(Getter("PointofContactName"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PointofContactName", Value)
        End Set
    End Property

    Public Overridable Property PointofContactPhone() As String Implements IAwardNominee.PointofContactPhone
        Get
            Return CType(Getter("PointofContactPhone"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PointofContactPhone", Value)
        End Set
    End Property

    Public Overridable Property PointofContactEmailAddress() As String Implements IAwardNominee.PointofContactEmailAddress
        Get
            Return CType(Getter("PointofContactEmailAddress"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PointofContactEmailAddress", Value)
        End Set
    End Property

    Public Overridable Property PointofContactEmployer() As String Implements IAwardNominee.PointofContactEmployer
        Get
            Return CType(Getter("PointofContactEmployer"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PointofContactEmployer", Value)
        End Set
    End Property

    ''' <summary>
    ''' TotalScore is a whole Long while the average and median are Decimal, so the fractional
    ''' results keep their digits.
    ''' </summary>
    Public Overridable Property TotalScore() As Long Implements IAwardNominee.TotalScore
        Get
            Return CType(Getter("TotalScore"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("TotalScore", Value)
        End Set
    End Property

    Public Overridable Property AverageScore() As Decimal Implements IAwardNominee.AverageScore
        Get
            Return CType(Getter("AverageScore"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("AverageScore", Value)
        End Set
    End Property

    Public Overridable Property MedianScore() As Decimal Implements IAwardNominee.MedianScore
        Get
            Return CType(Getter("MedianScore"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("MedianScore", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property NomineeRecognitions() As IAwardNomineeRecognitions Implements IAwardNominee.NomineeRecognitions
        Get
            Return DirectCast(Getter("NomineeRecognitions"), IAwardNomineeRecognitions)
        End Get
    End Property

    Public Overridable ReadOnly Property ReviewProcessList() As IAwardProgramAwardReviewProcessList Implements IAwardNominee.ReviewProcessList
        Get
            Return DirectCast(Getter("ReviewProcessList"), IAwardProgramAwardReviewProcessList)
        End Get
    End Property

    Public Overridable ReadOnly Property IsEligibleForRecognition() As Boolean Implements IAwardNominee.IsEligibleForRecognition
        Get
            ' Like the name fields, this value comes only from the Friend field and stays False
            ' unless assembly code sets it.
            Return _IsEligibleForRecognition
        End Get
    End Property

    ''' <summary>
    ''' The employer ids are read-only here and, like the other Integer and String reads, become 0
    ''' or Nothing when the store holds nothing.
    ''' </summary>
    Public Overridable ReadOnly Property EmployerMasterCustomerId() As String Implements IAwardNominee.EmployerMasterCustomerId
        Get
            Return CType(Getter("EmployerMasterCustomerId"), String)
        End Get
    End Property
    Public Overridable ReadOnly Property EmployerSubCustomerId() As Integer Implements IAwardNominee.EmployerSubCustomerId
        Get
            Return CType(Getter("EmployerSubCustomerId"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Shared Shadows hides any base PropertyDescriptors of the same name, so calling it through
    ''' this class returns only this list.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' In Visual Basic the bound 0 means one element, index 0, which holds the single filter
        ' attribute.
        Dim attributes(0) As Attribute
        ' The array lists only scalar properties; the child collections, related objects and the
        ' three field-backed values are left out, so Sort places them after these names.
        Dim Properties() As String = New String() {"OrganizationId", "OrganizationUnitId", "AwardNomineeId", "AwardId", "MasterCustomerId", "SubCustomerId", "NomineeStatusCode", "NomineeStatusDate", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "NomineeCreatedOnlineFlag", "PointofContactName", "PointofContactPhone", "PointofContactEmailAddress", "PointofContactEmployer", "TotalScore", "AverageScore", "MedianScore", "EmployerMasterCustomerId", "EmployerSubCustomerId"}

        ' Only properties carrying Bindable(True) pass the filter given to GetProperties.
        attributes(0) = New BindableAttribute(True)

        ' Descriptors come from the API type mapped to IAwardNominee, and Sort places the names in
        ' the array first, in array order, then the rest by the default order, usually
        ' alphabetical; for example OrganizationId comes before OrganizationUnitId because the
        ' array lists it first.
        Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardNominee)), attributes).Sort(Properties)
    End Function


End Class

End Namespace
