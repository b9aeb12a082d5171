Namespace GeneralLedgerInfo

    <Serializable()>
    Public Class GLIntercompanyAccount
        Inherits Generated.GeneralLedgerInfo.GLIntercompanyAccount

#Region "Constructors"

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As Core.IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region


#Region "Overrides"
        ''' <summary>
        ''' Code validation is turned off on both accounts only after the base row has created them.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            'Chart of accounts administrator can setup General Ledger accounts and related information in support of intercompany transactions
            'Bug # 27909 - Chart of Account Data Set up >   Chart of accounts administrator can setup General Ledger accounts and related information in support of intercompany transactions
            'Solution -To overcome this vaidation passed "False" 
            DebitAccount.ValidateCode = False
            CreditAccount.ValidateCode = False
        End Sub
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' The company and external company numbers are compared as exact strings. The issue is
            ' cleared when they differ.
            BothCompaniesForInterCompanyAccountCannotBeTheSame.Assert(CompanyNumberString = ExternalCompanyNumber, Me)
        End Sub
#End Region


#Region "Properties"

        ''' <summary>
        ''' WORKAROUND : Intercompany Account could have only debit account set, that is changed
        ''' code at relation to code of credit account. We do not want user to input debit and 
        ''' credit accounts, and in the same time, we do not need to. To provide a convenient
        ''' way for only debit account entry, we change adjacent credit account code to match
        ''' debit account, so in usual case only this one account name will be saved, and not
        ''' kept empty.
        ''' </summary>
        Public Overrides Property DebitAccount As Core.ICode
            Get
                Return MyBase.DebitAccount
            End Get
            Set(ByVal value As Core.ICode)
                MyBase.DebitAccount = value
                ' Existing rows, and new rows with a credit account already entered, keep their
                ' credit account. Only the code is copied; the credit account object stays the
                ' same.
                If Me.ObjectState = CALNENIX.Enumerations.BusinessObjectState.NewObject AndAlso CreditAccountString.Length = 0 Then
                    CreditAccount.Code = DebitAccountString
                End If
            End Set
        End Property

#End Region

    End Class
End Namespace
