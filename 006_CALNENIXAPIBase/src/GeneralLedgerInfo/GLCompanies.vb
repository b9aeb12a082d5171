Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.Metadata

Namespace GeneralLedgerInfo

  ''' <summary>
  ''' Holds collection of GLCompany business objects.
  ''' </summary>
  <Serializable()> _
  Public Class GLCompanies
    Inherits CALNENIX.API.Generated.GeneralLedgerInfo.GLCompanies

#Region "Constructors"

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fills collection with objects.
    ''' </summary>
    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub


    ''' <summary>
    ''' Copies all accounts from one company to a new company.
    ''' </summary>
    ''' <param name="CompanyFromNumber">Object of company from which we will get account information</param>
    ''' <param name="AccountMask">symbols for company number in for account masks</param>
    ''' <param name="CompanyToNumber">Object of company to which we will copy account information</param>
    ''' <param name="CompanyFromName">Name of company from which we will copy account information</param>
    Public Overrides Sub CopyAccountsFromCompany(CompanyFromNumber As String, AccountMask As String, CompanyToNumber As String, CompanyFromName As String)
      ' Copies each active account of the source company into the target company, replacing the
      ' company segment with the target number. Me(0) is read for the organization, so this
      ' collection must hold at least one company.
      Dim CompanyFrom As IGLCompany, CompanyTo As IGLCompany = Nothing
      Dim AccountFrom As IGLAccountMasters
      Dim AccountStructures As IGLAccountStructures
      Dim intCompanyNumberIndex As Integer
      Dim intCompanyLoopCounter As Integer
      Dim intAcctCnt As Integer
      Dim intCompanyNumberMask As Integer
      Dim intCompanyNumberStart As Integer
      Dim strNewCompanyNumberPrefix As String
      Dim strNewAccount As String
      Dim strSegment As String
      Dim NewAccountMaster As IGLAccountMaster

      CompanyFrom = Nothing
      CompanyTo = Nothing
      AccountFrom = Nothing
      AccountStructures = Nothing
      intCompanyNumberIndex = -1

      Try
        ' Fill all required collections
        Me(0).OrganizationInfo.GLCompanies.Fill()

        ' With no companies loaded, or no company matching CompanyFromNumber, the method adds
        ' nothing and raises no error.
        If Me(0).OrganizationInfo.GLCompanies.Count > 0 Then
          '...iterate the copied object into the Account FROM collection
          CompanyFrom = Me(0).OrganizationInfo.GLCompanies.FindObject("CompanyNumber", CompanyFromNumber.ToString)

          If Not CompanyFrom Is Nothing Then

            AccountFrom = CompanyFrom.AccountMasters

            ' Get the collection of account structures
            AccountStructures = CType(GetCollectionReadOnly(Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLAccountStructures"), IGLAccountStructures)

            ' Only the structure flagged as the company segment is needed. If none is defined,
            ' length and start stay 0, the prefix comes out empty and accounts are copied
            ' unchanged.
            With AccountStructures
              .Filter.Add("OrganizationId", Me(0).OrganizationId)
              .Filter.Add("CompanySegmentFlag", "Y")
              .Fill()

              strNewCompanyNumberPrefix = String.Empty
              strSegment = CompanyToNumber.ToString

              If AccountStructures.Count > 0 Then
                intCompanyNumberMask = AccountStructures(0).SegmentLength
                intCompanyNumberStart = AccountStructures(0).SegmentStartPosition
              End If

              strNewCompanyNumberPrefix = ""

              ' The prefix always has exactly the segment length, so the copied account keeps the
              ' source account's length.
              strNewCompanyNumberPrefix = BuildNewCompanyNumberPrefix(strSegment, intCompanyNumberMask)

              'Locate the index of Selected Company Number
              For intCompanyLoopCounter = 0 To Me(0).OrganizationInfo.GLCompanies.Count - 1
                If StringsEqual(Me(0).OrganizationInfo.GLCompanies(intCompanyLoopCounter).CompanyNumber, CompanyToNumber) Then
                  intCompanyNumberIndex = intCompanyLoopCounter

                  Exit For
                End If
              Next

              If intCompanyNumberIndex < 0 Then Exit Sub

              'For all accounts of the selected company
              For intAcctCnt = 0 To CompanyFrom.AccountMasters.Count - 1

                If CompanyFrom.AccountMasters(intAcctCnt).ActiveFlag = True Then
                  strNewAccount = String.Empty
                  strSegment = String.Empty

                  strNewAccount = CompanyFrom.AccountMasters(intAcctCnt).Account

                  NewAccountMaster = Me(0).OrganizationInfo.GLCompanies(intCompanyNumberIndex).AccountMasters.AddNew
                  NewAccountMaster.OrganizationId = Me(0).OrganizationInfo.OrganizationId

                  ' SegmentStartPosition is 1-based. Example: start 4, length 2, account
                  ' "100221000", prefix "35". Keep "100", add "35", then append the tail from
                  ' index 5, "1000", giving "100351000".
                  If intCompanyNumberStart > 1 Then
                    'Build a new account number
                    strSegment = strNewAccount.Substring(0, (intCompanyNumberStart - 1))

                    ' Add the new prefix
                    strSegment += strNewCompanyNumberPrefix

                    ' When the company segment ends the account, there is no tail left to append.
                    If strSegment.Length <> strNewAccount.Length Then
                      ' Add the account portion without the prefix from the template account
                      strSegment += (strNewAccount.Substring(intCompanyNumberStart + intCompanyNumberMask - 1, strNewAccount.Length - Len(strSegment)))
                    End If
                  Else
                    ' The segment is at the start, so its first intCompanyNumberMask characters
                    ' are dropped. For example, "221000" with length 2 and prefix "35" becomes
                    ' "351000".
                    strSegment = strNewAccount.Substring(intCompanyNumberMask)

                    strSegment = strNewCompanyNumberPrefix + strSegment
                  End If

                  NewAccountMaster.Account = strSegment

                  ' The company number comes from the code list entry for the target number, not
                  ' from the raw string.
                  NewAccountMaster.CompanyNumber = NewAccountMaster.CompanyNumber.List(Convert.ToString(CompanyToNumber)).ToCodeObject
                  NewAccountMaster.Description = CompanyFrom.AccountMasters(intAcctCnt).Description
                  NewAccountMaster.AccountClassCode = CompanyFrom.AccountMasters(intAcctCnt).AccountClassCode
                  NewAccountMaster.ActiveFlag = CompanyFrom.AccountMasters(intAcctCnt).ActiveFlag
                  NewAccountMaster.AccountFunctionCode = CompanyFrom.AccountMasters(intAcctCnt).AccountFunctionCode

                  NewAccountMaster = Nothing
                End If
              Next

            End With

          End If

        End If
      Finally

        CompanyFrom = Nothing
        CompanyTo = Nothing
        AccountFrom = Nothing
        AccountStructures = Nothing
      End Try

    End Sub

    ''' <summary>
    ''' Prefix for the account number using the new company number minus the trailing zeros
    ''' </summary>
    ''' <param name="strCompanyNumber">New Company Number</param>
    ''' <remarks>New Company Length minus trailing zeros</remarks>
    Private Function BuildNewCompanyNumberPrefix(strCompanyNumber As String, intSegmentLength As Integer) As String

      ' Fits the number to the segment length. Shorter numbers are left-padded with zeros ("7",
      ' length 3 gives "007"). Longer ones keep only their leading characters ("12345" gives
      ' "123"). With length 0 the result is empty.
      Dim intPrefixLen As Integer
      Dim intCnt As Integer
      Dim strCompanyPrefix As String

      strCompanyPrefix = String.Empty

      If strCompanyNumber.Length <> intSegmentLength Then

        If Len(strCompanyNumber) < intSegmentLength Then

          intPrefixLen = intSegmentLength - Len(strCompanyNumber)


          'Pad company number with zeros
          For intCnt = 1 To intPrefixLen
            strCompanyPrefix += "0"
          Next
          strCompanyPrefix += strCompanyNumber
        Else
          strCompanyPrefix = strCompanyNumber.ToString.Substring(0, intSegmentLength)
        End If
      Else
        strCompanyPrefix = strCompanyNumber
      End If

      Return strCompanyPrefix

    End Function

    ''' <summary>
    ''' Copies all accounts from masks.
    ''' </summary>
    ''' <param name="CompanyToNumber">Object of company to which we will copy account information</param>
    ''' <param name="CompanyToName">Object of company to which we will copy account information</param>
    ''' <param name="AccountMask">symbols for account numbers in the account masks</param>
    ''' <remarks>insert mask accounts into collection.</remarks>
    Public Overrides Sub CopyAccountsFromMask(CompanyToNumber As Long, CompanyToName As String, AccountMask As String)
      ' Copies every active account in the organization's GLAccountMasters, from all companies,
      ' into the company whose number equals CompanyToNumber, rewriting each through AccountMask.
      ' Company numbers are converted with CLng, so a non-numeric company number throws.
      Dim intAcctCnt As Integer, CompanyFrom As IGLCompany, CompanyTo As IGLCompany = Nothing
      Dim AccountMasterFrom As IGLAccountMasters
      Dim AccountStructure As IGLAccountStructures
      Dim intCompanyNumberIndex As Integer = -1
      Dim NewAccountMaster As IGLAccountMaster
      Dim strNewAccount As String, strCoNumber As String
      Dim intCompanyLoopCounter As Integer = 0

      CompanyFrom = Nothing
      CompanyTo = Nothing
      AccountMasterFrom = Nothing

      AccountStructure = Nothing

      Try
        Me(0).OrganizationInfo.GLAccountMasters.Fill()

        '... Fill all required collections
        Me(0).OrganizationInfo.GLCompanies.Fill()

        If Me(0).OrganizationInfo.GLCompanies.Count > 0 Then

          '...iterate the copied object into the Account FROM collection
          AccountMasterFrom = Me(0).OrganizationInfo.GLAccountMasters

          strCoNumber = CompanyToNumber.ToString

          For intCompanyLoopCounter = 0 To Me(0).OrganizationInfo.GLCompanies.Count - 1
            If CLng(Me(0).OrganizationInfo.GLCompanies(intCompanyLoopCounter).CompanyNumber) = CompanyToNumber Then
              intCompanyNumberIndex = intCompanyLoopCounter

              Exit For
            End If
          Next

          If intCompanyNumberIndex < 0 Then Exit Sub

          'For all accounts of the selected company
          For intAcctCnt = 0 To Me(0).OrganizationInfo.GLAccountMasters.Count - 1

            If Me(0).OrganizationInfo.GLAccountMasters(intAcctCnt).ActiveFlag = True Then
              strNewAccount = String.Empty

              strNewAccount = Me(0).OrganizationInfo.GLAccountMasters(intAcctCnt).Account

              '...iterate the copied object into the Account TO collection
              NewAccountMaster = Me(0).OrganizationInfo.GLCompanies(intCompanyNumberIndex).AccountMasters.AddNew

              NewAccountMaster.OrganizationId = Me(0).OrganizationInfo.OrganizationId
              strNewAccount = BuildAccountbyMask(AccountMask, strNewAccount, Me(0).OrganizationInfo.GLAccountSeparator)

              NewAccountMaster.Account = strNewAccount

              NewAccountMaster.CompanyNumber = NewAccountMaster.CompanyNumber.List(Convert.ToString(CompanyToNumber)).ToCodeObject

              NewAccountMaster.Description = Me(0).OrganizationInfo.GLAccountMasters(intAcctCnt).Description
              NewAccountMaster.AccountClassCode = Me(0).OrganizationInfo.GLAccountMasters(intAcctCnt).AccountClassCode
              NewAccountMaster.ActiveFlag = Me(0).OrganizationInfo.GLAccountMasters(intAcctCnt).ActiveFlag
              NewAccountMaster.AccountFunctionCode = Me(0).OrganizationInfo.GLAccountMasters(intAcctCnt).AccountFunctionCode

              NewAccountMaster = Nothing
            End If
          Next

        End If
      Finally
        CompanyFrom = Nothing
        CompanyTo = Nothing
        AccountMasterFrom = Nothing

        AccountStructure = Nothing

      End Try

    End Sub

    ''' <summary>
    ''' Build Account Number by Mask
    ''' </summary>
    ''' <param name="AccountMask">AccountMask</param>
    ''' <param name="Account">Account</param>
    ''' <returns>string</returns>
    Private Function BuildAccountbyMask(ByVal AccountMask As String, ByVal Account As String, ByVal AccountSeparator As String) As String
      ' Overlays the mask on the account position by position. Every mask character other than "?"
      ' and the separator replaces the account character at the same index. Example: mask
      ' "07-????", account "01-1000" and separator "-" give "07-1000".
      Dim chAccountMask() As Char
      Dim chAccount() As Char
      Dim strAccountByMask As String = String.Empty
      Dim intAcctCnt As Integer
      Dim sbTempString As New System.Text.StringBuilder()
      Dim intSeparatorCnt As Integer = 0

      intAcctCnt = 0
      intSeparatorCnt = 0

      chAccountMask = AccountMask.ToCharArray
      chAccount = Account.ToCharArray

      ' The result keeps the account's length. A mask longer than the account throws
      ' IndexOutOfRangeException.
      For i As Integer = 0 To chAccountMask.Length - 1
        If Not String.Equals(chAccountMask(i).ToString(), "?") AndAlso Not String.Equals(chAccountMask(i).ToString(), AccountSeparator) Then
          chAccount(i) = chAccountMask(i)
        End If
      Next

      For i As Integer = 0 To chAccount.Length - 1
        sbTempString.Append(chAccount(i).ToString())
      Next
      strAccountByMask = sbTempString.ToString()

      Return strAccountByMask

    End Function

    ''' <summary>
    ''' Resets the company/account combination.
    ''' </summary>
    Public Overrides Sub ResetAccounts()

      ' Refills AccountMasters of every company in this collection.
      Dim glCompany As IGLCompany

      Try
        For Each glCompany In Me
          glCompany.AccountMasters.Fill()
        Next
      Finally

        glCompany = Nothing
      End Try

    End Sub

    ''' <summary>
    ''' Removes the item from the collection based on index.
    ''' Using this method we are avoiding deletion of the object from collection,
    ''' whose account data is present in other tables which consumes the accountmaster data
    ''' Eg: FGL_INTERCOMPANY_ACCOUNT
    ''' </summary>
    ''' <param name="index">index of collection to remove item from.</param>
    ''' <remarks>base collection overide.</remarks>
    Protected Overrides Sub RemoveItem(ByVal index As Integer)

      ' A company whose accounts are still referenced is kept without any issue being raised, and
      ' the call returns normally.
      If Not (Me(index).IsAccountExistsForCompany) Then
        MyBase.RemoveItem(index)
      End If

    End Sub

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Sets company information into Master.
    ''' </summary>
    ''' <param name="SaveSuccessful">whether the save was successful or not.</param>
    ''' <remarks>
    ''' Polulating the Master code cache (a.k.a. FGLCompanyLookup) here is a bit of a hack.
    ''' The reason we're doing it is to get the AccountMaster collection filled right after GLCompanies.Save.
    ''' This is important in the case of a Company Add, in which the Company is
    ''' created without AccountMaster's (since the user hasn't had the opportunity to enter them yet).
    ''' If we didn't reset the code cache here, it would remain filled with the stale set of companies user had BEFORE the current add.
    ''' Subsequently, when user tries to select the company that was added in the current transaction,
    ''' he would hit a runtime error - no FGLAccountMaster's exist for a non existing company.
    ''' 
    ''' A better way to do this would be to directly interact with Master to insert the company, but all of the transactions 
    ''' in Accounting required direct Master updates and a decision was made that all of these need to be fixed ALL TOGETHER, 
    ''' since it's a mammoth task that will definitely break something if done on the per case basis.
    ''' 
    ''' (Pre-Project Junction Exe adds are are not affected.)
    ''' </remarks>
    Private Sub GLCompanies_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
      ' This runs after every save, including an unsuccessful one, because SaveSuccessful is not
      ' checked.
      App.CodeCache.Clear("FGLCompanyLookup")
    End Sub

#End Region

  End Class
End Namespace
