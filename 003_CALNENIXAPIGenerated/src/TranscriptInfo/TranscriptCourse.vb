' Represents one transcript course record as a serializable business object. Every property reads
' or writes a named value through the base class Getter and Setter, keyed by a string equal to the
' property name. Code properties come in pairs: the ICode property holds the code object, and the
' String twin reads its text form and sets it by looking the text up in the current code's List.
' Related records such as programs, products, order details and course CE entries are read-only
' interface-typed values from the same Getter. The four product methods throw
' NotImplementedException here and are Overridable, so working versions must come from a derived
' class.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.CertificationInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Enumerations

Namespace TranscriptInfo
<Serializable, ComponentModel.Description("Transcript Course")> Partial Public Class TranscriptCourse
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.TranscriptInfo.ITranscriptCourse

    ''' <summary>
    ''' Names TranscriptCourses as the collection type that holds these objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(TranscriptCourses)
        End Get
    End Property

#Region " Schema Property Accessors "


    Public Overridable Property OrganizationId() As String
        Get
            ' Each accessor passes its own property name as the Getter and Setter key, so renaming
            ' a property without changing this string breaks the link to its stored value.
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property Description() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCourse.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property CourseTypeCode() As CALNENIX.API.Core.ICode
        Get
            Return CType(Getter("CourseTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("CourseTypeCode", Value)
        End Set
    End Property

    Public Property CourseTypeCodeString() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCourse.CourseTypeCodeString
        Get
            ' Passing True as the second Getter argument and casting to String yields the text
            ' form of CourseTypeCode rather than the ICode object.
            Return CType(Getter("CourseTypeCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' The lookup runs on the List of the code object already in CourseTypeCode, so that
            ' property must hold a code object before this setter is used; the converted result is
            ' stored back through the CourseTypeCode setter.
            CourseTypeCode() = CourseTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so callers of this
    ''' class can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Related-record properties like this one are read-only and typed as interfaces; the object
    ''' comes back from Getter under the same name as the property.
    ''' </summary>
    Public Overridable ReadOnly Property TranscriptProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms
        Get
            Return CType(Getter("TranscriptProgramInfo"), CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
        End Get
    End Property

    Public Overridable Property CertifiedFlag() As Boolean
        Get
            Return CType(Getter("CertifiedFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("CertifiedFlag", Value)
        End Set
    End Property

    Public Overridable Property ExpirationDate() As Date
        Get
            Return CType(Getter("ExpirationDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("ExpirationDate", Value)
        End Set
    End Property

    Public Overridable Property StatusCode() As CALNENIX.API.Core.ICode
        Get
            Return CType(Getter("StatusCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("StatusCode", Value)
        End Set
    End Property

    Public Property StatusCodeString() As String
        Get
            ' Works like CourseTypeCodeString, but this pair is not mapped to ITranscriptCourse,
            ' so it is reached only through the class itself.
            Return CType(Getter("StatusCode", True), String)
        End Get
        Set(ByVal Value As String)
            ' Needs StatusCode to already hold a code object, since its List does the text lookup.
            StatusCode() = StatusCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable ReadOnly Property ProductEducationInfo() As CALNENIX.API.ProductInfo.IProductEducationList
        Get
            Return CType(Getter("ProductEducationInfo"), CALNENIX.API.ProductInfo.IProductEducationList)
        End Get
    End Property

    Public Overridable Property CourseCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptCourse.CourseCode
        Get
            Return CType(Getter("CourseCode"), String)
        End Get
        Set(ByVal Value As String)
            Setter("CourseCode", Value)
        End Set
    End Property

    Public Overridable ReadOnly Property CertificationRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationRequirementDetails
        Get
            Return CType(Getter("CertificationRequirementDetailInfo"), CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
        End Get
    End Property

    Public Overridable ReadOnly Property CertificationCustomerRequirementDetailInfo() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails
        Get
            Return CType(Getter("CertificationCustomerRequirementDetailInfo"), CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetails
        Get
            Return CType(Getter("OrderDetailInfo"), CALNENIX.API.OrderInfo.IOrderDetails)
        End Get
    End Property

    Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProducts
        Get
            Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProducts)
        End Get
    End Property

    Public Overridable ReadOnly Property TranscriptCustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
        Get
            Return CType(Getter("TranscriptCustomerTranscriptInfo"), CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
        End Get
    End Property

    ''' <summary>
    ''' This is the only related-record property bound to ITranscriptCourse, so callers holding the
    ''' interface reach course CE entries through it.
    ''' </summary>
    Public Overridable ReadOnly Property TranscriptCourseCEs() As CALNENIX.API.TranscriptInfo.ITranscriptCourseCEs Implements CALNENIX.API.TranscriptInfo.ITranscriptCourse.TranscriptCourseCEs
        Get
            Return CType(Getter("TranscriptCourseCEs"), CALNENIX.API.TranscriptInfo.ITranscriptCourseCEs)
        End Get
    End Property

#End Region
#Region " Stub Methods "

    ''' <summary>
    ''' Each of these four product methods throws NotImplementedException on every call; being
    ''' Overridable, they only do work when a derived class overrides them.
    ''' </summary>
    Public Overridable Function AssociateProduct(ByVal ProductId As Long) As Boolean
        Throw New NotImplementedException(" AssociateProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function DisassociateProduct(ByVal ProductId As Long) As Boolean
        Throw New NotImplementedException(" DisassociateProduct is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function RefreshProductEducation() As Boolean
        Throw New NotImplementedException(" RefreshProductEducation is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function RefreshProductEducationCECredits(ProductID As Long) As Boolean
        Throw New NotImplementedException(" RefreshProductEducationCECredits is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' This bindable property descriptor method is used to populate a property grid control.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' These names come first in the sorted result, in this order;
        ' PropertyDescriptorCollection.Sort places any other descriptors returned after them
        ' alphabetically.
        Dim Filter() As String = {"OrganizationId", "OrganizationUnitId", "Description", _
                                 "CourseTypeCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
                                 "ConcurrencyId", "CertifiedFlag", "ExpirationDate", "StatusCode", _
                                 "CourseCode"}
        Dim Attrs() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
        ' Descriptors are taken from the type App.GetAPITypeForInterface returns for
        ' ITranscriptCourse, not from GetType(TranscriptCourse), with a Bindable(True) attribute
        ' passed as the filter.
        Dim myPDC As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourse)), Attrs)
        Return myPDC.Sort(Filter)
    End Function
#End Region

#Region " Standard Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' A container without a row passes Nothing for the row to the base constructor.
        MyBase.new(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        ' Hands both the owning container and an existing DataRow to the base constructor.
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; it forwards SerializationInfo and StreamingContext to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

#End Region

End Class
End Namespace
