' Loads the list of active application languages as a Code subclass. An instance is built either
' from a business context or from one column of an existing DataRow together with its owning
' business object. FillList builds a select request on App_Language that returns Language and
' Language_Name for rows flagged active, then hands the request to the inherited Fill.
Imports System.ComponentModel
Imports CALNENIX.SqlObjects


Namespace API.Core
    <Serializable(), Bindable(True), ListBindable(True)> _
Public Class AppLanguage
        Inherits Code

#Region "Constuctors"
        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        ''' <summary>
        ''' The base constructor gets only the row and column, so the owning business object is
        ''' stored in the inherited _BusinessObject field after base construction has finished.
        ''' </summary>
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Active languages only. With no ORDER BY, rows come back in whatever order the database
        ''' returns them.
        ''' </summary>
        Protected Overrides Sub FillList()

            Dim r As ISelectRequest = Nothing
            Dim results As IQueryResult = Nothing

            ' There is no Catch, so an exception from Fill reaches the caller, unlike AppCode,
            ' which traces and swallows it.
            Try
                r = New SelectRequest("ApplicationLanguages")

                With r
                    .Tables.Add("App_Language")
                    With .Tables("App_Language")
                        .ResultColumns.Add("Language")
                        .ResultColumns.Add("Language_Name")
                    End With

                    ' Only rows whose Active_Flag equals "Y" match; any other flag value leaves
                    ' the language out of the list.
                    .Parameters.Add(New ParameterItem("App_Language", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, QueryOperatorType.Equal))

                End With

                ' The result name passed here is the same name given to the SelectRequest.
                Fill(r, "ApplicationLanguages", "language", "language_name", True, False)
            Finally
                If Not results Is Nothing Then
                    If Not results.DataSet Is Nothing Then
                        results.DataSet.Clear()
                    End If
                    If Not results.ValidationMessages Is Nothing Then
                        results.ValidationMessages.Clear()
                    End If
                End If
                results = Nothing
                r = Nothing
            End Try
        End Sub

#End Region

    End Class
End Namespace
