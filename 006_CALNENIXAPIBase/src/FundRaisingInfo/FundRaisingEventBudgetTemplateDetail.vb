' Budget template line whose account name is looked up by its account code from the fund raising
' account records on each read, rather than taken from the stored value.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo
<Serializable()> _
Public Class FundRaisingEventBudgetTemplateDetail
    Inherits Generated.FundRaisingInfo.FundRaisingEventBudgetTemplateDetail

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    ''' <summary>
    ''' Returns the name only when exactly one account matches; zero or several matches give an
    ''' empty string.
    ''' </summary>
    Private Function PopulateAccountName() As String
        Dim _Return As String = ""
        Dim oEventAccounts As IFundRaisingEventAccounts = _
        DirectCast(GetCollection(CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo, "FundRaisingEventAccounts"), IFundRaisingEventAccounts)
        oEventAccounts.Filter.Add("BudgetAccount", Account)
        oEventAccounts.Fill()
        If oEventAccounts IsNot Nothing AndAlso oEventAccounts.Count = 1 Then
            _Return = oEventAccounts.Item(0).AccountName
        End If
        Return _Return
    End Function

    ''' <summary>
    ''' Each read runs a filtered query. Values passed to the setter are stored in the base but are
    ''' not returned by the getter.
    ''' </summary>
    Public Overrides Property BudgetAccountName As String
        Get
            Return PopulateAccountName()
        End Get
        Set(ByVal value As String)
            MyBase.BudgetAccountName = value
        End Set
    End Property
End Class

End Namespace
