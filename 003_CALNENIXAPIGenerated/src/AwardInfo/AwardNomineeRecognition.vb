' Wraps one award nominee recognition record as a business object. Most data properties read and
' write named fields through the inherited Getter and Setter, while audit fields, the concurrency
' id and related-object lookups are read-only. AwardLevel, AwardWinnerName, AwardAmount and
' SortOrder instead return Friend fields that this class never assigns beyond their initial
' values. Because those fields are Friend, other code in the assembly can set them. The
' constructors forward to BusinessObject for the container and row, schema and deserialization
' paths, and PropertyDescriptors gives a fixed order for the bindable interface properties.
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization

Namespace AwardInfo

  ''' <summary>Provides business logic specific to a 'AwardNomineeRecognition' object.</summary>
  <Serializable()> _
  <System.ComponentModel.Description("Award Nominee Recognition")> _
  Public Class AwardNomineeRecognition
    Inherits BusinessObject
    Implements CALNENIX.API.AwardInfo.IAwardNomineeRecognition

    ''' <summary>
    ''' Backs SortOrder. It starts at 0, and nothing in this class changes it.
    ''' </summary>
    Friend _SortOrder As Integer
    ''' <summary>
    ''' Starting these as String.Empty makes AwardLevel and AwardWinnerName return "" rather than
    ''' Nothing until something sets them. _AwardAmount likewise starts at 0.
    ''' </summary>
    Friend _AwardLevel As String = String.Empty
    Friend _AwardWinnerName As String = String.Empty
    Friend _AwardAmount As Decimal

#Region " Object Construction and Initialization "

    ''' <summary>
    ''' Passes nothing to the base class explicitly, so the object starts without a container, row
    ''' or schema.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
      ' Forwards Nothing as the row, so only the container is supplied to the base class.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Supplies both the owning collection and an existing DataRow to the base class.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that pairs with the Serializable attribute. It hands the stored
    ''' state straight to the base class.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Tells the base class that AwardNomineeRecognitions is the collection type that holds these
    ''' objects.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(AwardNomineeRecognitions)
      End Get
    End Property

#Region " Data Properties "

    ''' <summary>
    ''' Each data property passes its own name as the field key to Getter and Setter. The key must
    ''' match the names used in the PropertyDescriptors sort list for the order there to apply.
    ''' </summary>
    Public Overridable Property AwardNomineeRecognitionId As Long Implements API.AwardInfo.IAwardNomineeRecognition.AwardNomineeRecognitionId
      Get
        Return Getter(Of Long)("AwardNomineeRecognitionId")
      End Get
      Set(value As Long)
        Setter("AwardNomineeRecognitionId", value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements API.AwardInfo.IAwardNomineeRecognition.OrganizationId
      Get
        Return Getter(Of String)("OrganizationId")
      End Get
      Set(value As String)
        Setter("OrganizationId", value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements API.AwardInfo.IAwardNomineeRecognition.OrganizationUnitId
      Get
        Return Getter(Of String)("OrganizationUnitId")
      End Get
      Set(value As String)
        Setter("OrganizationUnitId", value)
      End Set
    End Property

    Public Overridable Property AwardRecognitionId As Long Implements API.AwardInfo.IAwardNomineeRecognition.AwardRecognitionId
      Get
        Return Getter(Of Long)("AwardRecognitionId")
      End Get
      Set(value As Long)
        Setter("AwardRecognitionId", value)
      End Set
    End Property

    Public Overridable Property AwardId As Long Implements API.AwardInfo.IAwardNomineeRecognition.AwardId
      Get
        Return Getter(Of Long)("AwardId")
      End Get
      Set(value As Long)
        Setter("AwardId", value)
      End Set
    End Property

    Public Overridable Property AwardNomineeId As Long Implements API.AwardInfo.IAwardNomineeRecognition.AwardNomineeId
      Get
        Return Getter(Of Long)("AwardNomineeId")
      End Get
      Set(value As Long)
        Setter("AwardNomineeId", value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements API.AwardInfo.IAwardNomineeRecognition.MasterCustomerId
      Get
        Return Getter(Of String)("MasterCustomerId")
      End Get
      Set(value As String)
        Setter("MasterCustomerId", value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements API.AwardInfo.IAwardNomineeRecognition.SubCustomerId
      Get
        Return Getter(Of Integer)("SubCustomerId")
      End Get
      Set(value As Integer)
        Setter("SubCustomerId", value)
      End Set
    End Property

    ''' <summary>
    ''' Has only a getter, so this class gives callers no way to change the winner number.
    ''' </summary>
    Public Overridable ReadOnly Property AwardWinnerNumber As Integer Implements API.AwardInfo.IAwardNomineeRecognition.AwardWinnerNumber
      Get
        Return Getter(Of Integer)("AwardWinnerNumber")
      End Get
    End Property

    Public Overridable Property AwardDate As Date Implements API.AwardInfo.IAwardNomineeRecognition.AwardDate
      Get
        Return Getter(Of Date)("AwardDate")
      End Get
      Set(value As Date)
        Setter("AwardDate", value)
      End Set
    End Property

    Public Overridable Property Comments As String Implements API.AwardInfo.IAwardNomineeRecognition.Comments
      Get
        Return Getter(Of String)("Comments")
      End Get
      Set(value As String)
        Setter("Comments", value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn are read-only here. They are read
    ''' through Getter like the writable fields.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements API.AwardInfo.IAwardNomineeRecognition.AddedBy
      Get
        Return Getter(Of String)("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements API.AwardInfo.IAwardNomineeRecognition.AddedOn
      Get
        Return Getter(Of Date)("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements API.AwardInfo.IAwardNomineeRecognition.ChangedBy
      Get
        Return Getter(Of String)("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements API.AwardInfo.IAwardNomineeRecognition.ChangedOn
      Get
        Return Getter(Of Date)("ChangedOn")
      End Get
    End Property

    ''' <summary>
    ''' Read-only, so the concurrency value cannot be altered through this object.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.AwardInfo.IAwardNomineeRecognition.ConcurrencyId
      Get
        Return Getter(Of Long)("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' The related-object properties ask Getter for the field typed as the matching interface and
    ''' have no setter.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements API.AwardInfo.IAwardNomineeRecognition.CustomerInfo
      Get
        Return Getter(Of CALNENIX.API.CustomerInfo.ICustomer)("CustomerInfo")
      End Get
    End Property

    Public Overridable ReadOnly Property AwardProgramInfo As CALNENIX.API.AwardInfo.IAwardProgram Implements API.AwardInfo.IAwardNomineeRecognition.AwardProgramInfo
      Get
        Return Getter(Of CALNENIX.API.AwardInfo.IAwardProgram)("AwardProgramInfo")
      End Get
    End Property

    Public Overridable ReadOnly Property AwardNomineeInfo As CALNENIX.API.AwardInfo.IAwardNominee Implements API.AwardInfo.IAwardNomineeRecognition.AwardNomineeInfo
      Get
        Return Getter(Of CALNENIX.API.AwardInfo.IAwardNominee)("AwardNomineeInfo")
      End Get
    End Property

    Public Overridable ReadOnly Property AwardProgramRecognitionInfo As CALNENIX.API.AwardInfo.IAwardProgramRecognition Implements API.AwardInfo.IAwardNomineeRecognition.AwardProgramRecognitionInfo
      Get
        Return Getter(Of CALNENIX.API.AwardInfo.IAwardProgramRecognition)("AwardProgramRecognitionInfo")
      End Get
    End Property

    ''' <summary>
    ''' Not part of the implemented interface, and absent from the PropertyDescriptors sort list. It
    ''' returns the Friend field rather than a Getter value.
    ''' </summary>
    Public Overridable ReadOnly Property SortOrder As Integer
      Get
        Return _SortOrder
      End Get
    End Property

    Public Overridable Property RecognitionLevelCode As ICode Implements API.AwardInfo.IAwardNomineeRecognition.RecognitionLevelCode
      Get
        Return Getter(Of ICode)("RecognitionLevelCode")
      End Get
      Set(value As ICode)
        Setter("RecognitionLevelCode", value)
      End Set
    End Property
    ''' <summary>
    ''' Works as a string view of RecognitionLevelCode. The getter calls Getter with True for the
    ''' same field key. The setter looks the value up in the current code's List and converts the
    ''' match to a code object. RecognitionLevelCode must therefore be non-Nothing before this
    ''' setter runs.
    ''' </summary>
    Public Property RecognitionLevelCodeString As String
      Get
        Return Getter(Of String)("RecognitionLevelCode", True)
      End Get
      Set(value As String)
        Me.RecognitionLevelCode = Me.RecognitionLevelCode.List(value).ToCodeObject()
      End Set
    End Property
#End Region

#Region " Named Child Properties "

#End Region

    ''' <summary>
    ''' AwardLevel, AwardWinnerName and AwardAmount bypass Getter and return the Friend fields
    ''' directly. Values written through Setter never reach them.
    ''' </summary>
    Public Overridable ReadOnly Property AwardLevel As String Implements API.AwardInfo.IAwardNomineeRecognition.AwardLevel
      Get
        Return _AwardLevel
      End Get
    End Property

    Public Overridable ReadOnly Property AwardWinnerName As String Implements API.AwardInfo.IAwardNomineeRecognition.AwardWinnerName
      Get
        Return _AwardWinnerName
      End Get
    End Property

    Public Overridable ReadOnly Property AwardAmount As Decimal Implements API.AwardInfo.IAwardNomineeRecognition.AwardAmount
      Get
        Return _AwardAmount
      End Get
    End Property

    ''' <summary>
    ''' Looks up the API type registered for the interface and gets its properties carrying
    ''' Bindable(True) from the type cache. It then sorts them so the named properties come first in
    ''' the listed order, and any other bindable properties follow in the collection's default
    ''' order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.AwardInfo.IAwardNomineeRecognition)), _
         New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort( _
         New String() { _
                       "AwardNomineeRecognitionId", "OrganizationId", "OrganizationUnitId", "AwardRecognitionId", "AwardId", _
                       "AwardNomineeId", "MasterCustomerId", "SubCustomerId", "AwardWinnerNumber", "AwardDate", _
                       "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
                       "ConcurrencyId", "RecognitionLevelCode"})
    End Function

  End Class

End Namespace
