' Adds EFT setup rules on top of the generated record: a begin/end date check, a debit account
' setter that re-derives the receipt type from the linked cash account, and a masked view of the
' bank account number. The private helpers read the country row to decide whether state, city or
' postal code must be checked against the reference tables, and query those tables when needed.
' Each helper builds and fills fresh collections on every call.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

<Serializable()>
Public Class ApplicationEftInfo
  Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationEftInfo

#Region "Constants"
  Private Const C_MASK_CHAR As String = "*"
#End Region

#Region "Constructors"
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

#End Region

#Region "Helper Functions"

  ''' <summary>
  ''' Returns true without a lookup when the country code is blank, or when the country row exists
  ''' and its ValidateStateFlag is off. Otherwise it is true only if a state row matches both the
  ''' country and state codes. An unknown country still falls through to the state lookup.
  ''' </summary>
  Private Function IsStateValid(ByVal pstrStateCode As String, ByVal pstrCountryCode As String) As Boolean
    If pstrCountryCode.Trim = "" Then
      Return True
    End If
    Dim colAppCountries As API.ApplicationInfo.IApplicationCountries
    colAppCountries = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCountries"), API.ApplicationInfo.IApplicationCountries)
    colAppCountries.Filter.Add("CountryCode", pstrCountryCode)
    colAppCountries.Fill()
    If colAppCountries.Count > 0 AndAlso colAppCountries(0).ValidateStateFlag = False Then
      Return True
    End If
    'determine if state is available as an valid option
    Dim colAppStates As API.ApplicationInfo.IApplicationStates

    colAppStates = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationStates"), API.ApplicationInfo.IApplicationStates)

    colAppStates.Fill(pstrCountryCode, pstrStateCode)

    If colAppStates.Count > 0 Then
      Return True
    End If

    ' not found
    Return False

  End Function

  ''' <summary>
  ''' Only "USA", in any case, is checked, and the switch is the country's ValidatePostalCodeFlag.
  ''' The lookup filters postal codes by City alone, so any row with that city name passes.
  ''' </summary>
  Private Function IsCityValid(ByVal pstrCity As String, ByVal pstrCountryCode As String) As Boolean
    If pstrCountryCode.ToUpper <> "USA" Then
      Return True
    End If
    Dim colAppCountries As API.ApplicationInfo.IApplicationCountries
    colAppCountries = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCountries"), API.ApplicationInfo.IApplicationCountries)
    colAppCountries.Filter.Add("CountryCode", pstrCountryCode)
    colAppCountries.Fill()
    If colAppCountries.Count > 0 AndAlso colAppCountries(0).ValidatePostalCodeFlag = False Then
      Return True
    End If
    'determine if city is available as an valid option
    Dim colAppPostalCodes As API.ApplicationInfo.IApplicationPostalCodes

    colAppPostalCodes = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), API.ApplicationInfo.IApplicationPostalCodes)

    colAppPostalCodes.Filter.Add("City", pstrCity)
    colAppPostalCodes.Fill()

    If colAppPostalCodes.Count > 0 Then
      Return True
    End If

    ' not found
    Return False

  End Function

  ''' <summary>
  ''' Uses the same gates as IsCityValid, but filters the postal code table by PostalCode; returns
  ''' true if any row matches.
  ''' </summary>
  Private Function IsPostalCodeValid(ByVal pstrPostalCode As String, ByVal pstrCountryCode As String) As Boolean
    If pstrCountryCode.ToUpper <> "USA" Then
      Return True
    End If
    Dim colAppCountries As API.ApplicationInfo.IApplicationCountries
    colAppCountries = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCountries"), API.ApplicationInfo.IApplicationCountries)
    colAppCountries.Filter.Add("CountryCode", pstrCountryCode)
    colAppCountries.Fill()
    If colAppCountries.Count > 0 AndAlso colAppCountries(0).ValidatePostalCodeFlag = False Then
      Return True
    End If
    'determine if postalcode is available as an valid option
    Dim colAppPostalCodes As API.ApplicationInfo.IApplicationPostalCodes

    colAppPostalCodes = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationPostalCodes"), API.ApplicationInfo.IApplicationPostalCodes)

    colAppPostalCodes.Filter.Add("PostalCode", pstrPostalCode)
    colAppPostalCodes.Fill()

    If colAppPostalCodes.Count > 0 Then
      Return True
    End If

    ' not found
    Return False

  End Function
#End Region

#Region "Methods"
  Public Overrides Sub Validate()
    MyBase.Validate()   ' Always call the base class method to run the standard validation rules.

    ' Add additional validation code after the MyBase.Validate call.
    BeginDateLessThanEndDate.Assert(Me.EndDate <> Date.MinValue AndAlso Me.BeginDate > Me.EndDate, Me)
  End Sub
#End Region

#Region "Properties"

  Private Sub RefreshChildObject(ByVal ChildObjectName As String)
    ' Refreshes the child object (if it has been loaded) so that any properties displayed 
    ' from that object will show the correct values.
    If Me.Children.Item(ChildObjectName) Is Nothing Then Exit Sub
    Me.Children.Item(ChildObjectName).IsFilled = False
  End Sub

  Public Overrides Property DebitAccount() As Core.ICode
    Get
      Return MyBase.DebitAccount
    End Get
    Set(ByVal value As Core.ICode)
      ' Order matters here. The value is stored, the loaded GLCashAccount child is marked
      ' unfilled, and only then is GLCashAccount read. This makes the issue check and the receipt
      ' type follow the new debit account, not a cash account loaded earlier. With no cash
      ' account, the receipt type code is cleared.
      MyBase.DebitAccount = value
      'and change the cash account based on the setup 
      RefreshChildObject("GLCashAccount")
      EFTSetupShouldHaveAValidDebitAccount.Assert(GLCashAccount Is Nothing, Me)

      If GLCashAccount Is Nothing Then
        ReceiptTypeCode.Code = ""
      Else
        Me.ReceiptTypeCode = GLCashAccount.ReceiptTypeCode
      End If

    End Set
  End Property


  Public Overrides Property BankAccountNumberEncrypted As String
    Get
      Dim strBankAccountNumberEncrypted As String = String.Empty
      ' Keeps only the last four characters and pads them on the left with "*" to the full length.
      ' Values of four characters or fewer come back unmasked. Example: "123456789" becomes
      ' "*****6789".
      If Me.BankAccountNumber.Length > 4 Then
        strBankAccountNumberEncrypted = Me.BankAccountNumber.Substring(Me.BankAccountNumber.Length - 4, 4).PadLeft(Me.BankAccountNumber.Length, "*"c)
      Else
        strBankAccountNumberEncrypted = Me.BankAccountNumber
      End If
      Return strBankAccountNumberEncrypted
    End Get
    Set(value As String)

      ' Stored as given. If the value contains "*", as a masked value from the getter written back
      ' would, InvalidAccountNumberIssue is asserted.
      Me.BankAccountNumber = value
      InvalidAccountNumberIssue.Assert(value.Contains("*"), Me)
    End Set
  End Property

#End Region

End Class
End Namespace
