' Represents one nomination of an award nominee as a bindable, serializable business object. The
' BusinessObject base keeps the column values, and this class reaches them by name through Getter
' and Setter. Friend fields hold extra values such as an attachment count, response text and
' completion flags. Other code in the assembly fills those fields in, and read-only properties
' return them. Related collections and linked objects are also fetched through Getter by name,
' while PropertyDescriptors supplies the bindable properties in a fixed order for data binding.
Option Strict Off
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ItemInfo
Imports CALNENIX.API.AwardInfo

Namespace AwardInfo

  <Serializable()>
  <System.ComponentModel.Description("Award Nominee Nomination")>
  Public Class AwardNomineeNomination
    Inherits BusinessObject
    Implements CALNENIX.API.AwardInfo.IAwardNomineeNomination

#Region "Internal member and property definitions for class AwardNomineeNomination"

    ''' <summary>
    ''' Friend backing value filled in by other code in the same assembly, not by the base class's
    ''' named store. Its property exposes it read-only, so callers outside the assembly cannot
    ''' change it, and it starts at zero.
    ''' </summary>
    Friend _DocumentsAttached As Int32

    ''' <summary>
    ''' The text fields start as String.Empty, so a fresh instance returns an empty string rather
    ''' than Nothing until code in the assembly assigns them.
    ''' </summary>
    Friend _ResponseDetail As String = String.Empty

    Friend _NominatorLastFirstName As String = String.Empty

    Friend _NominatorLabelName As String = String.Empty

    ''' <summary>
    ''' The only Friend-backed value with a public setter, through IsRelatedDocumentDeleteRequired.
    ''' It defaults to False.
    ''' </summary>
    Friend _IsRelatedDocumentDeleteRequired As Boolean

    Friend _UploadFilePrefix As String = String.Empty

    Friend _OrderNumberOrderLineNumberString As String = String.Empty

    ''' <summary>
    ''' Both flags default to False, so a new nomination reports neither required attachments nor
    ''' required responses as done until assembly code sets them.
    ''' </summary>
    Friend _RequiredAttachmentsUploadedFlag As Boolean

    Friend _RequiredResponsesProvidedFlag As Boolean

#End Region

#Region "Base class overrides and supporting methods for class AwardNomineeNomination"

    ''' <summary>
    ''' Parameterless constructor. The other overloads pass a container collection, a data row, a
    ''' schema or serialization data straight to BusinessObject and do no further work here.
    ''' </summary>
    Public Sub New()
      MyBase.New
    End Sub


    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub


    ''' <summary>
    ''' Builds the object over an existing DataRow, so its named values come from that row through
    ''' the base class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for this Serializable type. It adds nothing beyond the base
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub


    Public Overrides ReadOnly Property ContainerType As Type
      Get
        ' Reports AwardNomineeNominations as the collection type that holds instances of this
        ' class.
        Return GetType(AwardNomineeNominations)
      End Get
    End Property

#End Region

#Region "Properties for class AwardNomineeNomination"

    ''' <summary>
    ''' Each stored property reads and writes through Getter and Setter, using its name as a string
    ''' key. The compiler does not check that key, so a rename must also change the string here and
    ''' the matching entry in PropertyDescriptors.
    ''' </summary>
    Public Overridable Property OrganizationId As String Implements IAwardNomineeNomination.OrganizationId
      Get
        Return Getter(Of String)("OrganizationId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements IAwardNomineeNomination.OrganizationUnitId
      Get
        Return Getter(Of String)("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property AwardNomineeNominationId As Int64 Implements IAwardNomineeNomination.AwardNomineeNominationId
      Get
        Return Getter(Of Int64)("AwardNomineeNominationId")
      End Get
      Set(ByVal Value As Int64)
        Setter("AwardNomineeNominationId", Value)
      End Set
    End Property

    Public Overridable Property AwardNomineeId As Int64 Implements IAwardNomineeNomination.AwardNomineeId
      Get
        Return Getter(Of Int64)("AwardNomineeId")
      End Get
      Set(ByVal Value As Int64)
        Setter("AwardNomineeId", Value)
      End Set
    End Property

    Public Overridable Property AwardId As Int64 Implements IAwardNomineeNomination.AwardId
      Get
        Return Getter(Of Int64)("AwardId")
      End Get
      Set(ByVal Value As Int64)
        Setter("AwardId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements IAwardNomineeNomination.MasterCustomerId
      Get
        Return Getter(Of String)("MasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements IAwardNomineeNomination.SubCustomerId
      Get
        Return Getter(Of Integer)("SubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    Public Overridable Property NominationDate As Date Implements IAwardNomineeNomination.NominationDate
      Get
        Return Getter(Of Date)("NominationDate")
      End Get
      Set(ByVal Value As Date)
        Setter("NominationDate", Value)
      End Set
    End Property

    ''' <summary>
    ''' This flag and the audit fields below have no Setter call, so they can change only through
    ''' the base class's own store, for example when loaded from a row.
    ''' </summary>
    Public Overridable ReadOnly Property FirstNominationFlag As Boolean Implements IAwardNomineeNomination.FirstNominationFlag
      Get
        Return Getter(Of Boolean)("FirstNominationFlag")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements IAwardNomineeNomination.AddedBy
      Get
        Return Getter(Of String)("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IAwardNomineeNomination.AddedOn
      Get
        Return Getter(Of Date)("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IAwardNomineeNomination.ChangedBy
      Get
        Return Getter(Of String)("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IAwardNomineeNomination.ChangedOn
      Get
        Return Getter(Of Date)("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IAwardNomineeNomination.ConcurrencyId
      Get
        Return Getter(Of Int64)("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' Related collections and linked objects are fetched by name, just like plain columns. What
    ''' comes back when nothing is linked is up to Getter in the base class.
    ''' </summary>
    Public Overridable ReadOnly Property Documents As IAwardNomineeDocuments Implements IAwardNomineeNomination.Documents
      Get
        Return Getter(Of IAwardNomineeDocuments)("Documents")
      End Get
    End Property

    Public Overridable ReadOnly Property Questions As IAwardNomineeQuestions Implements IAwardNomineeNomination.Questions
      Get
        Return Getter(Of IAwardNomineeQuestions)("Questions")
      End Get
    End Property

    Public Overridable ReadOnly Property NominatedBy As ICustomer Implements IAwardNomineeNomination.NominatedBy
      Get
        Return Getter(Of ICustomer)("NominatedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property Nominee As IAwardNominee Implements IAwardNomineeNomination.Nominee
      Get
        Return Getter(Of IAwardNominee)("Nominee")
      End Get
    End Property

    ''' <summary>
    ''' Returns the Friend counter rather than a stored column, which is why it is absent from the
    ''' order list in PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property DocumentsAttached As Int32 Implements IAwardNomineeNomination.DocumentsAttached
      Get
        Return _DocumentsAttached
      End Get
    End Property

    Public Overridable ReadOnly Property AwardProgram As IAwardProgram Implements IAwardNomineeNomination.AwardProgram
      Get
        Return Getter(Of IAwardProgram)("AwardProgram")
      End Get
    End Property

    Public Overridable ReadOnly Property ResponseDetail As String Implements IAwardNomineeNomination.ResponseDetail
      Get
        Return _ResponseDetail
      End Get
    End Property

    Public Overridable ReadOnly Property NominatorLastFirstName As String Implements IAwardNomineeNomination.NominatorLastFirstName
      Get
        Return _NominatorLastFirstName
      End Get
    End Property

    Public Overridable ReadOnly Property NominatorLabelName As String Implements IAwardNomineeNomination.NominatorLabelName
      Get
        Return _NominatorLabelName
      End Get
    End Property

    ''' <summary>
    ''' Setting this only records the flag. It does not touch Documents or any stored column.
    ''' </summary>
    Public Overridable Property IsRelatedDocumentDeleteRequired As Boolean Implements IAwardNomineeNomination.IsRelatedDocumentDeleteRequired
      Get
        Return _IsRelatedDocumentDeleteRequired
      End Get
      Set(ByVal Value As Boolean)
        _IsRelatedDocumentDeleteRequired = Value
      End Set
    End Property

    Public Overridable ReadOnly Property UploadFilePrefix As String Implements IAwardNomineeNomination.UploadFilePrefix
      Get
        Return _UploadFilePrefix
      End Get
    End Property

    Public Overridable Property NominationFeeOrderNumber As String Implements IAwardNomineeNomination.NominationFeeOrderNumber
      Get
        Return Getter(Of String)("NominationFeeOrderNumber")
      End Get
      Set(ByVal Value As String)
        Setter("NominationFeeOrderNumber", Value)
      End Set
    End Property

    Public Overridable Property NominationFeeOrderLineNumber As Integer Implements IAwardNomineeNomination.NominationFeeOrderLineNumber
      Get
        Return Getter(Of Integer)("NominationFeeOrderLineNumber")
      End Get
      Set(ByVal Value As Integer)
        Setter("NominationFeeOrderLineNumber", Value)
      End Set
    End Property

    ''' <summary>
    ''' Returns a string prepared by assembly code. It is not rebuilt when NominationFeeOrderNumber
    ''' or NominationFeeOrderLineNumber change.
    ''' </summary>
    Public Overridable ReadOnly Property OrderNumberOrderLineNumberString As String Implements IAwardNomineeNomination.OrderNumberOrderLineNumberString
      Get
        Return _OrderNumberOrderLineNumberString
      End Get
    End Property

    Public Overridable Property NominationStatusCode As ICode Implements IAwardNomineeNomination.NominationStatusCode
      Get
        Return Getter(Of ICode)("NominationStatusCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("NominationStatusCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Implements the interface member of the same name, so callers holding IAwardNomineeNomination
    ''' can reach it. It is not Overridable, so subclasses cannot replace it.
    ''' </summary>
    Public Property NominationStatusCodeString As String Implements IAwardNomineeNomination.NominationStatusCodeString
      Get
        ' The second argument asks Getter for a string form of the NominationStatusCode field. This
        ' property is not Overridable and not part of IAwardNomineeNomination, so callers that
        ' hold only the interface cannot reach it.
        Return Getter(Of String)("NominationStatusCode", True)
      End Get
      Set(ByVal Value As String)
        ' Looks Value up in the code list of the current NominationStatusCode and stores the
        ' resulting code object. NominationStatusCode must already be non-Nothing before this
        ' call, because its List is the source of valid codes.
        Me.NominationStatusCode = Me.NominationStatusCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable ReadOnly Property RequiredAttachmentsUploadedFlag As Boolean Implements IAwardNomineeNomination.RequiredAttachmentsUploadedFlag
      Get
        Return _RequiredAttachmentsUploadedFlag
      End Get
    End Property

    Public Overridable ReadOnly Property RequiredResponsesProvidedFlag As Boolean Implements IAwardNomineeNomination.RequiredResponsesProvidedFlag
      Get
        Return _RequiredResponsesProvidedFlag
      End Get
    End Property

    Public Overridable ReadOnly Property NominationReviewers As IAwardNominationReviewers Implements IAwardNomineeNomination.NominationReviewers
      Get
        Return Getter(Of IAwardNominationReviewers)("NominationReviewers")
      End Get
    End Property

    Public Overridable ReadOnly Property EmployerMasterCustomerId As String Implements IAwardNomineeNomination.EmployerMasterCustomerId
      Get
        Return Getter(Of String)("EmployerMasterCustomerId")
      End Get
    End Property

    Public Overridable ReadOnly Property EmployerSubCustomerId As Integer Implements IAwardNomineeNomination.EmployerSubCustomerId
      Get
        Return Getter(Of Integer)("EmployerSubCustomerId")
      End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Always throws in this class, so a subclass must override it to actually add questions.
    ''' </summary>
    Public Overridable Sub AddDefaultQuestions() Implements IAwardNomineeNomination.AddDefaultQuestions
      Throw New NotImplementedException(" AddDefaultQuestions is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub


    ''' <summary>
    ''' Also always throws here. CopyRequiredOnly is ignored, which leaves it to the override to
    ''' decide how the flag limits copying.
    ''' </summary>
    Public Overridable Sub AddDefaultAttachments(ByVal CopyRequiredOnly As Boolean) Implements IAwardNomineeNomination.AddDefaultAttachments
      Throw New NotImplementedException(" AddDefaultAttachments is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

#End Region


#Region "Property Descriptors"

    ''' <summary>
    ''' Builds the property descriptors used for data binding. It looks up the API type that App
    ''' maps to IAwardNomineeNomination rather than naming this class, so the descriptors describe
    ''' whichever type is mapped.
    ''' </summary>
    Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Nineteen stored properties in display order. Any other bindable property still appears in
      ' the result, after these.
      Dim Order As String() = {"OrganizationId", "OrganizationUnitId", "AwardNomineeNominationId", "AwardNomineeId", "AwardId", "MasterCustomerId", "SubCustomerId", "NominationDate", "FirstNominationFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "NominationFeeOrderNumber", "NominationFeeOrderLineNumber", "NominationStatusCode", "EmployerMasterCustomerId", "EmployerSubCustomerId"}
      ' Only properties marked Bindable(True) are returned.
      Dim Attributes() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
      Dim Descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAwardNomineeNomination)), Attributes)

      ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The listed
      ' names come first, in array order, and the rest follow alphabetically. For example,
      ' ResponseDetail, if bindable, would come after EmployerSubCustomerId.
      Return Descriptors.Sort(Order)

    End Function


#End Region


  End Class

End Namespace
