Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

  ''' <summary>
  ''' Fund Raising Matching Gift Order View
  ''' </summary>
  <Description("Fund Raising Matching Gift Order View")> _
  <Serializable()> _
  Public Class FundRaisingMatchingGiftOrderView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView

#Region " Constructors "

    ''' <summary>
    ''' Implements the default constructor.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructor that takes a collection reference. This constructor is used when an existing 
    ''' business object is loaded from database and will be added to the collection.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
      ' No data row is passed, so this constructor takes no values from a row.
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Constructor that takes a collection reference and  a data row
    ''' </summary>
    ''' <param name="Container">A reference to the collection, where the object will be stored and to which it belongs.</param>
    ''' <param name="Row">Data row to initialize the values.</param>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Constructor that takes a schema reference
    ''' </summary>
    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Implements the constructor required for deserialization.
    ''' </summary>
    ''' <param name="info">The information required to deserialize.</param>
    ''' <param name="context">The context holding the serialization data.</param>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Overridable Properties "

    ''' <summary>
    ''' Returns the type of the collection that should be used to hold new instances of this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' New instances are held in FundRaisingMatchingGiftOrderViewList.
        Return GetType(FundRaisingMatchingGiftOrderViewList)
      End Get
    End Property

#End Region

#Region " IFundRaisingMatchingGiftOrderView Implementation "

    ''' <summary>
    ''' Every property of this view is read-only, and values come only through Getter.
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.OrganizationId
      Get
        ' If Getter returns Nothing, CStr keeps it as Nothing, so the string properties can return
        ' Nothing.
        Return CStr(Getter("OrganizationId"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
    End Property

    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.BillMasterCustomerId
      Get
        Return CStr(Getter("BillMasterCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.BillSubCustomerId
      Get
        ' If Getter returns Nothing, CInt gives 0, so a missing sub-customer id reads as 0. CDec
        ' below gives 0 in the same case, and CDate gives Date.MinValue.
        Return CInt(Getter("BillSubCustomerId"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.OrderNumber
      Get
        Return CStr(Getter("OrderNumber"))
      End Get
    End Property

    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.OrderLineNumber
      Get
        Return CDec(Getter("OrderLineNumber"))
      End Get
    End Property


    Public Overridable ReadOnly Property LineStatusCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.LineStatusCode
      Get
        Return CType(Getter("LineStatusCode"), ICode)
      End Get
    End Property
    ''' <summary>
    ''' Not part of the interface. It returns the code as a String through the two-argument Getter.
    ''' </summary>
    Public ReadOnly Property LineStatusCodeString() As String
      Get
        Return Getter("LineStatusCode", True)
      End Get
    End Property

    Public Overridable ReadOnly Property OrderDate() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.OrderDate
      Get
        Return CDate(Getter("OrderDate"))
      End Get
    End Property

    Public Overridable ReadOnly Property BaseTotalAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.BaseTotalAmount
      Get
        Return CDec(Getter("BaseTotalAmount"))
      End Get
    End Property

    Public Overridable ReadOnly Property ActualTotalAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.ActualTotalAmount
      Get
        Return CDec(Getter("ActualTotalAmount"))
      End Get
    End Property

    Public Overridable ReadOnly Property ProductTypeCode() As ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView.ProductTypeCode
      Get
        Return CType(Getter("ProductTypeCode"), ICode)
      End Get
    End Property
    Public ReadOnly Property ProductTypeCodeString() As String
      Get
        Return Getter("ProductTypeCode", True)
      End Get
    End Property

#End Region

#Region " Static Methods "

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Documentation in BusinessObject.vb

      'Create a list of property names
      Dim strProperties(10) As String
      Dim attrs(0) As Attribute

      ' The order here is the order of the returned descriptors. The ...CodeString properties are
      ' not listed, so they are left out.
      strProperties(0) = "OrganizationId"
      strProperties(1) = "OrganizationUnitId"
      strProperties(2) = "BillMasterCustomerId"
      strProperties(3) = "BillSubCustomerId"
      strProperties(4) = "OrderNumber"
      strProperties(5) = "OrderLineNumber"
      strProperties(6) = "LineStatusCode"
      strProperties(7) = "OrderDate"
      strProperties(8) = "BaseTotalAmount"
      strProperties(9) = "ActualTotalAmount"
      strProperties(10) = "ProductTypeCode"

      'Only bindable properties
      attrs(0) = New BindableAttribute(True)

      'Return the property list, filtered and sorted according to strProperties
      Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMatchingGiftOrderView)), attrs).Sort(strProperties)
    End Function

#End Region

  End Class

End Namespace
