' Builds a lookup list of moves plan type stages. Each entry's code comes from the stage table and
' its description from the matching APP_CODE row, and entries follow the stage table's SORT_ORDER.
' A list can be created from a business context alone, bound to a column of a data row with its
' owning business object, or given organization, organization unit and plan type parameters.
' FillList turns the stored parameters into filters on the stage table, then hands the request to
' Fill with the code and description aliases.
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
    <Serializable(), TypeConverter(GetType(CodeConverter)), Bindable(True), ComponentModel.ListBindable(True)> _
    Public Class FndMovesPlanTypeStage
        Inherits Code

#Region " Class Level Constants "
        Private Const C_TABLE_NAME As String = "Fnd_Moves_Plan_Type_Stage"
        Private Const C_TABLE_ALIAS As String = "Fnd_Moves_Plan_Type_Stage"

        ''' <summary>
        ''' Value name and alias are equal, so the stage code keeps its column name MOVES_STAGE_CODE
        ''' in the result, and Fill looks it up by that name.
        ''' </summary>
        Private Const C_VALUE_MEMBER_NAME As String = "MOVES_STAGE_CODE"
        Private Const C_VALUE_MEMBER_ALIAS As String = "MOVES_STAGE_CODE"
        Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
        Private Const C_DISPLAY_MEMBER_ALIAS As String = "Description"

        Private Const C_ORDER_BY_NAME As String = "SORT_ORDER"
#End Region

#Region " Shared Methods "

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)

        End Sub
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
        ''' <summary>
        ''' Limits stages to the current organization, organization unit and the given plan type.
        ''' </summary>
        Public Sub New(ByVal oBusinessContext As BusinessContext, ByVal MovesPlanType As String)
            MyBase.New(oBusinessContext)

            ' Organization and organization unit are read from the business context here, when the
            ' object is built, rather than when the list is filled.
            Me.Parameters.Add("Org_Id", Me.BusinessContext.OrgId, False)
            Me.Parameters.Add("Org_Unit_Id", Me.BusinessContext.OrgUnitId, False)
            Me.Parameters.Add("Moves_Plan_Type", MovesPlanType, False)
        End Sub
#End Region

        Protected Overrides Sub FillList()

            Dim r As ISelectRequest = New SelectRequest(C_TABLE_NAME)
            With r
                .Tables.Add(C_TABLE_NAME, C_TABLE_ALIAS)

                ' APP_CODE supplies the stage description, matched through CODE =
                ' MOVES_STAGE_CODE.
                .Tables.Add("APP_CODE")

                .TableJoins.Add("APPCODE_MOVESPLANTYPESTAGE", "APP_CODE", "Fnd_Moves_Plan_Type_Stage")
                ' Index 0 is the join added just above, because it is the only join on this
                ' request; adding another join before it would attach these columns to the wrong
                ' join.
                .TableJoins(0).ColumnJoins.Add("CODE", "MOVES_STAGE_CODE")
                With .Tables(C_TABLE_NAME, C_TABLE_ALIAS)
                    .ResultColumns.Add("MOVES_STAGE_CODE", "MOVES_STAGE_CODE")
                End With
                With .Tables("APP_CODE")
                    .ResultColumns.Add(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_ALIAS)
                End With

                ' Restricting APP_CODE to type MOVES_STAGE in subsystem FND keeps other codes with
                ' the same CODE value from supplying a description.
                .Parameters.Add(New ParameterItem("APP_CODE", "TYPE", "ptype", "MOVES_STAGE"))
                .Parameters.Add(New ParameterItem("APP_CODE", "SUBSYSTEM", "PSUBSYSTEM", "FND"))

                ' Stages follow their configured SORT_ORDER rather than code or description.
                .OrderByColumns.Add(C_TABLE_NAME, C_ORDER_BY_NAME, True)


                ' Row-bound parameters filter the stage table column named by Name, using the
                ' row's value from the column named by Value. Other parameters become literal
                ' filters only when Value is non-empty and differs from Name, so a parameter whose
                ' value just repeats its own name adds no filter.
                For Each oParameter As ICodeParameter In _Parameters
                    If oParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value) Then
                        .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, _Row(oParameter.Value)))
                    ElseIf oParameter.Value IsNot Nothing AndAlso oParameter.Value.Length > 0 Then
                        If oParameter.Name <> oParameter.Value Then
                            .Parameters.Add(New ParameterItem(C_TABLE_NAME, oParameter.Name, oParameter.Name, oParameter.Value))
                        End If
                    End If
                Next

            End With


            ' Fill is given the display alias Description, not DESCR, which matches the name the
            ' APP_CODE column was given in the result.
            Me.Fill(r, C_TABLE_NAME, C_VALUE_MEMBER_ALIAS, C_DISPLAY_MEMBER_ALIAS, True, False)
        End Sub

    End Class
End Namespace
