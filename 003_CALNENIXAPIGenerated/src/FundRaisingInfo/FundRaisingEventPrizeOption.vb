' Exposes one fund raising event prize option as a business object whose properties all read and
' write named fields through the inherited Getter and Setter, converting each stored value to the
' declared type. The constructors only forward to BusinessObject, covering a stand-alone object,
' one owned by a collection with or without an existing DataRow, one built from a schema, and one
' being deserialized. ContainerType links the item to its FundRaisingEventPrizeOptions collection.
' PropertyDescriptors gives data binding the bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
  
  <Serializable()> _
  <DescriptionAttribute("Fund Raising Event Prize Option")> _
  Public Class FundRaisingEventPrizeOption

    Inherits BusinessObject
    Implements IFundRaisingEventPrizeOption

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Nothing is passed as the row, so the object joins the container without an existing
      ' DataRow and the base class decides how its fields start.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor; restoring every field is left entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        ' Names the collection type that holds these items, which the base class can use when
        ' placing or creating the object.
        Return GetType(FundRaisingEventPrizeOptions)
      End Get
    End Property

    Public Overridable Property FundRaisingEventPrizeId As Int64 Implements IFundRaisingEventPrizeOption.FundRaisingEventPrizeId
      Get
        ' CLng converts whatever the base class stores to a Long; a value VB cannot convert raises
        ' InvalidCastException instead of yielding a default.
        Return CLng(Getter("FundRaisingEventPrizeId"))
      End Get
      Set(ByVal Value As Int64)
        Setter("FundRaisingEventPrizeId", Value)
      End Set
    End Property

    Public Overridable Property FundRaisingEventPrizeOptionId As Int64 Implements IFundRaisingEventPrizeOption.FundRaisingEventPrizeOptionId
      Get
        Return CLng(Getter("FundRaisingEventPrizeOptionId"))
      End Get
      Set(ByVal Value As Int64)
        Setter("FundRaisingEventPrizeOptionId", Value)
      End Set
    End Property

    Public Overridable Property SortOrder As Integer Implements IFundRaisingEventPrizeOption.SortOrder
      Get
        Return CInt(Getter("SortOrder"))
      End Get
      Set(ByVal Value As Integer)
        Setter("SortOrder", Value)
      End Set
    End Property

    Public Overridable Property ValidToDate As Date Implements IFundRaisingEventPrizeOption.ValidToDate
      Get
        Return CDate(Getter("ValidToDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("ValidToDate", Value)
      End Set
    End Property

    Public Overridable Property Comments As String Implements IFundRaisingEventPrizeOption.Comments
      Get
        Return CStr(Getter("Comments"))
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields have no setter here, so their values change only through the fields held by
    ''' the base class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements IFundRaisingEventPrizeOption.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements IFundRaisingEventPrizeOption.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements IFundRaisingEventPrizeOption.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements IFundRaisingEventPrizeOption.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IFundRaisingEventPrizeOption.ConcurrencyId
      Get
        ' ConcurrencyId is read-only to callers; it is only read from the stored field.
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable Property ValidFromDate As Date Implements IFundRaisingEventPrizeOption.ValidFromDate
      Get
        Return CDate(Getter("ValidFromDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("ValidFromDate", Value)
      End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements IFundRaisingEventPrizeOption.ActiveFlag
      Get
        Return CBool(Getter("ActiveFlag"))
      End Get
      Set(ByVal Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    Public Overridable Property PrizeOptionCode As ICode Implements IFundRaisingEventPrizeOption.PrizeOptionCode
      Get
        ' CType leaves Nothing as Nothing and throws if the stored value does not implement ICode.
        Return CType(Getter("PrizeOptionCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("PrizeOptionCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Hidden from property grids so only PrizeOptionCode appears there; it is also left out of the
    ''' PropertyDescriptors name list.
    ''' </summary>
    <Browsable(False)>
    Public Property PrizeOptionCodeString As String Implements IFundRaisingEventPrizeOption.PrizeOptionCodeString
      Get
        ' Reads the same PrizeOptionCode field, but the True argument asks the base Getter for an
        ' alternate read that is returned as a String.
        Return CStr(Getter("PrizeOptionCode", True))
      End Get
      Set(ByVal Value As String)
        ' Resolves the string through the current code's List, converts the match to a code
        ' object, then assigns it via the PrizeOptionCode setter so the normal Setter path runs.
        PrizeOptionCode = PrizeOptionCode.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property PrizeOptionDescription As String Implements IFundRaisingEventPrizeOption.PrizeOptionDescription
      Get
        Return CStr(Getter("PrizeOptionDescription"))
      End Get
      Set(ByVal Value As String)
        Setter("PrizeOptionDescription", Value)
      End Set
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim attributes() As Attribute
      Dim descriptors As PropertyDescriptorCollection
      ' The upper bound 13 gives fourteen slots, one for each name assigned below.
      Dim names(13) As String
      attributes = New Attribute(0) {}
      names(0) = "FundRaisingEventPrizeId"
      names(1) = "FundRaisingEventPrizeOptionId"
      names(2) = "SortOrder"
      names(3) = "ValidToDate"
      names(4) = "Comments"
      names(5) = "AddedBy"
      names(6) = "AddedOn"
      names(7) = "ChangedBy"
      names(8) = "ChangedOn"
      names(9) = "ConcurrencyId"
      names(10) = "ValidFromDate"
      names(11) = "ActiveFlag"
      names(12) = "PrizeOptionCode"
      names(13) = "PrizeOptionDescription"
      ' The single BindableAttribute(True) acts as a filter, so only properties marked bindable
      ' are returned.
      attributes(0) = New BindableAttribute(True)
      descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IFundRaisingEventPrizeOption)), attributes)
      ' Sort places the listed names first in this array order, for example
      ' FundRaisingEventPrizeId before SortOrder, and any other returned property follows
      ' alphabetically.
      Return descriptors.Sort(names)
    End Function

  End Class

End Namespace
