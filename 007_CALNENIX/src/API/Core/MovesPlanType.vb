' Loads the active moves plan types for the current organization and unit from a literal SQL
' statement. The extended hash key keeps the list separate for each organization and unit.
Imports System
Imports System.Text
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Client.Implementation
Imports Milerel.DataServices.Common
Imports Milerel.Logging
Imports System.ComponentModel


Namespace API.Core

<Serializable()> _
<Bindable(True)> _
<ListBindable(True)> _
Public Class MovesPlanType
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    Protected Overrides Sub FillList()
        Dim sSQL As New StringBuilder()

        With sSQL
            .Append("SELECT MOVES_PLAN_TYPE, MOVES_PLAN_TYPE_DESCR FROM FND_MOVES_PLAN_TYPE ")
            ' Both context values pass through Functions.QuoteString before they are placed in the
            ' statement text.
            .AppendFormat(" WHERE ORG_ID = {0} ", Functions.QuoteString(BusinessContext.OrgId))
            .AppendFormat("   AND ORG_UNIT_ID = {0} ", Functions.QuoteString(BusinessContext.OrgUnitId))
            .AppendFormat("   AND ACTIVE_FLAG ='Y' ")
        End With

        Dim oRequest As New SimpleRequest("FND_MOVES_PLAN_TYPE", sSQL.ToString, Nothing)

        ' This Fill overload receives the SQL text along with the request. Codes come from
        ' MOVES_PLAN_TYPE and descriptions from MOVES_PLAN_TYPE_DESCR.
        Fill(oRequest, sSQL.ToString, "FND_MOVES_PLAN_TYPE", "MOVES_PLAN_TYPE", "MOVES_PLAN_TYPE_DESCR", True, False)
    End Sub

    Protected Overrides ReadOnly Property HashKey() As String
        Get
            ' The list depends on the organization and unit, so both are appended to the key. For
            ' example, base key K with org A and unit B gives K:A:B.
            Return MyBase.HashKey + ":" + BusinessContext.OrgId + ":" + BusinessContext.OrgUnitId
        End Get
    End Property
End Class
End Namespace
