' Exposes one transcript course CE record as a business object whose properties read and write
' named fields through the base class's Getter and Setter. The field names used here must match
' the property names that TranscriptCourseCEs registers in its schema. Each code field has two
' properties: an ICode property, and a string companion that reads the same field in string form
' and writes by turning a string back into a code object. The audit fields and ConcurrencyId are
' exposed read-only. PropertyDescriptors gives data binding a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo

Namespace TranscriptInfo
<Serializable(), ComponentModel.Description("Transcript Course CE")>
Public Class TranscriptCourseCE
    Inherits CALNENIX.API.Core.BusinessObject
	Implements ITranscriptCourseCE


#Region "Constructors"

	Public Sub New()
		MyBase.New()
	End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' Ties this item to its collection type, TranscriptCourseCEs, which builds the schema
            ' these properties read from.
            Return GetType(TranscriptCourseCEs)
        End Get
    End Property

	Public Overridable Property OrganizationId As String Implements ITranscriptCourseCE.OrganizationId
		Get
			Return DirectCast(Getter("OrganizationId"), String)
		End Get
        Set
            Setter("OrganizationId", Value)
		End Set
    End Property

	Public Overridable Property OrganizationUnitId As String Implements ITranscriptCourseCE.OrganizationUnitId
		Get
			Return DirectCast(Getter("OrganizationUnitId"), String)
		End Get
        Set
            Setter("OrganizationUnitId", Value)
		End Set
    End Property

	Public Overridable Property CourseCode As ICode Implements ITranscriptCourseCE.CourseCode
		Get
			Return DirectCast(Getter("CourseCode"), ICode)
		End Get
		Set
			Setter("CourseCode", Value)
		End Set
	End Property

	Public Property CourseCodeString As String 
        Get
            ' Reading with the second argument True yields the stored course code as a String
            ' rather than the ICode object.
            Return DirectCast(Getter("CourseCode", true), String)
        End Get
        Set
            ' The conversion calls List on the current CourseCode value, so this setter needs
            ' CourseCode to already hold a code object; the result then replaces it through the
            ' CourseCode setter.
            CourseCode = CourseCode.List(Value).ToCodeObject()
        End Set
    End Property

	Public Overridable Property CECreditTypeCode As ICode Implements ITranscriptCourseCE.CECreditTypeCode
		Get
			Return DirectCast(Getter("CECreditTypeCode"), ICode)
		End Get
		Set
			Setter("CECreditTypeCode", Value)
		End Set
	End Property

	Public Property CECreditTypeCodeString As String Implements ITranscriptCourseCE.CECreditTypeCodeString
        Get
            Return DirectCast(Getter("CECreditTypeCode", true), String)
        End Get
        Set
            ' Same conversion as CourseCodeString: the string is resolved through the list of the
            ' current CECreditTypeCode and stored as a code object.
            CECreditTypeCode = CECreditTypeCode.List(Value).ToCodeObject()
        End Set
    End Property

	Public Overridable Property CECredits As Decimal Implements ITranscriptCourseCE.CECredits
		Get
			' CDec turns an unset (Nothing) field into 0, which matches the schema default of 0.
			Return CDec(Getter("CECredits"))
		End Get
		Set
			Setter("CECredits", Value)
		End Set
	End Property
	
	Public Overridable ReadOnly Property AddedBy As String Implements ITranscriptCourseCE.AddedBy
		Get
			Return DirectCast(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn As Date Implements ITranscriptCourseCE.AddedOn
		Get
			Return DirectCast(Getter("AddedOn"), Date)
		End Get
	End Property
		
	Public Overridable ReadOnly Property ChangedBy As String Implements ITranscriptCourseCE.ChangedBy
		Get
			Return DirectCast(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn As Date Implements ITranscriptCourseCE.ChangedOn
		Get
			Return DirectCast(Getter("ChangedOn"), Date)
		End Get
	End Property
		
	Public Overridable ReadOnly Property ConcurrencyId As Long Implements ITranscriptCourseCE.ConcurrencyId
		Get
			' CLng likewise yields 0 for an unset field, which is also the schema default.
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property
		
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Ten entries, indices 0 to 9; properties named here come first in this order, and any
        ' other bindable property follows them.
        Dim columns(9) As String
        Dim attributes(0) As Attribute

		columns(0) = "OrganizationId"
		columns(1) = "OrganizationUnitId"
		columns(2) = "CourseCode"
		columns(3) = "CECreditTypeCode"
		columns(4) = "CECredits"
		columns(5) = "AddedBy"
		columns(6) = "AddedOn"
		columns(7) = "ChangedBy"
		columns(8) = "ChangedOn"
		columns(9) = "ConcurrencyId"
		
        ' Only properties carrying Bindable(True) are kept before the sort.
        attributes(0) = New ComponentModel.BindableAttribute(True)
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ITranscriptCourseCE)), attributes).Sort(columns)
    End Function

End Class
End Namespace
