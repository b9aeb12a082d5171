' Lists, for the current organization, each currency that has at least one exchange-rate row based
' on that organization's own currency, and caches that list per organization. FillList builds the
' SQL text and hands it to the inherited Fill. HashKey appends the organization id, so lists for
' different organizations are kept apart.
Namespace API.Core
''' <summary>
''' This is a special subclass of the CodeReadOnly 
''' he following changes were made 
''' 1. Request will now include currencies that will have an exchange rate relationship with the organization
''' </summary>
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
Public Class AvailableCurrencyCode
    Inherits Code

#Region "Constructors"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)

    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
        MyBase.New(Row, ColumnName)

    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject

    End Sub
#End Region

#Region "Public Methods"
    Protected Overrides Sub FillList()

        Dim sCurrencyQuery As New System.Text.StringBuilder

        ' Single quotes in the organization id are doubled before it goes into the literal; for
        ' example, A'1 is written as 'A''1'. Only currencies with an exchange rate whose
        ' base_currency_code equals the organization's currency_code are returned.
        sCurrencyQuery.Append("select currency_code,descr from app_currency ac where exists (select currency_code from app_exchange_rate ar where ac.currency_code = ar.currency_code and exists (select currency_code from app_organization ao where  base_currency_code = ao.currency_code and org_id = '" & Replace(BusinessContext.OrgId, "'", "''") & "' ))")
        Fill(New DataAccess.SimpleRequest("APP_CURRENCY", sCurrencyQuery.ToString, Nothing), sCurrencyQuery.ToString, "app_currency", "CURRENCY_CODE", "DESCR", True, False)

    End Sub
#End Region

#Region "Protected Properties"
    Protected Overrides ReadOnly Property HashKey() As String
        Get
            Return MyBase.HashKey & ":" & BusinessContext.OrgId
        End Get
    End Property
#End Region
End Class
End Namespace
