' Adds rules to a fund's product account defaults: choosing an AR account also sets the paired PPL
' account, and validation keeps the AR company number in line with AccountMaster. SetPPlAccount
' looks up the general-ledger AR/PPL account pair for the current organization unit. It writes
' that pair's PPL account, lifting the schema's read-only flags on PplAccount only for that write.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

    <Serializable()> Public Class FundRaisingFundProductAccountDefault
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingFundProductAccountDefault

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

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Business Rules "

        Public Overrides Property ARAccount() As ICode
            Get
                Return MyBase.ARAccount
            End Get
            Set(ByVal value As ICode)
                ' Assigning a new AR account object through this setter always re-derives
                ' PplAccount from the account pairs.
                MyBase.ARAccount = value
                SetPPlAccount()
            End Set
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' Copies AccountMaster's company number into ARAccountCompanyNumber when they differ;
            ' with no AccountMaster the number is left as it is.
            If AccountMaster IsNot Nothing AndAlso Not CALNENIX.Common.Utilities.StringsEqual(AccountMaster.CompanyNumberString, Me.ARAccountCompanyNumber) Then Me.ARAccountCompanyNumber = AccountMaster.CompanyNumberString
        End Sub
#End Region

        Private Sub SetPPlAccount()
            Dim ARAccountPairs As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.GeneralLedgerInfo, "GLARAccountPairs"), CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs)
            ARAccountPairs.Filter.Add("OrganizationId", OrganizationId)
            ARAccountPairs.Filter.Add("OrganizationUnitId", OrganizationUnitId)
            ARAccountPairs.Filter.Add("ARAccount", ARAccountString)
            ARAccountPairs.Fill(True)
            DirectCast(Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnInsert = False
            DirectCast(Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnUpdate = False
            ' Without a pair for this AR account, the PPL account is blanked rather than kept, so
            ' an old PPL code does not stay beside a new AR account.
            If ARAccountPairs.Count > 0 Then
                PplAccount.Code = ARAccountPairs.Item(0).PPLAccountString
            Else
                PplAccount.Code = ""
            End If
            DirectCast(Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnInsert = True
            DirectCast(Schema, IPropertyInfoList).Item("PplAccount").IsReadOnly.OnUpdate = True
        End Sub
    End Class
End Namespace
