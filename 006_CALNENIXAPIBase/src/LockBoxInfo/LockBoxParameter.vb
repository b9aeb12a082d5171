' Extends the generated lockbox parameter with two business rules that run after the base
' validation. One rule flags Unapplied Receipt and Pay Above Balance being true together. The
' other checks that a non-empty debit account exists as an active cash account for the
' organization, org unit and receipt type.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Base.FundRaisingInfo.FundRaisingCommon

Namespace LockBoxInfo

<Serializable()>
Public Class LockBoxParameter
    Inherits CALNENIX.API.Generated.LockBoxInfo.LockBoxParameter

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
#End Region

#Region "Interface Methods"
    ''' <summary>
    ''' Default validation
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Validate()
        ' The account rule fires only when DebitAccount is non-empty and IsAccountExists returns
        ' false, so a blank account skips the database lookup.
        MyBase.Validate()
        ' As per TS:CheckPoint-3
        '  Assert - Unapplied Receipt and Pay Above Balance both cannot be yes.
        CreateUnapplReceiptOrPayAboveBalanceIssue.Assert(If(PayAboveBalanceFlag AndAlso UnappliedReceiptFlag, True, False), Me)
        ' Assert – Account Number is not valid TS-18
        InValidAccountIssue.Assert(If(Not String.IsNullOrEmpty(DebitAccount) AndAlso Not IsAccountExists(), True, False), Me)
    End Sub
#End Region

#Region "Private Methods"
    Private Function IsAccountExists() As Boolean
        ' Column and value pairs are passed to IsRecordExist for FGL_CASH_ACCOUNT_VW; ACTIVE_FLAG
        ' is fixed to "Y", and the receipt type comes from this parameter.
        Dim htColumns As New Hashtable
        htColumns.Add("ORG_ID", OrganizationId)
        htColumns.Add("ORG_UNIT_ID", OrganizationUnitId)
        htColumns.Add("DEBIT_ACCOUNT", DebitAccount)
        htColumns.Add("ACTIVE_FLAG", "Y")
        htColumns.Add("RECEIPT_TYPE_CODE", ReceiptTypeCodeString)
        Return IsRecordExist("FGL_CASH_ACCOUNT_VW", htColumns, Nothing)
    End Function
#End Region

End Class
End Namespace
