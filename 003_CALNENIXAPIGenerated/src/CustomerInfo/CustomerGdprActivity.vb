' Exposes one customer GDPR activity record as a business object whose properties read and write
' named values through the inherited Getter and Setter, keyed by strings such as "ResolvedDate".
' The constructors hand a container collection, a DataRow, a schema or serialization data to the
' base class, which keeps the values that the properties then reach by name. IsCustomerAnonymized
' is the one property held in a field of this class instead. PropertyDescriptors gives the
' bindable properties of the API type mapped to ICustomerGdprActivity in a fixed order of names.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
<Serializable, Description("Customer Gdpr Activity")>
Public Class CustomerGdprActivity
Inherits CALNENIX.API.Core.BusinessObject
Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity

#Region "Generated Code"

  ''' <summary>
  ''' Backs IsCustomerAnonymized; being Friend, other code in the same assembly can set it without
  ''' going through the property.
  ''' </summary>
  Friend _IsCustomerAnonymized As Boolean

#Region "Constructors"

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passes Nothing as the row, so the object belongs to the container but no DataRow is supplied
    ' yet.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor matching the Serializable attribute; all restoring is left to the
  ''' base class.
  ''' </summary>
  Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

  ''' <summary>
  ''' Tells the base class which collection type owns these objects.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
    Get
      Return GetType(CustomerGdprActivities)
    End Get
  End Property

#Region "Properties"

#Region "Key Properties"

  Public Overridable Property CustomerGdprActivityId As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.CustomerGdprActivityId
    Get
      Return CStr(Getter("CustomerGdprActivityId"))
    End Get
    Set
      Setter("CustomerGdprActivityId", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.MasterCustomerId
    Get
      Return CStr(Getter("MasterCustomerId"))
    End Get
    Set
      Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.SubCustomerId
    Get
      Return CStr(Getter("SubCustomerId"))
    End Get
    Set
      Setter("SubCustomerId", Value)
    End Set
  End Property

  ''' <summary>
  ''' The stored value is cast to ICode, so whatever is kept under "GdprActivityCode" must be an
  ''' ICode or Nothing.
  ''' </summary>
  Public Overridable Property GdprActivityCode As ICode Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.GdprActivityCode
    Get
      Return CType(Getter("GdprActivityCode"), ICode)
    End Get
    Set
      Setter("GdprActivityCode", Value)
    End Set
  End Property

  Public Property GdprActivityCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.GdprActivityCodeString
    Get
      ' Reads the same "GdprActivityCode" entry as GdprActivityCode, passing an extra True flag to
      ' Getter, and converts the result to a string.
      Return CStr(Getter("GdprActivityCode", True))
    End Get
    Set
      ' Looks up Value in the list reached from the current GdprActivityCode, converts the match
      ' to a code object and assigns it through GdprActivityCode, so the Setter call for that
      ' property runs.
      GdprActivityCode = GdprActivityCode.List(Value).ToCodeObject
    End Set
  End Property

#End Region

#Region "Other Properties"

  Public Overridable Property Comments As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.Comments
    Get
      Return CStr(Getter("Comments"))
    End Get
    Set
      Setter("Comments", Value)
    End Set
  End Property

  ''' <summary>
  ''' If Getter returns Nothing, CDate yields Date's default value instead of failing. The same
  ''' holds for AddedOn and ChangedOn.
  ''' </summary>
  Public Overridable Property ResolvedDate As Date Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.ResolvedDate
    Get
      Return CDate(Getter("ResolvedDate"))
    End Get
    Set
      Setter("ResolvedDate", Value)
    End Set
  End Property

  ''' <summary>
  ''' If Getter returns Nothing, CBool gives False.
  ''' </summary>
  Public Overridable Property ResolvedFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.ResolvedFlag
    Get
      Return CBool(Getter("ResolvedFlag"))
    End Get
    Set
      Setter("ResolvedFlag", Value)
    End Set
  End Property

  Public Overridable Property ResolvedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.ResolvedBy
    Get
      Return CStr(Getter("ResolvedBy"))
    End Get
    Set
      Setter("ResolvedBy", Value)
    End Set
  End Property

#End Region

#Region "Standard Audit Properties"

  ''' <summary>
  ''' The audit properties have no Set, so their values come only from the data the base class
  ''' holds.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.AddedBy
    Get
      Return CStr(Getter("AddedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.AddedOn
    Get
      Return CDate(Getter("AddedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.ChangedBy
    Get
      Return CStr(Getter("ChangedBy"))
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.ChangedOn
    Get
      Return CDate(Getter("ChangedOn"))
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.ConcurrencyId
    Get
      Return CStr(Getter("ConcurrencyId"))
    End Get
  End Property

#End Region

#Region "Non-Updatable Properties"

  Public Overridable Property LastFirstName As String Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.LastFirstName
    Get
      Return CStr(Getter("LastFirstName"))
    End Get
    Set
      Setter("LastFirstName", Value)
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Unlike the other properties, this value bypasses Getter and Setter, so it lives only in this
  ''' instance's field.
  ''' </summary>
  Public Overridable Property IsCustomerAnonymized As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.IsCustomerAnonymized
    Get
      Return _IsCustomerAnonymized
    End Get
    Set
      _IsCustomerAnonymized = Value
    End Set
  End Property

#End Region

#Region "Methods"

#Region "Intermediate Relations"

  ''' <summary>
  ''' Reads the related customer through the same named Getter and casts it to ICustomers.
  ''' </summary>
  Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomers Implements CALNENIX.API.CustomerInfo.ICustomerGdprActivity.CustomerInfo
    Get
      Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomers)
    End Get
  End Property

#End Region

#End Region

#Region "Static Methods"

  ''' <summary>
  ''' Takes the properties marked Bindable(True) on the API type mapped to ICustomerGdprActivity and
  ''' sorts them by the name list below. GdprActivityCodeString, IsCustomerAnonymized and
  ''' CustomerInfo have no entry in that list.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerGdprActivity)), New Attribute() {New BindableAttribute(True)}).Sort(
      {
        "CustomerGdprActivityId",
        "MasterCustomerId",
        "SubCustomerId",
        "GdprActivityCode",
        "Comments",
        "ResolvedDate",
        "ResolvedFlag",
        "ResolvedBy",
        "AddedBy",
        "AddedOn",
        "ChangedBy",
        "ChangedOn",
        "ConcurrencyId",
        "LastFirstName"
    })

  End Function

#End Region

#End Region

End Class
End Namespace
