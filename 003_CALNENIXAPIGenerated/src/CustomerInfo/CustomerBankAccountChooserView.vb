' Wraps one row of a customer bank account chooser view as a read-only business object. Each
' property reads a named field through the inherited Getter and casts it to the type the interface
' declares. The two code-valued fields each have a String companion that reads the same field with
' a second argument of True. ContainerType links the item to its list class. The shared
' PropertyDescriptors returns the bindable properties in a fixed display order, and the list class
' finds that method by reflection.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

  <Serializable(), Description("Customer Bank Account Chooser View")> _
  Public Class CustomerBankAccountChooserView
    Inherits BusinessObject
    Implements ICustomerBankAccountChooserView

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so this object has a container but no data row behind it yet.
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
    ''' Deserialization constructor; it hands the stored state straight to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Names the collection type that holds these items, which is the list class defined alongside
    ''' this one.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(CustomerBankAccountChooserViewList)
      End Get
    End Property

#Region "CustomerEftInfoId PROPERTY "

    Public Overridable ReadOnly Property CustomerEftInfoId As Long Implements ICustomerBankAccountChooserView.CustomerEftInfoId
      Get
        ' A Nothing returned by Getter becomes 0 through CType rather than raising an error,
        ' because VB converts Nothing to the value type's default.
        Return CType(Getter("CustomerEftInfoId"), Long)
      End Get
    End Property

#End Region

#Region "MasterCustomerId PROPERTY "

    Public Overridable ReadOnly Property MasterCustomerId As String Implements ICustomerBankAccountChooserView.MasterCustomerId
      Get
        Return CType(Getter("MasterCustomerId"), String)
      End Get
    End Property

#End Region

#Region "SubCustomerId PROPERTY "

    Public Overridable ReadOnly Property SubCustomerId As Integer Implements ICustomerBankAccountChooserView.SubCustomerId
      Get
        Return CType(Getter("SubCustomerId"), Integer)
      End Get
    End Property

#End Region

#Region "LastFirstName PROPERTY "

    Public Overridable ReadOnly Property LastFirstName As String Implements ICustomerBankAccountChooserView.LastFirstName
      Get
        Return CType(Getter("LastFirstName"), String)
      End Get
    End Property

#End Region

#Region "AccountTypeCode COMBO PROPERTY "

    Public Overridable ReadOnly Property AccountTypeCode As ICode Implements ICustomerBankAccountChooserView.AccountTypeCode
      Get
        Return CType(Getter("AccountTypeCode"), ICode)
      End Get
    End Property

    ''' <summary>
    ''' Same field as AccountTypeCode, but requested with the second Getter argument set to True and
    ''' cast to String instead of ICode.
    ''' </summary>
    Public ReadOnly Property AccountTypeCodeString() As String Implements ICustomerBankAccountChooserView.AccountTypeCodeString
      Get
        Return CType(Getter("AccountTypeCode", True), String)
      End Get
    End Property

#End Region

#Region "BankName PROPERTY "

    Public Overridable ReadOnly Property BankName As String Implements ICustomerBankAccountChooserView.BankName
      Get
        Return CType(Getter("BankName"), String)
      End Get
    End Property

#End Region

#Region "Last4DigitbankAccountNumber PROPERTY "

    Public Overridable ReadOnly Property Last4DigitbankAccountNumber As String Implements ICustomerBankAccountChooserView.Last4DigitbankAccountNumber
      Get
        Return CType(Getter("Last4DigitbankAccountNumber"), String)
      End Get
    End Property

#End Region

#Region "BankAccountStatusCode COMBO PROPERTY "

    Public Overridable ReadOnly Property BankAccountStatusCode As ICode Implements ICustomerBankAccountChooserView.BankAccountStatusCode
      Get
        Return CType(Getter("BankAccountStatusCode"), ICode)
      End Get
    End Property

    ''' <summary>
    ''' String companion of BankAccountStatusCode, read the same way as AccountTypeCodeString.
    ''' </summary>
    Public ReadOnly Property BankAccountStatusCodeString() As String Implements ICustomerBankAccountChooserView.BankAccountStatusCodeString
      Get
        Return CType(Getter("BankAccountStatusCode", True), String)
      End Get
    End Property

#End Region

#Region "BankAccountStatusDate PROPERTY "

    Public Overridable ReadOnly Property BankAccountStatusDate As Date Implements ICustomerBankAccountChooserView.BankAccountStatusDate
      Get
        ' If Getter returns Nothing, CType yields Date's default (1/1/0001) rather than throwing.
        Return CType(Getter("BankAccountStatusDate"), Date)
      End Get
    End Property

#End Region

#Region "EndDate PROPERTY "

    Public Overridable ReadOnly Property EndDate As Date Implements ICustomerBankAccountChooserView.EndDate
      Get
        Return CType(Getter("EndDate"), Date)
      End Get
    End Property

#End Region

#Region " TypeDescriptor "

    ''' <summary>
    ''' Shared and Shadows, so it hides any base PropertyDescriptors. It is reached by name through
    ''' reflection in the list class rather than through inheritance.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection

      ' PropertyDescriptorCollection.Sort places the named properties first in this order, then
      ' sorts the rest by its default ordering. That matters for the two ...String companions,
      ' which are not named here.
      Dim sortOrder As String() = { _
          "CustomerEftInfoId" _
        , "MasterCustomerId" _
        , "SubCustomerId" _
        , "LastFirstName" _
        , "AccountTypeCode" _
        , "BankName" _
        , "Last4DigitbankAccountNumber" _
        , "BankAccountStatusCode" _
        , "BankAccountStatusDate" _
        , "EndDate" _
      }

      ' Only properties marked bindable are asked for. The type comes from the interface-to-type
      ' mapping in App rather than from this class directly.
      Dim attributes As Attribute() = {New BindableAttribute(True)}
      Dim result As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerBankAccountChooserView)), attributes)
      Return result.Sort(sortOrder)

    End Function

#End Region

  End Class

End Namespace
