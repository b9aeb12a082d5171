' Supplies certification codes and descriptions from CRT_CERTIFICATION for the current
' organization and org unit, with no expiration filter. FillList turns the parameters into filters
' on a structured select request, and a bound CERTIFICATION_CODE column acts as a Like pattern.
' The request then goes to the inherited Fill. HashKey adds organization and org unit to the base
' key, so each unit's list is cached separately.
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.SqlObjects
Namespace API.Core
    <Serializable()> _
    <ComponentModel.TypeConverter(GetType(CodeConverter))> _
    <ComponentModel.Bindable(True)> _
<ComponentModel.ListBindable(True)> _
    Public Class PreviousCertification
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
                    ' Only a column reference named CERTIFICATION_CODE, in any case, with a
                    ' non-null row field becomes a filter, compared with Like. Other bound column
                    ' references that pass this test add nothing.
                    If cp.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(cp.Value) Then
                        If Utilities.StringsEqual(cp.Name.ToUpper(), C_VALUE_MEMBER_NAME) Then
                            .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, cp.Name, cp.Name, _Row(cp.Value), Global.System.Data.ParameterDirection.Input, QueryOperatorType.Like))
                        End If
                    Else
                        ' Everything that fails the test above lands here and filters on its raw
                        ' Value, including a column reference with no row or a null field.
                        .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, cp.Name, cp.Name, cp.Value))
                    End If
                Next
                ' Always appended, so results never leave the current organization and org unit.
                .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Org_ID", "Org_ID", Me.BusinessContext.OrgId))
                .Parameters.Add(New ParameterItem(C_TABLE_ALIAS, "Org_Unit_ID", "Org_Unit_ID", Me.BusinessContext.OrgUnitId))

            End With

            Me.Fill(mySelectRequest, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, "Description", bIsDistinct, False)
        End Sub

        Protected Overrides ReadOnly Property HashKey() As String
            Get
                ' For example, base key K with org 12 and unit 3 gives 'K:12:3', so one unit's
                ' cached list is not served to another.
                Return MyBase.HashKey & ":" & Me.BusinessContext.OrgId & ":" & Me.BusinessContext.OrgUnitId
            End Get

        End Property
#End Region

    End Class

End Namespace
