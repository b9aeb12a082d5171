' Reads lookup rows for one type from the APP_TYPE and APP_CODE tables and returns them as a
' DataSet of value and description columns. Both methods build a SelectRequest the same way, bind
' the requested type and a subsystem value chosen from it, run the request through App.Execute,
' and return the DataSet only when it holds rows. The constructors pass straight through to the
' generated base class.
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core
Imports System.Data
Imports CALNENIX.Common

Namespace MiscellaneousInfo

    <Serializable()> _
     Partial Public Class BPAExportView
        Inherits CALNENIX.API.Generated.MiscellaneousInfo.BPAExportView

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

      
        'IDS-47418 - Method added for fetching 'APP_TYPE' type Data.
        Public Overrides Function GetTypeDetails(ByVal [Type] As String) As System.Data.DataSet

            ' Returns the APP_TYPE rows whose TYPE matches the argument, with TYPE and DESCR
            ' columns sorted by DESCR and then TYPE. Type must not be Nothing, because ToUpper is
            ' called on it.
            Dim lQuery As ISelectRequest = Nothing
            Dim lResults As SqlObjects.IQueryResult = Nothing
            Dim lDataSet As DataSet = Nothing

            lDataSet = Nothing
            lQuery = New SelectRequest("APP_TYPE")
            lQuery = New SelectRequest("APP_TYPE")

            With lQuery

                .Tables.Add("APP_TYPE", "APP_TYPE")
                With .Tables("APP_TYPE", "APP_TYPE")
                    .ResultColumns.Add("TYPE", "TYPE")
                     .ResultColumns.Add("DESCR", "DESCR")


                End With
                .OrderByColumns.Add("APP_TYPE", "DESCR", True)
                .OrderByColumns.Add("APP_TYPE", "TYPE", True)

                .Parameters.Add(New ParameterItem("APP_TYPE", "TYPE", "TYPE", [Type], ParameterDirection.Input))
                ' The subsystem value depends on the type name compared in upper case:
                ' "customer_type" or "CUSTOMER_TYPE" binds "CUS", and any other name binds "SUB".
                If [Type].ToUpper <> "CUSTOMER_TYPE" Then
                    .Parameters.Add(New ParameterItem("APP_TYPE", "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input))
                Else
                    .Parameters.Add(New ParameterItem("APP_TYPE", "SUBSYSTEM", "SUBSYSTEM", "CUS", ParameterDirection.Input))
                End If

            End With

            lResults = App.Execute(lQuery)
            ' A failed query, a missing DataSet, no tables or an empty first table all leave
            ' lDataSet as Nothing, so callers get Nothing instead of an empty DataSet and cannot
            ' tell these cases apart.
            If lResults.Success Then
                If (Not lResults.DataSet Is Nothing) AndAlso (lResults.DataSet.Tables.Count > 0) AndAlso (lResults.DataSet.Tables(0).Rows.Count > 0) Then
                    lDataSet = lResults.DataSet
                End If
            End If
            Return lDataSet
        End Function


        'IDS-47418 - Method added for fetching "APP_CODE" table Data.
        Public Overrides Function GetCodeDetails([Type] As String) As System.Data.DataSet

            ' Follows the same pattern against APP_CODE: returns CODE and DESCR for rows whose
            ' TYPE matches, sorted by DESCR then CODE, or Nothing on failure or no rows.
            Dim lQuery As ISelectRequest = Nothing
            Dim lResults As SqlObjects.IQueryResult = Nothing
            Dim lDataSet As DataSet = Nothing

            lDataSet = Nothing
            lQuery = New SelectRequest("APP_CODE")
            lQuery = New SelectRequest("APP_CODE")

            With lQuery

                .Tables.Add("APP_CODE", "APP_CODE")
                With .Tables("APP_CODE", "APP_CODE")
                    .ResultColumns.Add("CODE", "CODE")
                    .ResultColumns.Add("DESCR", "DESCR")


                End With
                .OrderByColumns.Add("APP_CODE", "DESCR", True)
                .OrderByColumns.Add("APP_CODE", "CODE", True)

                .Parameters.Add(New ParameterItem("APP_CODE", "TYPE", "TYPE", [Type], ParameterDirection.Input))
                ' As for APP_TYPE, only CUSTOMER_TYPE in any letter case selects the "CUS"
                ' subsystem.
                If [Type].ToUpper <> "CUSTOMER_TYPE" Then
                    .Parameters.Add(New ParameterItem("APP_CODE", "SUBSYSTEM", "SUBSYSTEM", "SUB", ParameterDirection.Input))
                Else
                    .Parameters.Add(New ParameterItem("APP_CODE", "SUBSYSTEM", "SUBSYSTEM", "CUS", ParameterDirection.Input))
                End If

            End With

            lResults = App.Execute(lQuery)
            If lResults.Success Then
                If (Not lResults.DataSet Is Nothing) AndAlso (lResults.DataSet.Tables.Count > 0) AndAlso (lResults.DataSet.Tables(0).Rows.Count > 0) Then
                    lDataSet = lResults.DataSet
                End If
            End If
            Return lDataSet
        End Function
    End Class

End Namespace
