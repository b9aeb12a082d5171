' Holds one application event detail record as a data-bound business object, and every property
' reads or writes a named column through the Getter and Setter it inherits from BusinessObject.
' Storage, conversion and row handling therefore stay in the base class. The constructors forward
' to matching base constructors for each way an instance is made: empty, inside a collection, from
' a data row, from a schema, or from serialized data. Each ICode-typed column has a paired String
' property, and that property's setter goes through the typed property. PropertyDescriptors
' returns bindable property descriptors in a fixed column order for data binding.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core

Namespace ApplicationInfo

	''' <summary>
	''' Serializable lets the runtime serialize instances, and it pairs with the SerializationInfo
	''' constructor further down; the Description text is what component-model consumers read as
	''' this type's display description.
	''' </summary>
	<Serializable()> _
	<System.ComponentModel.Description("Application Event Detail")>
    Public Class ApplicationEventDetail
        Inherits BusinessObject
		Implements IApplicationEventDetail


		''' <summary>
		''' None of the constructors set any state of their own; each passes its arguments to the
		''' base constructor with the same shape.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub
		' TOC: Constructor
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Nothing is passed for the row, so this is the container-only form of the
			' two-argument base constructor used just below.
			MyBase.New(Container, Nothing)
		End Sub
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			' Use this form when a DataRow already exists, so the object is tied to both the
			' collection and that row.
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(ByVal Schema As ISchema)
			' This form starts the object from a schema and passes no container or row.
			MyBase.New(Schema)
		End Sub
		' TOC 1: For Serialization
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			' Deserialization hands info and context straight to the base, so whatever is restored
			' from the stream is handled there.
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
                ' The collection type tied to this object is ApplicationEventDetails; change it
                ' together with that collection class.
                Return GetType(ApplicationEventDetails)
			End Get
        End Property

        ''' <summary>
        ''' Every property below follows one pattern: the string key given to Getter and Setter is
        ''' the column name, and renaming the property does not rename the key. CType turns a
        ''' Nothing result into 0 for Long, so a missing value reads as 0, not as an error.
        ''' </summary>
        Public Overridable Property ApplicationEventDetailId() As Long Implements IApplicationEventDetail.ApplicationEventDetailId
            Get
                Return CType(Getter("ApplicationEventDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ApplicationEventDetailId", Value)
            End Set
        End Property

        ''' <summary>
        ''' For String columns CType keeps Nothing as Nothing, so callers must allow a null string
        ''' here, unlike the numeric columns, which read 0.
        ''' </summary>
        Public Overridable Property OrganizationId() As String Implements IApplicationEventDetail.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IApplicationEventDetail.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property Subsystem() As String Implements IApplicationEventDetail.Subsystem
            Get
                Return CType(Getter("Subsystem"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' CType is a reference cast here, so a stored value that does not implement ICode throws
        ''' InvalidCastException when read.
        ''' </summary>
        Public Overridable Property EventCode() As CALNENIX.API.Core.ICode Implements IApplicationEventDetail.EventCode
            Get
                Return CType(Getter("EventCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("EventCode", Value)
            End Set
        End Property
        ' Toc 8: Special Code for Code Strings
        Public Property EventCodeString() As String
            Get
                ' The extra True argument picks a different Getter form from the typed EventCode
                ' property, and its result is cast to String rather than ICode.
                Return CType(Getter("EventCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The lookup starts from the current EventCode object's List, so EventCode must
                ' already hold a code object before this setter is used. The object from
                ' ToCodeObject is then stored through the EventCode setter, so it reaches Setter
                ' like any direct assignment.
                EventCode = EventCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property OrderNumber() As String Implements IApplicationEventDetail.OrderNumber
            Get
                Return CType(Getter("OrderNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrderNumber", Value)
            End Set
        End Property

        ''' <summary>
        ''' OrderLineNumber is an Integer, not a Long, so values above Integer.MaxValue (2147483647)
        ''' cannot be stored through this property.
        ''' </summary>
        Public Overridable Property OrderLineNumber() As Integer Implements IApplicationEventDetail.OrderLineNumber
            Get
                Return CType(Getter("OrderLineNumber"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("OrderLineNumber", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements IApplicationEventDetail.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        ''' <summary>
        ''' SubCustomerId is also Integer-typed, while the other numeric ids here are Long; keep the
        ''' interface and this property in step if the width changes.
        ''' </summary>
        Public Overridable Property SubCustomerId() As Integer Implements IApplicationEventDetail.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property ProductId() As Long Implements IApplicationEventDetail.ProductId
            Get
                Return CType(Getter("ProductId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property VoucherNumber() As Long Implements IApplicationEventDetail.VoucherNumber
            Get
                Return CType(Getter("VoucherNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("VoucherNumber", Value)
            End Set
        End Property

        Public Overridable Property CustomerAddressHistoryId() As Long Implements IApplicationEventDetail.CustomerAddressHistoryId
            Get
                Return CType(Getter("CustomerAddressHistoryId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerAddressHistoryId", Value)
            End Set
        End Property

        Public Overridable Property ReportingJobId() As Long Implements IApplicationEventDetail.ReportingJobId
            Get
                Return CType(Getter("ReportingJobId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ReportingJobId", Value)
            End Set
        End Property

        Public Overridable Property ARTransactionNumber() As Long Implements IApplicationEventDetail.ARTransactionNumber
            Get
                Return CType(Getter("ARTransactionNumber"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ARTransactionNumber", Value)
            End Set
        End Property

        Public Overridable Property SubIssueFulfillmentId() As Long Implements IApplicationEventDetail.SubIssueFulfillmentId
            Get
                Return CType(Getter("SubIssueFulfillmentId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("SubIssueFulfillmentId", Value)
            End Set
        End Property

        Public Overridable Property MarketingMailDetailId() As Long Implements IApplicationEventDetail.MarketingMailDetailId
            Get
                Return CType(Getter("MarketingMailDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("MarketingMailDetailId", Value)
            End Set
        End Property

        Public Overridable Property ExhibitionBoothRequestId() As Long Implements IApplicationEventDetail.ExhibitionBoothRequestId
            Get
                Return CType(Getter("ExhibitionBoothRequestId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ExhibitionBoothRequestId", Value)
            End Set
        End Property

        Public Overridable Property CustomerCommHistoryId() As Long Implements IApplicationEventDetail.CustomerCommHistoryId
            Get
                Return CType(Getter("CustomerCommHistoryId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CustomerCommHistoryId", Value)
            End Set
        End Property

        ''' <summary>
        ''' For the three Boolean flags, a Nothing from Getter reads as False through CType, so an
        ''' unset flag cannot be told apart from False here.
        ''' </summary>
        Public Overridable Property ProcessedFlag() As Boolean Implements IApplicationEventDetail.ProcessedFlag
            Get
                Return CType(Getter("ProcessedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ProcessedFlag", Value)
            End Set
        End Property

        Public Overridable Property ActivityCreatedFlag() As Boolean Implements IApplicationEventDetail.ActivityCreatedFlag
            Get
                Return CType(Getter("ActivityCreatedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("ActivityCreatedFlag", Value)
            End Set
        End Property

        Public Overridable Property EmailCreatedFlag() As Boolean Implements IApplicationEventDetail.EmailCreatedFlag
            Get
                Return CType(Getter("EmailCreatedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("EmailCreatedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit columns from here to ConcurrencyId have no setter in this class, so code using
        ''' the interface can only read them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationEventDetail.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        ''' <summary>
        ''' CType turns Nothing into Date's default, midnight of 1 January year 1, so an unset
        ''' AddedOn reads as that date, not as Nothing.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationEventDetail.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationEventDetail.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationEventDetail.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

		''' <summary>
		''' ConcurrencyId is exposed read-only like the audit columns; as a Long, Nothing reads as
		''' 0.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationEventDetail.ConcurrencyId
			Get
                Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

        ''' <summary>
        ''' CertificationCode uses the same ICode pattern as EventCode, with a String companion just
        ''' below.
        ''' </summary>
        Public Overridable Property CertificationCode() As CALNENIX.API.Core.ICode Implements IApplicationEventDetail.CertificationCode
            Get
                Return CType(Getter("CertificationCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("CertificationCode", Value)
            End Set
        End Property
        ' Toc 8: Special Code for Code Strings
        Public Property CertificationCodeString() As String
            Get
                ' As with EventCodeString, the True argument selects the other Getter form, and
                ' the result is cast to String.
                Return CType(Getter("CertificationCode", True), String)
            End Get
            Set(ByVal Value As String)
                ' The current CertificationCode must be a code object before this runs, since its
                ' List does the lookup of the given string.
                CertificationCode = CertificationCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property RequirementId() As CALNENIX.API.Core.ICode Implements IApplicationEventDetail.RequirementId
            Get
                Return CType(Getter("RequirementId"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("RequirementId", Value)
            End Set
        End Property
        ' Toc 8: Special Code for Code Strings
        Public Property RequirementIdString() As String
            Get
                Return CType(Getter("RequirementId", True), String)
            End Get
            Set(ByVal Value As String)
                ' RequirementId is ICode-typed despite its name, so a plain id string must go
                ' through this lookup, and the current RequirementId must already be set.
                RequirementId = RequirementId.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property RegistrationDate() As Date Implements IApplicationEventDetail.RegistrationDate
            Get
                ' An unset RegistrationDate reads as Date's default value, the same as the audit
                ' dates.
                Return CType(Getter("RegistrationDate"), Date)
            End Get
            Set(ByVal Value As Date)
                Setter("RegistrationDate", Value)
            End Set
        End Property

        Public Overridable Property CreditCardReqAnswerId() As Long Implements IApplicationEventDetail.CreditCardReqAnswerId
            Get
                Return CType(Getter("CreditCardReqAnswerId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("CreditCardReqAnswerId", Value)
            End Set
        End Property

        Public Overridable Property TranscriptCustomerTranscriptId() As Long Implements IApplicationEventDetail.TranscriptCustomerTranscriptId
            Get
                Return CType(Getter("TranscriptCustomerTranscriptId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("TranscriptCustomerTranscriptId", Value)
            End Set
        End Property


        ' List for Binding identity
        ' TOC 8: Override List if needed
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Sort(30) makes 31 slots, indices 0 to 30, one for each interface property in
            ' declaration order. The three String companion properties are not listed. A new
            ' property needs a larger bound and a name here; otherwise
            ' PropertyDescriptorCollection.Sort places it after the listed names in alphabetical
            ' order.
            Dim Sort(30) As String
            Sort(0) = "ApplicationEventDetailId"
            Sort(1) = "OrganizationId"
            Sort(2) = "OrganizationUnitId"
            Sort(3) = "Subsystem"
            Sort(4) = "EventCode"
            Sort(5) = "OrderNumber"
            Sort(6) = "OrderLineNumber"
            Sort(7) = "MasterCustomerId"
            Sort(8) = "SubCustomerId"
            Sort(9) = "ProductId"
            Sort(10) = "VoucherNumber"
            Sort(11) = "CustomerAddressHistoryId"
            Sort(12) = "ReportingJobId"
            Sort(13) = "ARTransactionNumber"
            Sort(14) = "SubIssueFulfillmentId"
            Sort(15) = "MarketingMailDetailId"
            Sort(16) = "ExhibitionBoothRequestId"
            Sort(17) = "CustomerCommHistoryId"
            Sort(18) = "ProcessedFlag"
            Sort(19) = "ActivityCreatedFlag"
            Sort(20) = "EmailCreatedFlag"
            Sort(21) = "AddedBy"
            Sort(22) = "AddedOn"
            Sort(23) = "ChangedBy"
            Sort(24) = "ChangedOn"
            Sort(25) = "ConcurrencyId"
            Sort(26) = "CertificationCode"
            Sort(27) = "RequirementId"
            Sort(28) = "RegistrationDate"
            Sort(29) = "CreditCardReqAnswerId"
            Sort(30) = "TranscriptCustomerTranscriptId"
            ' A one-element array holding BindableAttribute(True) is the attribute argument passed
            ' to TypeCache.GetProperties.
            Dim Attributes(0) As Attribute
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Descriptors come from the type that GetAPITypeForInterface returns for
            ' IApplicationEventDetail, not from GetType(ApplicationEventDetail), so the set shown
            ' for binding follows whatever type that lookup gives.
            Dim pdc As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IApplicationEventDetail)), Attributes)
            ' Sort returns a new, reordered collection: names found in the array come first in
            ' array order, so ApplicationEventDetailId leads and TranscriptCustomerTranscriptId is
            ' 31st.
            Return pdc.Sort(Sort)
        End Function


	End Class
End Namespace
