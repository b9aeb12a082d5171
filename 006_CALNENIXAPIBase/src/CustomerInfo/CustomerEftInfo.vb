' Customer bank account (EFT) record that controls how account numbers, routing numbers, dates and
' statuses may change, and whether the account may be deleted. Setters validate at once: the
' routing number goes through a lazily created card processing interface, and a new end date may
' prompt for a bank account status. A status change is either stamped with the server date or
' rolled back, depending on a permission. PrenoteDate and BankAccountStatusDate are locked
' read-only on fill and on new rows, and the code here lifts that lock only briefly to write them.
' Deletion is blocked once an order detail references the account.
Imports System.CodeDom
Imports System.Runtime.Serialization
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects


Namespace CustomerInfo
<Serializable()> _
Public Class CustomerEftInfo
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerEftInfo

    Private _CreditCardInterface As ICCProcessingInterface
    ''' <summary>
    ''' Character used to mask account digits; a value containing it is treated as a masked display
    ''' value, not a real number.
    ''' </summary>
    Private Const C_MASK_CHAR As String = "*"
    ''' <summary>
    ''' Nothing until the first order lookup, then the cached answer for the object's lifetime.
    ''' </summary>
    Private _IsConsumedOnOrder As Nullable(Of Boolean)
    ''' <summary>
    ''' Set while a status change is being rolled back, so the next pass through the
    ''' BankAccountStatusCode setter only resets it.
    ''' </summary>
    Private _RevertBankStatus As Boolean = False

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Both dates are locked after loading so callers cannot edit them; BuildRow does the same
        ' for new rows.
        Me.ReadOnly("PrenoteDate") = True
        Me.ReadOnly("BankAccountStatusDate") = True
    End Sub

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()
        Me.ReadOnly("PrenoteDate") = True
        Me.ReadOnly("BankAccountStatusDate") = True
    End Sub

#Region " Friend properties "

    Public Overrides ReadOnly Property CanDelete As Boolean
        Get
            ' Because of OrElse, the order lookup and its can-not-delete issue only run when the
            ' base class already allows deletion.
            If Not MyBase.CanDelete OrElse IsConsumedOnOrder Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Checks ORDER_DETAIL_EFT_INFO once for this account's ID and caches the answer for the
    ''' object's lifetime, raising or clearing the issue on every read. A failed query leaves it
    ''' False, which permits deletion.
    ''' </summary>
    Private ReadOnly Property IsConsumedOnOrder As Boolean
        Get
            If Not _IsConsumedOnOrder.HasValue Then
                Dim oItem As CALNENIX.SqlObjects.IQueryResult
                _IsConsumedOnOrder = False
                Dim oRequest As New ExistsRequest("Order")
                oRequest.Tables.Add("ORDER_DETAIL_EFT_INFO")
                oRequest.QueryParameters.Add("ORDER_DETAIL_EFT_INFO", "CUS_EFT_INFO_ID", "CUS_EFT_INFO_ID", Me.CustomerEftInfoId)
                oItem = App.Execute(oRequest)
                If oItem.Success Then
                    _IsConsumedOnOrder = (oItem.DataSet.Tables(0).Rows.Count > 0)
                End If
            End If
            CanNotDeleteBankAccountIssue.Assert(_IsConsumedOnOrder, Me)
            Return _IsConsumedOnOrder
        End Get
    End Property

    Private ReadOnly Property CreditCardInterface() As CCProcessingInterface
        Get
            ' Created on first use and reused afterwards.
            If _CreditCardInterface Is Nothing Then
                _CreditCardInterface = New CCProcessingInterface()
            End If
            Return _CreditCardInterface
        End Get
    End Property

    Public Overrides Property RoutingNumber() As String
        Get
            Return MyBase.RoutingNumber
        End Get
        Set(ByVal value As String)
            MyBase.RoutingNumber = value
            ValidateBankRoutingNumber()
        End Set
    End Property

#End Region

#Region " Private methods "
    Private Sub ValidateBankRoutingNumber()
        Dim IsValid As Boolean = True

        ' An empty routing number counts as valid and clears the issue; any other value is checked
        ' by the card processing interface.
        If Not String.IsNullOrEmpty(Me.RoutingNumber) Then
            IsValid = CreditCardInterface.IsRoutingNumberValid(Me.RoutingNumber)
        End If
        InvalidRoutingNumberIssue.Assert(Not IsValid, Me)
    End Sub

#End Region

#Region "Public Properties"

    Public Overrides Property BankAccountNumberEncrypted As String
        Get
            Dim strVal As String = String.Empty
            ' Keeps the last four characters and pads with the mask character to the trimmed
            ' length, so 123456789 becomes *****6789. Values of four characters or fewer are shown
            ' in full.
            If BankAccountNumber.Trim().Length > 4 Then
                strVal = BankAccountNumber.Substring(BankAccountNumber.Trim().Length - 4, 4).PadLeft(BankAccountNumber.Trim().Length, C_MASK_CHAR)
            Else
                strVal = BankAccountNumber.Trim()
            End If
            Return strVal
        End Get
        Set(ByVal value As String)
            BankAccountNumber = value.Trim()
            ' The trimmed value is stored even when it contains the mask character; the issue
            ' flags that a masked display value was written back.
            InvalidAccountNumberIssue.Assert(value.Contains(C_MASK_CHAR), Me)
        End Set
    End Property

    Public Overrides Property EndDate As Date
        Get
            Return MyBase.EndDate
        End Get
        Set(value As Date)
            Dim blnIsInvalid As Boolean
            Dim strOldValue As Date = MyBase.EndDate
            MyBase.EndDate = value
            '
            '  the 'or' part here is bcs the setter is also being called from the DB. The DB has set the date as 1900, so we need to allow it.
            '  but allowing it sets the flag blnIsInvalid
            '
            blnIsInvalid = Not (EndDate <> Nothing AndAlso (MyBase.EndDate <= Nothing OrElse MyBase.EndDate > App.ServerDateTime.Date))
            InvalidEndDateIssue.Assert(Not blnIsInvalid, Me)
            '
            '  If value comes in the 'or' part , don't set these bcs we are being set by DB, not the user.
            '
            If blnIsInvalid AndAlso strOldValue <> MyBase.EndDate AndAlso MyBase.EndDate > Nothing Then
                CustomerEFTEndDateIssue.Assert(True, Me)
                Dim oIssue As IIssue = Me.ValidationIssues.Item((CustomerEFTEndDateIssue.GetKey(Me)))
                If Not oIssue Is Nothing AndAlso Not oIssue.Responses.SelectedResponse Is Nothing Then
                    If oIssue.Responses.SelectedResponse.Value = oIssue.Responses.Item(StandardResponseEnum.No).Value Then
                        BankAccountStatusCodeString = "DO_NOT_USE"
                    Else
                        BankAccountStatusCodeString = "CLOSED"
                    End If
                End If
                CustomerEFTEndDateIssue.Assert(False, Me)
            End If
        End Set
    End Property

    Public Overrides Property PrenoteStatusCode As ICode
        Get
            Return MyBase.PrenoteStatusCode
        End Get
        Set(ByVal Value As ICode)
            ' Once the prenote status is PRENOTED, further assignments are ignored.
            If (Me.PrenoteStatusCodeString <> "PRENOTED") Then
                MyBase.PrenoteStatusCode = Value
            End If
        End Set
    End Property

    Public Overrides Property BankAccountStatusCode As ICode
        Get
            Return MyBase.BankAccountStatusCode
        End Get
        Set(value As ICode)
            Dim oldStatusCode As String = MyBase.BankAccountStatusCodeString
            MyBase.BankAccountStatusCode = value
            ' With the permission, the change stands and BankAccountStatusDate is stamped with
            ' today's server date; the field is unlocked just for that write and its prior
            ' read-only state restored. Without it, the old status string is written back and the
            ' flag is set, so the next pass through this setter only resets the flag.
            If _RevertBankStatus Then
                _RevertBankStatus = False
            ElseIf [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission("EDIT_BANK_ACCOUNT_STATUS") Then
                Dim isReadOnly As Boolean = Me.ReadOnly("BankAccountStatusDate")
                Me.ReadOnly("BankAccountStatusDate") = False
                BankAccountStatusDate = App.ServerDateTime.Date
                Me.ReadOnly("BankAccountStatusDate") = isReadOnly
            Else
                _RevertBankStatus = True
                MyBase.BankAccountStatusCodeString = oldStatusCode
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property Last4DigitBankAccountNo As String
        Get
            Dim strVal As String = String.Empty
            ' Unlike the masked getter, this uses the untrimmed number.
            If BankAccountNumber.Length > 4 Then
                strVal = BankAccountNumber.Substring(BankAccountNumber.Length - 4, 4)
            Else
                strVal = BankAccountNumber
            End If

            Return strVal
        End Get
    End Property

    Public Overrides ReadOnly Property CustomerLastFirstName As String
        Get
            Return Me.CustomerInfo.LastFirstName
        End Get
    End Property

#End Region

    Public Overrides Sub Validate()

        MyBase.Validate()

        ' We should always have either an end date of 01/01/1900 or nothing.
        Dim blnIsInvalid As Boolean = (EndDate <> Nothing AndAlso (EndDate <= Nothing OrElse EndDate > App.ServerDateTime.Date OrElse EndDate < BeginDate))
        CustomerEFTInvalidBeginDateIssue.Assert(BeginDate <> Nothing AndAlso BeginDate > App.ServerDateTime.Date, Me)
        InvalidEndDateIssue.Assert(blnIsInvalid, Me)
        '
        '  An EFT is definitely invalid if the prenote status is :
        '     pending
        '     prenote failed
        '
        If Common.Utilities.StringInArr(Me.PrenoteStatusCodeString, New String() {"PENDING", "PRENOTE_FAILED"}) Then
            Me.ReadOnly("PrenoteDate") = False
            PrenoteDate = Nothing
            Me.ReadOnly("PrenoteDate") = True
        End If
    End Sub
End Class
End Namespace
