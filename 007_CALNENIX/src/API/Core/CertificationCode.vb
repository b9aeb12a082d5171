' Supplies certification codes and descriptions from CRT_CERTIFICATION, limited to the current
' organization and org unit and to enrollments whose expiration is unset or not yet past. FillList
' builds a structured select request from the instance parameters, the business context and the
' server date, then passes it to the inherited Fill. HashKey appends organization and org unit to
' the base key, so each unit's list is cached apart. The five-argument constructor seeds the
' customer type and certification type as literal filters.
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Namespace API.Core
    <Serializable()> _
    <ComponentModel.TypeConverter(GetType(CodeConverter))> _
    <ComponentModel.Bindable(True)> _
<ComponentModel.ListBindable(True)> _
    Public Class CertificationCode
        Inherits Code

#Region " Constants "
        Private Const C_TABLE_NAME As String = "CRT_CERTIFICATION"
        Private Const C_TABLE_ALIAS As String = "CRTCertification"
        Private Const C_VALUE_MEMBER_NAME As String = "CERTIFICATION_CODE"
        Private Const C_VALUE_MEMBER_ALIAS As String = "CertificationCode"
        Private Const C_DISPLAY_MEMBER_NAME As String = "Description"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"
#End Region

#Region " Constructor  "
        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject, ByVal CustomerType As String, ByVal CertificationTypeCode As String)
            MyBase.New(Row, ColumnName)
            ' Both are literals, so FillList's whitespace check drops a blank one instead of
            ' filtering on it.
            Me.Parameters.Add("CUSTOMER_TYPE_CODE", CustomerType, False)
            Me.Parameters.Add("CERTIFICATION_TYPE_CODE", CertificationTypeCode, False)
            Me._BusinessObject = oBusinessObject
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            Me._BusinessObject = oBusinessObject
        End Sub
#End Region

#Region " Protected Methods "
        Protected Overrides Sub FillList()
            Const bIsDistinct As Boolean = True
            Dim mySelectRequest As ISelectRequest = New Global.CALNENIX.SqlObjects.SelectRequest(C_TABLE_NAME)
            With mySelectRequest
                'Smart Client 4 Columns
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_ALIAS)
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With

                For Each cp As ICodeParameter In Me._Parameters
                    ' A column reference uses its non-null row field; a literal uses its non-blank
                    ' value, and the parameter is skipped entirely if neither applies.
                    If cp.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(cp.Value) Then
                        .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, cp.Name, cp.Name, _Row(cp.Value)))
                    ElseIf Not cp.IsColumnReference AndAlso Not String.IsNullOrWhiteSpace(cp.Value) Then
                        .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, cp.Name, cp.Name, cp.Value))
                    End If
                Next
                ' Organization and org unit are always appended after the caller's parameters, so
                ' every list is scoped to the current business context.
                .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Org_ID", "Org_ID", Me.BusinessContext.OrgId))
                .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Org_Unit_ID", "Org_Unit_ID", Me.BusinessContext.OrgUnitId))

                ' Both expiration parameters target the same column, so they carry distinct
                ' parameter names (suffix 1 and 2). That lets each one be looked up separately
                ' below.
                .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Enrollment_Expiration_Date", "Enrollment_Expiration_Date1", "NULL", Global.System.Data.ParameterDirection.Input, QueryOperatorType.Equals))
                ' The cutoff is the date part of App.ServerDateTime, formatted by
                ' InvariantDateFormat. GreaterThanOrEqual keeps an expiration that falls on that
                ' same day.
                .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Enrollment_Expiration_Date", "Enrollment_Expiration_Date2", Common.Functions.InvariantDateFormat(App.ServerDateTime.Date), Global.System.Data.ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual))
                ' Open parenthesis on the first parameter, plus Or and close parenthesis on the
                ' second, group the pair as (expiration = NULL OR expiration >= date). This
                ' mirrors the condition Recertification writes in raw SQL.
                CType(.Parameters("Enrollment_Expiration_Date1"), ParameterItem).ParentheseOpen = True
                CType(.Parameters("Enrollment_Expiration_Date2"), ParameterItem).ConjunctionType = ConjunctionType.Or
                CType(.Parameters("Enrollment_Expiration_Date2"), ParameterItem).ParentheseClose = True
            End With

            Me.Fill(mySelectRequest, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, "Description", bIsDistinct, False)
        End Sub

        Protected Overrides ReadOnly Property HashKey() As String
            Get
                ' For example, base key K with org 12 and unit 3 becomes 'K:12:3'.
                Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId
            End Get

        End Property
#End Region

    End Class
End Namespace
