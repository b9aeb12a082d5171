' Loads application code lists from App_Code, filtered by parameters such as Subsystem and Type,
' together with the primary code for that code type from App_Type. FillList builds both select
' requests from the same _Parameters, where a column-reference parameter takes its value from the
' bound _Row. The pair is either handed to the owning BusinessObject for batched prefetch or run
' at once through ExecuteCodeRequest. A column reference with no row or a null value skips both
' queries and caches an empty list under HashKey.
Imports System.ComponentModel
Imports CALNENIX.SqlObjects

Namespace API.Core
    <Serializable(), _
        ListBindable(True), _
        Bindable(True), _
        TypeConverter(GetType(CodeConverter))> _
    Public Class AppCode
        Inherits Code
        Implements IAppCode


        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        ''' <summary>
        ''' Subsystem and Type are stored as parameters that later become equality filters on
        ''' App_Code and App_Type.
        ''' </summary>
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String)
            MyBase.New(Row, ColumnName)
            Parameters.Add("Subsystem", Subsystem, False)
            Parameters.Add("Type", Type, False)
        End Sub

        ''' <summary>
        ''' Keeping the business object enables the batched prefetch path in FillList.
        ''' </summary>
        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub

        Public Property Subsystem() As String Implements IAppCode.Subsystem
            Get
                ' Adds an empty entry on first read so the lookup by name below has an item to
                ' return.
                If Not _Parameters.Contains("Subsystem") Then
                    _Parameters.Add("Subsystem", String.Empty, False)
                End If

                Return _Parameters.Item("Subsystem").Value
            End Get
            Set(ByVal Value As String)
                _Parameters.Add("Subsystem", Value, False)
            End Set
        End Property

        Public Property Type() As String Implements IAppCode.Type
            Get
                If Not _Parameters.Contains("Type") Then
                    _Parameters.Add("Type", String.Empty, False)
                End If

                Return _Parameters.Item("Type").Value
            End Get
            Set(ByVal Value As String)
                _Parameters.Add("Type", Value, False)
            End Set
        End Property

#Region "Methods"

        Protected Overrides Sub FillList()

            Dim sr1 As ISelectRequest = Nothing
            Dim sr2 As ISelectRequest = Nothing
            Dim requests As QueryRequestCollection = Nothing

            Try
                'Fetch code values which are used in application
                sr1 = New SelectRequest("ApplicationCodes")
                With sr1
                    ' The table is registered under alias AppCode, and the parameters and order-by
                    ' columns below refer to that alias.
                    .Tables.Add("App_Code", "AppCode")
                    With .Tables("App_Code")
                        .ResultColumns.Add("Code", "Code")
                        .ResultColumns.Add("Descr", "Descr")
                        .ResultColumns.Add("Display_Order", "Display_Order")
                        .ResultColumns.Add("AccessPoint_Code", "AccessPoint_Code")
                    End With

                    .Parameters.Add(New ParameterItem("AppCode", "Active_Flag", "Active_Flag", "Y", ParameterDirection.Input, QueryOperatorType.Equal))

                    ' Codes come back in Display_Order, with Code breaking ties.
                    .OrderByColumns.Add("AppCode", "Display_Order", True)
                    .OrderByColumns.Add("AppCode", "Code", True)

                    Dim param As ICodeParameter
                    For Each param In _Parameters
                        ' For a column reference, param.Value names a column in _Row and the
                        ' filter value is that column's current content. For example, a parameter
                        ' named Type pointing at column STATUS_TYPE filters Type = the row's
                        ' STATUS_TYPE value.
                        If param.IsColumnReference Then
                            If Not _Row Is Nothing AndAlso Not _Row.IsNull(param.Value) Then
                                .Parameters.Add(New ParameterItem("AppCode", param.Name, param.Name, _Row(param.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                            Else
                                ' Without a row value there is nothing to filter by, so an empty
                                ' CodeList is cached and no query runs. This exit also skips the
                                ' primary code request.
                                App.CodeCache.Store(Me.HashKey, New CodeList)
                                Exit Sub
                            End If
                        Else
                            .Parameters.Add(New ParameterItem("AppCode", param.Name, param.Name, param.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                        End If
                    Next

                End With

                sr2 = New SelectRequest("DefaultCode")
                With sr2
                    .Tables.Add("App_Type", "AppType")
                    With .Tables("App_Type")
                        .ResultColumns.Add("Primary_Code", "Primary_Code")
                    End With

                    Dim param As ICodeParameter
                    For Each param In _Parameters
                        ' The first loop exits whenever a column reference lacks a row value, so
                        ' by this point every column reference has one. In practice the Else
                        ' branch therefore handles only literal parameters.
                        If param.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(param.Value) Then
                            .Parameters.Add(New ParameterItem("AppType", param.Name, param.Name, _Row(param.Value), ParameterDirection.Input, QueryOperatorType.Equal))
                        Else
                            .Parameters.Add(New ParameterItem("AppType", param.Name, param.Name, param.Value, ParameterDirection.Input, QueryOperatorType.Equal))
                        End If
                    Next
                End With

                requests = New QueryRequestCollection()

                'add code value request to request collection
                requests.Add(New QueryRequest(sr1, Nothing))

                'add primary code request to request collection, so that single call is sufficient to load primary code
                'as well as code values.
                requests.Add(New QueryRequest(sr2, Nothing))

                ' Prefetch needs an owning business object plus both IsPrefetchAppCodes and
                ' CanPrefetch; otherwise both requests run immediately as one collection.
                If Not _BusinessObject Is Nothing AndAlso _
                    Me.IsPrefetchAppCodes AndAlso Me.CanPrefetch Then

                    'store single query into code cache, so that when this lookup is fetched, it should be 
                    'retrieved from code cache 
                    Me.BusinessObject.AddCodeRequest(Me.HashKey, New QueryRequest(sr1, Nothing))

                    'request the execution of code request operation (in batch)
                    Me.BusinessObject.AddCodeRequest(Nothing, New QueryRequest(sr2, Nothing))
                Else
                    ' The requests collection is used only on this path; the prefetch branch
                    ' registers new QueryRequest wrappers for sr1 and sr2.
                    ExecuteCodeRequest(requests, False)
                End If
            Catch ex As Exception
                ' Errors are written to trace output and then passed on to the caller.
                Trace.WriteLine(ex.ToString())
                ' Throw without an argument rethrows the original exception with its stack trace
                ' intact.
                Throw
            Finally
                sr1 = Nothing
                sr2 = Nothing
                requests = Nothing
            End Try
        End Sub

#End Region

#Region "Methods - IDisposable"

        Protected Overrides Sub Dispose()
            MyBase.Dispose()
        End Sub

#End Region

    End Class
End Namespace
