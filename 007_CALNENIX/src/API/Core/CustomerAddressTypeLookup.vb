' Builds the customer address type list from active App_Code rows of subsystem CUS and type
' ADDRESS_TYPE, optionally narrowed by customer type and by the inherited parameters. A second
' query on App_Type fetches the default code. FillList either queues both requests on the owning
' business object for a later prefetch or executes them at once through ExecuteCodeRequest.
' Parameters that refer to a column of the bound row take their values from _Row, so a missing row
' or null value yields an empty list.
Imports CALNENIX.DataAccess

Namespace API.Core
<Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)> _
Public Class CustomerAddressTypeLookup
    Inherits Code
    ''' <summary>
    ''' Set only by the constructor that takes a customer type; when it is empty or Nothing, no
    ''' OPTION_2 filter is added.
    ''' </summary>
    Private _CustomerType As String = Nothing

#Region "Constructors"
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.new(oBusinessContext)

    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal CustomerType As String)
        MyBase.New(Row, ColumnName)
        _CustomerType = CustomerType
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject

    End Sub

#End Region

#Region "Methods"
    Protected Overrides Sub FillList()
        Dim SelectRequest1 As SqlObjects.SelectRequest = Nothing
        Dim oRequestCollections As SqlObjects.QueryRequestCollection = Nothing
        Dim SelectRequest2 As SqlObjects.SelectRequest = Nothing
        Dim Param As ICodeParameter, pParam As ICodeParameter
        ' !!! note : there is no possible way to create a default code though the table assertion.
        ' so we need to execute another select query against the app_type table for default code.

        Try
            ' request app_code (itemcode)
            SelectRequest1 = New SqlObjects.SelectRequest("ApplicationCodes")
            With SelectRequest1
                .Tables.Add("App_Code", "AppCode")
                With .Tables("App_Code")
                    .ResultColumns.Add("Code", "Code")
                    .ResultColumns.Add("Descr", "Descr")
                    .ResultColumns.Add("Display_Order", "Display_Order")
                    .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
                End With

                .Parameters.Add(New SqlObjects.ParameterItem("AppCode", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                .Parameters.Add(New SqlObjects.ParameterItem("AppCode", "TYPE", "TYPE", "ADDRESS_TYPE", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                .Parameters.Add(New SqlObjects.ParameterItem("AppCode", "SUBSYSTEM", "SUBSYSTEM", "CUS", ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))

                If Not String.IsNullOrEmpty(_CustomerType) Then

                    ' OPTION_2 is compared with the Like operator against the customer type
                    ' exactly as given.
                    .Parameters.Add(New SqlObjects.ParameterItem("AppCode", "OPTION_2", "OPTION_2", _CustomerType, ParameterDirection.Input, SqlObjects.QueryOperatorType.Like))

                End If

                ' Entries are ordered by Display_Order, and by Code where display orders tie.
                .OrderByColumns.Add("AppCode", "Display_Order", True)
                .OrderByColumns.Add("AppCode", "Code", True)
                ' A column-reference parameter takes its value from the bound row's column named
                ' by Param.Value; any other parameter uses Param.Value itself.
                For Each Param In _Parameters

                    If Param.IsColumnReference Then

                        ' If the row is missing or the referenced column is null, an empty
                        ' CodeList is cached under HashKey and no query runs, though the Finally
                        ' block still clears the request variables. For example, a parameter
                        ' referring to a column whose value is DBNull yields an empty list.
                        If _Row IsNot Nothing AndAlso Not _Row.IsNull(Param.Value) Then
                            .Parameters.Add(New SqlObjects.ParameterItem("AppCode", Param.Name, Param.Name, _Row(Param.Value), ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                        Else
                            ' Set codelist to empty codelist!
                            App.CodeCache.Store(HashKey, New CodeList)
                            Exit Sub
                        End If
                    Else
                        .Parameters.Add(New SqlObjects.ParameterItem("AppCode", Param.Name, Param.Name, Param.Value, ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                    End If
                Next

            End With

            ' request app_type(default code)
            SelectRequest2 = New SqlObjects.SelectRequest("DefaultCode")
            With SelectRequest2
                .Tables.Add("App_Type", "AppType")
                With .Tables("App_Type")
                    .ResultColumns.Add("Primary_Code", "Primary_Code")
                End With

                ' This request receives only the inherited parameters, not the active, type,
                ' subsystem or customer-type filters. The first loop has already exited on any
                ' column reference that cannot be resolved, so every column reference here
                ' resolves from the row, and the Else branch is reached only by plain parameters.
                For Each pParam In _Parameters
                    If pParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(pParam.Value) Then
                        .Parameters.Add(New SqlObjects.ParameterItem("AppType", pParam.Name, pParam.Name, _Row(pParam.Value), ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))

                    Else

                        .Parameters.Add(New SqlObjects.ParameterItem("AppType", pParam.Name, pParam.Name, pParam.Value, ParameterDirection.Input, SqlObjects.QueryOperatorType.Equal))
                    End If
                Next

            End With

            ' create query request collection and add the above two requests
            oRequestCollections = New SqlObjects.QueryRequestCollection
            oRequestCollections.Add(New SqlObjects.QueryRequest(SelectRequest1, Nothing))
            oRequestCollections.Add(New SqlObjects.QueryRequest(SelectRequest2, Nothing))

            ' Get data and create codelist
            If _BusinessObject IsNot Nothing AndAlso IsPrefetchAppCodes AndAlso CanPrefetch Then
                Me.BusinessObject.AddCodeRequest(HashKey(), New SqlObjects.QueryRequest(SelectRequest1, Nothing))
                Me.BusinessObject.AddCodeRequest(Nothing, New SqlObjects.QueryRequest(SelectRequest2, Nothing))
            Else
                ExecuteCodeRequest(oRequestCollections, False)
            End If


        Catch ex As Exception
            ' Exceptions are written to the trace and then rethrown, so callers see a failure
            ' from this fill.
            Trace.WriteLine(ex.ToString())
            Throw
        Finally
            SelectRequest1 = Nothing
            SelectRequest2 = Nothing
            oRequestCollections = Nothing
        End Try

    End Sub
#End Region

End Class
End Namespace
