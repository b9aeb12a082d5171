' Loads the list of active application types as a Code subclass. Construction follows the same two
' paths as the other code lists: from a business context, or from one column of an existing
' DataRow plus the business object that owns it. FillList selects the type code and description
' from PSM_APPLICATION_TYPE, keeps only rows flagged active and orders them by code. It then
' passes the request to the inherited Fill with those two column names.
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
    <Serializable(), _
   ListBindable(True), _
   Bindable(True)> _
    Public Class ApplicationTypeCode
        Inherits Code

#Region " Constructors "

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        ''' <summary>
        ''' The owning business object is assigned to the inherited _BusinessObject field only after
        ''' the base constructor has run with the row and column.
        ''' </summary>
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

#End Region

#Region " Methods"

        ''' <summary>
        ''' Active application types, sorted by code.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim r As ISelectRequest = Nothing
            Dim results As IQueryResult = Nothing
            Dim appTypeList As CodeList = Nothing

            ' There is no Catch, so a failure in Fill propagates to the caller.
            Try
                r = New SelectRequest("ApplicationType")
                With r
                    .Tables.Add("PSM_APPLICATION_TYPE")
                    With .Tables("PSM_APPLICATION_TYPE")
                        With .ResultColumns
                            .Add("APPLICATION_TYPE_CODE")
                            .Add("APPLICATION_TYPE_DESCR")
                        End With
                    End With

                    ' The filter compares ACTIVE_FLAG for equality with "Y", so an inactive type
                    ' never reaches the list.
                    .Parameters.Add(New ParameterItem("PSM_APPLICATION_TYPE", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))

                    ' Ordering by APPLICATION_TYPE_CODE means the list comes back in code order
                    ' rather than in whatever order the database returns.
                    .OrderByColumns.Add("PSM_APPLICATION_TYPE", "APPLICATION_TYPE_CODE", True)

                End With

                ' The table name given to Fill matches the request name "ApplicationType", not the
                ' database table name.
                Fill(r, "ApplicationType", "APPLICATION_TYPE_CODE", "APPLICATION_TYPE_DESCR", True, False)
            Finally
                If Not results Is Nothing Then
                    If Not results.DataSet Is Nothing Then
                        results.DataSet.Clear()
                    End If

                    If Not results.ValidationMessages Is Nothing Then
                        results.ValidationMessages.Clear()
                    End If

                    results = Nothing
                    r = Nothing
                End If
            End Try
        End Sub

#End Region

    End Class
End Namespace
