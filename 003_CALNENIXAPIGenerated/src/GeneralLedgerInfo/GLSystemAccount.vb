' Wraps one general ledger system account row as a business object. Each constructor passes its
' container, row, schema or serialization data straight to BusinessObject. ContainerType names
' GLSystemAccounts as the collection type, and the three read-only properties each fetch a named
' value through Getter and convert it to String with CStr.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' GL system account record of an organization unit (FGL_SYSTEM_ACCOUNT), as GLSystemAccounts
  ''' describes it; the account properties read the account numbers stored in the row.
  ''' </summary>
  <Global.System.Serializable()>
  <System.ComponentModel.Description("GL System Account")>
  Public Class GLSystemAccount
    Inherits BusinessObject
    Implements IGLSystemAccount

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' With only a container given, Nothing is passed in place of the DataRow; the next constructor
    ''' is the one that binds an existing row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(GLSystemAccounts)
      End Get
    End Property

    ''' <summary>
    ''' Each property reads the value named without the String suffix, so PayableAccountString
    ''' returns the PayableAccount value. None of the three has a setter.
    ''' </summary>
    Public ReadOnly Property PayableAccountString As String Implements IGLSystemAccount.PayableAccountString
      Get
        Return CStr(Me.Getter("PayableAccount", True))
      End Get
    End Property

    Public ReadOnly Property UnappliedReceiptAccountString As String Implements IGLSystemAccount.UnappliedReceiptAccountString
      Get
        Return CStr(Me.Getter("UnappliedReceiptAccount", True))
      End Get
    End Property

    Public ReadOnly Property UnearnedIncomeAccountString As String Implements IGLSystemAccount.UnearnedIncomeAccountString
      Get
        Return CStr(Me.Getter("UnearnedIncomeAccount", True))
      End Get
    End Property

  End Class

End Namespace
