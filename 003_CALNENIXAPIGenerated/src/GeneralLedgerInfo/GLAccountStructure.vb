' Represents one segment of a general ledger account structure as a business object whose values
' are held by the base class and read or written by field name through Getter and Setter. Each
' property converts the stored value to its declared type with CStr, CLng, CDate, CBool or CType.
' The two mask strings are kept in plain fields instead, so they bypass that storage. The shared
' PropertyDescriptors function lists the bindable properties in a fixed order for display or
' binding.
Imports CALNENIX
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo
  <Serializable>
  <Description("GL Account Structure")> _
  Public Class GLAccountStructure
    Inherits BusinessObject
    Implements IGLAccountStructure


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so this constructor supplies the base class with a container but
    ''' no backing data row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)

      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Lets the base class rebuild its state when a serialized instance is read back.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      'Required by Serialization
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Tells the base class which collection type, GLAccountStructures, holds instances of this
    ''' object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(GLAccountStructures)
      End Get
    End Property

    Public Overridable Property OrganizationId() As String Implements IGLAccountStructure.OrganizationId
      Get
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal value As String)
        Setter("OrganizationId", value)
      End Set
    End Property

    ''' <summary>
    ''' CLng converts the stored value to a 64-bit integer, and a Nothing value becomes 0.
    ''' </summary>
    Public Overridable Property SegmentNumber() As Long Implements IGLAccountStructure.SegmentNumber
      Get
        Return CLng(Getter("SegmentNumber"))
      End Get
      Set(ByVal value As Long)
        Setter("SegmentNumber", value)
      End Set
    End Property

    Public Overridable Property SegmentStartPosition() As Long Implements IGLAccountStructure.SegmentStartPosition
      Get
        Return CLng(Getter("SegmentStartPosition"))
      End Get
      Set(ByVal value As Long)
        Setter("SegmentStartPosition", value)
      End Set
    End Property

    Public Overridable Property SegmentLength() As Long Implements IGLAccountStructure.SegmentLength
      Get
        Return CLng(Getter("SegmentLength"))
      End Get
      Set(ByVal value As Long)
        Setter("SegmentLength", value)
      End Set
    End Property

    Public Overridable Property SegmentDescription() As String Implements IGLAccountStructure.SegmentDescription
      Get
        Return CStr(Getter("SegmentDescription"))
      End Get
      Set(ByVal value As String)
        Setter("SegmentDescription", value)
      End Set
    End Property

    Public Overridable Property GLSegmentTypeCode() As ICode Implements IGLAccountStructure.GLSegmentTypeCode
      Get
        Return CType(Getter("GLSegmentTypeCode"), ICode)
      End Get
      Set(ByVal value As ICode)
        Setter("GLSegmentTypeCode", value)
      End Set
    End Property

    ''' <summary>
    ''' The getter passes True as a second argument to Getter, which selects a different form of the
    ''' same GLSegmentTypeCode field from the ICode object the property above returns.
    ''' </summary>
    Public Property GLSegmentTypeCodeString() As String Implements IGLAccountStructure.GLSegmentTypeCodeString
      Get
        Return CStr(Getter("GLSegmentTypeCode", True))
      End Get
      Set(ByVal value As String)
        ' Finds the code matching the given text in the list reached through the current code
        ' object and stores the result. GLSegmentTypeCode must therefore already be set, or the
        ' member access throws NullReferenceException.
        Me.GLSegmentTypeCode = Me.GLSegmentTypeCode.List(value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency properties have no setters here, so their values are only read
    ''' through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IGLAccountStructure.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IGLAccountStructure.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IGLAccountStructure.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IGLAccountStructure.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IGLAccountStructure.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable ReadOnly Property Details() As IGLAccountDetails Implements IGLAccountStructure.Details
      Get
        Return CType(Getter("Details"), IGLAccountDetails)
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationInfo() As IApplicationOrganization Implements IGLAccountStructure.OrganizationInfo
      Get
        Return CType(Getter("OrganizationInfo"), IApplicationOrganization)
      End Get
    End Property


    ''' <summary>
    ''' Read-only publicly, but the Friend field below lets other code in the same assembly set it.
    ''' </summary>
    Public Overridable ReadOnly Property GLAccountMaskByLine As String Implements IGLAccountStructure.GLAccountMaskByLine
      Get
        Return _GLAccountMaskByLine
      End Get
    End Property

    ''' <summary>
    ''' Stored in a plain field rather than through Setter, so the value lives only on this instance
    ''' and not among the base-class field values.
    ''' </summary>
    Public Overridable Property GLAccountMask As String Implements IGLAccountStructure.GLAccountMask
      Get
        Return _GLAccountMask
      End Get
      Set(value As String)
        _GLAccountMask = value
      End Set
    End Property

    Public Overridable Property CompanySegmentFlag As Boolean Implements IGLAccountStructure.CompanySegmentFlag
      Get
        Return CBool(Getter("CompanySegmentFlag"))
      End Get
      Set(ByVal value As Boolean)
        Setter("CompanySegmentFlag", value)
      End Set
    End Property


    ''' <summary>
    ''' Resolves the API type registered for IGLAccountStructure, takes its properties marked
    ''' Bindable(True), and orders them by the names given. GLSegmentTypeCodeString, Details,
    ''' OrganizationInfo and both masks are absent from that name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IGLAccountStructure)), _
                                     New System.Attribute() {New BindableAttribute(True)}).
                                     Sort(New String() { _
                                           "OrganizationId", _
                                           "SegmentNumber", _
                                           "SegmentStartPosition", _
                                           "SegmentLength", _
                                           "SegmentDescription", _
                                           "GLSegmentTypeCode", _
                                           "AddedBy", _
                                           "AddedOn", _
                                           "ChangedBy", _
                                           "ChangedOn", _
                                           "ConcurrencyId", _
                                           "CompanySegmentFlag"})
    End Function

    ''' <summary>
    ''' Both fields start as empty strings, so the mask getters return "" rather than Nothing until
    ''' something assigns them.
    ''' </summary>
    Friend _GLAccountMaskByLine As String = String.Empty
    Friend _GLAccountMask As String = String.Empty

  End Class
End Namespace
