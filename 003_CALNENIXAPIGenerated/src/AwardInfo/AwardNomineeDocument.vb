' Wraps one award nominee document record as a business object. Most properties read and write
' named fields through the inherited Getter and Setter, converting each raw value with CStr, CLng,
' CDate, CBool or CType. Four properties keep their values in Friend fields of this class instead,
' so they bypass Getter and Setter and are left out of the PropertyDescriptors order.
' DocumentTypeCodeString gives a string view of DocumentTypeCode and turns a string back into a
' code object by looking it up in the current code's list. PropertyDescriptors returns the
' bindable properties of the API type mapped to IAwardNomineeDocument, sorted by a fixed list of
' field names.
Option Strict On
Option Explicit On

Imports CALNENIX.API
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace AwardInfo
<System.Serializable(), Description("Award Nominee Document")> _
Public Class AwardNomineeDocument
    Inherits BusinessObject
    Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument
#Region " Constructors "
    Public Sub New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor; it does no work of its own and passes the SerializationInfo and
    ''' StreamingContext straight to the base constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Overrides the base member so that it reports AwardNomineeDocuments as the container type for
    ''' this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(AwardNomineeDocuments)
        End Get
    End Property

#Region " AwardNomineeDocuments Properties "

    Public Overridable Property OrganizationId() As String
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' CLng turns a Nothing result from Getter into 0, so an unset id reads as 0 rather than
    ''' failing; the same conversion applies to every Long property in this class.
    ''' </summary>
    Public Overridable Property AwardNomineeDocumentId() As Long
        Get
            Return CLng(Getter("AwardNomineeDocumentId"))
        End Get
        Set(ByVal Value As Long)
            Setter("AwardNomineeDocumentId", Value)
        End Set
    End Property

    Public Overridable Property AwardId() As Long
        Get
            Return CLng(Getter("AwardId"))
        End Get
        Set(ByVal Value As Long)
            Setter("AwardId", Value)
        End Set
    End Property

    Public Overridable Property AwardDocumentId() As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.AwardDocumentId
        Get
            Return CLng(Getter("AwardDocumentId"))
        End Get
        Set(ByVal Value As Long)
            Setter("AwardDocumentId", Value)
        End Set
    End Property

    Public Overridable Property AwardNomineeId() As Long
        Get
            Return CLng(Getter("AwardNomineeId"))
        End Get
        Set(ByVal Value As Long)
            Setter("AwardNomineeId", Value)
        End Set
    End Property

    Public Overridable Property AwardNomineeNominationId() As Long
        Get
            Return CLng(Getter("AwardNomineeNominationId"))
        End Get
        Set(ByVal Value As Long)
            Setter("AwardNomineeNominationId", Value)
        End Set
    End Property

    Public Overridable Property DocumentTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.DocumentTypeCode
        Get
            Return CType(Getter("DocumentTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(ByVal Value As CALNENIX.API.Core.ICode)
            Setter("DocumentTypeCode", Value)
        End Set
    End Property
    ' DocumentTypeCode
    Public Property DocumentTypeCodeString() As String
        Get
            ' Reads the same DocumentTypeCode field through the Getter overload that takes True,
            ' rather than the ICode cast that DocumentTypeCode uses, and converts that result with
            ' CStr.
            Return CStr(Getter("DocumentTypeCode", True))
        End Get
        Set(ByVal Value As String)
            ' Looks the string up in the List of the code object already held and stores the code
            ' object it yields, so DocumentTypeCode must be set before this setter runs; calling
            ' List on Nothing throws a NullReferenceException.
            Me.DocumentTypeCode = Me.DocumentTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property URL() As String
        Get
            Return CStr(Getter("URL"))
        End Get
        Set(ByVal Value As String)
            Setter("URL", Value)
        End Set
    End Property

    Public Overridable Property ActualFileName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.ActualFileName
        Get
            Return CStr(Getter("ActualFileName"))
        End Get
        Set(ByVal Value As String)
            Setter("ActualFileName", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit values AddedBy through ConcurrencyId have only getters, so callers cannot change
    ''' them through this class; CDate turns a Nothing result into the default DateTime value.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As System.DateTime
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As System.DateTime
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' DocumentInfo, AwardProgram, AwardNominee and AwardNomineeNomination return related objects
    ''' that Getter yields under their own names. CType throws InvalidCastException when the stored
    ''' object does not implement the target interface.
    ''' </summary>
    Public Overridable ReadOnly Property DocumentInfo() As CALNENIX.API.AwardInfo.IAwardProgramDocument
        Get
            Return CType(Getter("DocumentInfo"), CALNENIX.API.AwardInfo.IAwardProgramDocument)
        End Get
    End Property

    ''' <summary>
    ''' Friend, so code in the same assembly can fill it while the public property stays read-only;
    ''' it starts as an empty string rather than Nothing.
    ''' </summary>
    Friend _DocumentDescription As String = String.Empty
    Public Overridable ReadOnly Property DocumentDescription() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.DocumentDescription
        Get
            Return _DocumentDescription
        End Get
    End Property

    ''' <summary>
    ''' Plain field that defaults to False; like the other Friend-backed values, it is not named in
    ''' the PropertyDescriptors order list.
    ''' </summary>
    Friend _IsFileUploadRequired As Boolean
    Public Overridable Property IsFileUploadRequired() As Boolean Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.IsFileUploadRequired
        Get
            Return _IsFileUploadRequired
        End Get
        Set(ByVal Value As Boolean)
            _IsFileUploadRequired = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string and is stored only in this instance, apart from the fields read
    ''' through Getter.
    ''' </summary>
    Friend _FullFilePath As String = String.Empty
    Public Overridable Property FullFilePath() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.FullFilePath
        Get
            Return _FullFilePath
        End Get
        Set(ByVal Value As String)
            _FullFilePath = Value
        End Set
    End Property

    Public Overridable ReadOnly Property AwardProgram() As CALNENIX.API.AwardInfo.IAwardProgram Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.AwardProgram
        Get
            Return CType(Getter("AwardProgram"), CALNENIX.API.AwardInfo.IAwardProgram)
        End Get
    End Property

    Public Overridable ReadOnly Property AwardNominee() As CALNENIX.API.AwardInfo.IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.AwardNominee
        Get
            Return CType(Getter("AwardNominee"), CALNENIX.API.AwardInfo.IAwardNominee)
        End Get
    End Property

    Public Overridable ReadOnly Property AwardNomineeNomination() As CALNENIX.API.AwardInfo.IAwardNomineeNomination Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.AwardNomineeNomination
        Get
            Return CType(Getter("AwardNomineeNomination"), CALNENIX.API.AwardInfo.IAwardNomineeNomination)
        End Get
    End Property

    ''' <summary>
    ''' Friend field filled only from within the assembly; the public WebDocumentType is read-only
    ''' and returns an empty string until it is set.
    ''' </summary>
    Friend _WebDocumentType As String = String.Empty
    Public Overridable ReadOnly Property WebDocumentType() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.WebDocumentType
        Get
            Return _WebDocumentType
        End Get
    End Property

    ''' <summary>
    ''' CBool turns a Nothing result from Getter into False, so an unset flag reads as not uploaded
    ''' from the web.
    ''' </summary>
    Public Overridable Property FileUploadedFromWebFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.FileUploadedFromWebFlag
        Get
            Return CBool(Getter("FileUploadedFromWebFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("FileUploadedFromWebFlag", Value)
        End Set
    End Property

    Public Overridable Property UploadSubFolder() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeDocument.UploadSubFolder
        Get
            Return CStr(Getter("UploadSubFolder"))
        End Get
        Set(ByVal Value As String)
            Setter("UploadSubFolder", Value)
        End Set
    End Property

#End Region

#Region " PropertyDescriptors "

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' VB array bounds are upper indexes, so props(16) holds 17 names, matching the 17
        ' assignments below; adding a field to this order means raising the bound as well.
        Dim props(16) As String
        Dim attrs(0) As Attribute

        props(0) = "OrganizationId"
        props(1) = "OrganizationUnitId"
        props(2) = "AwardNomineeDocumentId"
        props(3) = "AwardId"
        props(4) = "AwardDocumentId"
        props(5) = "AwardNomineeId"
        props(6) = "AwardNomineeNominationId"
        props(7) = "DocumentTypeCode"
        props(8) = "URL"
        props(9) = "ActualFileName"
        props(10) = "AddedBy"
        props(11) = "AddedOn"
        props(12) = "ChangedBy"
        props(13) = "ChangedOn"
        props(14) = "ConcurrencyId"
        props(15) = "FileUploadedFromWebFlag"
        props(16) = "UploadSubFolder"


        ' The only attribute passed as the filter for the property lookup below.
        attrs(0) = New System.ComponentModel.BindableAttribute(True)
        ' Asks [Global].App for the API type mapped to IAwardNomineeDocument, then asks its
        ' TypeCache for that type's properties, passing the Bindable(True) array as the attribute
        ' filter.
        Dim descriptors As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeDocument)), attrs)
        ' Sort with a string array returns a new collection: properties named in props come first
        ' in that order (OrganizationId at index 0, UploadSubFolder at 16), and any others follow
        ' in the collection's default order, usually alphabetical.
        Return descriptors.Sort(props)
    End Function
#End Region


End Class
End Namespace
