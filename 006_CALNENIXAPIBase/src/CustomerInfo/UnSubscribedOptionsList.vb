' Loads a customer's unsubscribed options by running a stored procedure and turns each returned
' row into an UnSubscribedOptions item in this bindable list. The two Fill overloads differ only
' in whether an option type is sent, FillData builds the request, runs it and adds rows through
' the overridden Add, and the Get...Value helpers turn DBNull into 0, an empty string or False.
' Fill adds to what the list already holds; call Reset first for a fresh load.
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects

Namespace CustomerInfo
    <Serializable> _
    <Global.System.ComponentModel.ListBindable(True)> _
         <Global.System.ComponentModel.Bindable(True)> _
    Public Class UnSubscribedOptionsList
        Inherits Global.System.ComponentModel.BindingList(Of CALNENIX.API.Core.IUnSubscribedOptions)
        Implements CALNENIX.API.Core.IUnSubscribedOptionsList

        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs) Implements CALNENIX.API.Core.IUnSubscribedOptionsList.RaiseListChangedEvenet
            Me.OnListChanged(e)
        End Sub

        Public Sub Dispose() Implements CALNENIX.API.Core.IUnSubscribedOptionsList.Dispose
            For Each ObjIndex As IUnSubscribedOptions In Me.Items
            Next
            Me.Clear()
        End Sub

        Public Sub Reset() Implements CALNENIX.API.Core.IUnSubscribedOptionsList.Reset
            Me.Clear()
        End Sub

        Public Overloads Sub Add(ByVal oUnSubscribedOptions As IUnSubscribedOptions) Implements CALNENIX.API.Core.IUnSubscribedOptionsList.Add
            oUnSubscribedOptions.Container = Me
            MyBase.Add(oUnSubscribedOptions)
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal Index As Int32) As CALNENIX.API.Core.IUnSubscribedOptions Implements CALNENIX.API.Core.IUnSubscribedOptionsList.Item
            Get
                If Index >= 0 And Index < Me.Count Then
                    Return Me.Items(Index)
                Else
                    Throw New Global.CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", Global.CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.[Error])
                End If
            End Get
        End Property

        Public Sub Fill(ByVal MasterCustomerId As String, ByVal Subscustomerid As Int32) Implements CALNENIX.API.Core.IUnSubscribedOptionsList.Fill
            ' String.Empty here makes FillData leave out the option-type parameter.
            FillData(MasterCustomerId, Subscustomerid, String.Empty)
        End Sub
        Public Sub Fill(ByVal MasterCustomerId As String, ByVal Subscustomerid As Int32, ByVal OptionType As String) Implements CALNENIX.API.Core.IUnSubscribedOptionsList.Fill
            FillData(MasterCustomerId, Subscustomerid, OptionType)
        End Sub
        Private Sub FillData(ByVal MasterCustomerId As String, ByVal SubCustomerId As Int32, ByVal OptionType As String)
            Dim Dt As DataTable = Nothing
            Dim oRequest As IStoredProcedureRequest = Nothing
            oRequest = New Global.CALNENIX.SqlObjects.StoredProcedureRequest("usp_GetCustomerUnsubscribedOptions")
            oRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_MasterCustomerId", MasterCustomerId, ParameterDirection.Input))
            oRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_SubCustomerId", SubCustomerId, ParameterDirection.Input))
            ' Nothing and empty are treated alike: Fill(id, 5, "") sends the same two parameters
            ' as Fill(id, 5).
            If Not String.IsNullOrEmpty(OptionType) Then
                oRequest.InvocationParameters.Add(New StoredProcedureParameterItem("ip_OptionType", OptionType, ParameterDirection.Input))
            End If
            If oRequest IsNot Nothing Then
                ' The second QueryRequest argument is passed as Nothing; only the first table of
                ' the returned data set is read, any later tables are ignored.
                Dim queryRequest As IQueryRequest = New QueryRequest(oRequest, Nothing)
                ' An exception from App.Execute propagates out of Fill before any row is added, so
                ' the list is left as it was.
                Dim result As IQueryResult = App.Execute(queryRequest)
                If result.DataSet IsNot Nothing AndAlso (result.DataSet.Tables.Count > 0) Then
                    Dt = result.DataSet.Tables(0)
                End If
            End If
            ' A missing data set, no tables or zero rows all leave the list as it was, with no
            ' error raised.
            If Dt IsNot Nothing AndAlso (Dt.Rows.Count > 0) Then
                For Each Dr As DataRow In Dt.Rows
                    ' Columns are read by name, so a renamed or missing column makes DataRow throw
                    ' ArgumentException; ProductId is read as Decimal, not as an integer.
                    Me.Add(New UnSubscribedOptions(GetStringValue("MasterCustomerId", Dr), GetIntegerValue("SubCustomerId", Dr), GetBooleanValue("AllowEmailFlag", Dr), GetBooleanValue("AllowFaxFlag", Dr), GetBooleanValue("AllowMailFlag", Dr), GetStringValue("DefaultCommunicationMethodCode", Dr), GetStringValue("OptionDescription", Dr), GetStringValue("OptionShortName", Dr), GetStringValue("OptionShortSubname", Dr), GetStringValue("OptionTypeCode", Dr), GetDecimalValue("ProductId", Dr), GetBooleanValue("PromotionFlag", Dr)))
                Next
            End If

        End Sub

        Private Function GetDecimalValue(ByVal ColName As String, ByVal Dr As DataRow) As Decimal
            If IsDBNull(Dr(ColName)) Then
                Return 0D
            Else
                ' CDec on a non-numeric string throws InvalidCastException rather than returning
                ' 0.
                Return CDec(Dr(ColName))
            End If
        End Function
        Private Function GetIntegerValue(ByVal ColName As String, ByVal Dr As DataRow) As Int32
            If IsDBNull(Dr(ColName)) Then
                Return 0
            Else
                ' CInt rounds halves to even: 2.5 becomes 2 and 3.5 becomes 4.
                Return CInt(Dr(ColName))
            End If
        End Function
        Private Function GetStringValue(ByVal ColName As String, ByVal Dr As DataRow) As String
            If IsDBNull(Dr(ColName)) Then
                Return String.Empty
            Else
                ' A stored empty string comes back empty too, so callers cannot tell it from
                ' DBNull.
                Return CStr(Dr(ColName))
            End If
        End Function
        Private Function GetBooleanValue(ByVal ColName As String, ByVal Dr As DataRow) As Boolean
            If IsDBNull(Dr(ColName)) Then
                Return False
            Else
                ' Only a value equal to Y under StringsEqual counts as true; DBNull and every
                ' other value give False.
                If Global.CALNENIX.Common.Utilities.StringsEqual(CStr(Dr(ColName)), "Y") Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function
    End Class
End Namespace
