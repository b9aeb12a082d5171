' Supplies the hotel room types for one facility customer, identified by a master customer and a
' sub customer, as a cached code list. FillList first looks in the code cache under HashKey and
' only queries CUS_FACILITY_HOTEL_ROOM_TYPE when the cached list is empty. The two facility
' parameters become filters on that query, each taken either from the bound data row or from the
' parameter itself. Results are ordered by description and stored back under the same key, and the
' Finally block clears the query result afterwards.
Imports System.ComponentModel
Namespace API.Core
<ListBindable(True)> _
<Bindable(True)> _
<Serializable()> _
Public Class CustomerFacilityHotelRoomTypeLookup
    Inherits Code

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer)
        MyBase.New(Row, ColumnName)
        ' The sub customer is stored as text, so a value of 12 becomes the parameter value "12".
        Parameters.Add("FacilityMasterCustomer", FacilityMasterCustomer)
        Parameters.Add("FacilitySubCustomer", FacilitySubCustomer.ToString)
    End Sub
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject

    End Sub
    Protected Overrides Sub FillList()
        Dim oCodeList As CodeList = Nothing
        Dim sSql As SqlObjects.ISelectRequest = Nothing
        Dim oResults As SqlObjects.IQueryResult = Nothing
        Dim oParam As ICodeParameter

        Try
            oCodeList = CType([Global].App.CodeCache.Fetch(HashKey), CodeList)

            ' An empty cached list counts as a miss, so a facility that returned no room types is
            ' queried again on every fill.
            If oCodeList.Count = 0 Then
                sSql = New SqlObjects.SelectRequest("CustomerFacilityHotelRoomTypeLookup")
                With sSql
                    .Tables.Add("CUS_FACILITY_HOTEL_ROOM_TYPE", "CustomerFacilityHotelRoomType")
                    With .Tables("CUS_FACILITY_HOTEL_ROOM_TYPE")
                        With .ResultColumns
                            .Add("Hotel_Room_Type")
                            .Add("Descr")
                        End With
                    End With


                    For Each oParam In _Parameters
                        ' A column-reference parameter holds a column name, and the filter value
                        ' is read from that column of the bound row. When the row is missing or
                        ' the column is null, the parameter's own Value is used as the filter
                        ' instead.
                        If oParam.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                            ' Parameter names are compared in lower case, and names other than the
                            ' two facility parameters add no filter.
                            If CALNENIX.Common.Utilities.StringsEqual(oParam.Name.ToLower, "facilitymastercustomer") Then
                                .Parameters.Add(New SqlObjects.ParameterItem("CustomerFacilityHotelRoomType", "Facility_Mast_Cust", "Facility_Mast_Cust", _Row(oParam.Value)))
                            ElseIf CALNENIX.Common.Utilities.StringsEqual(oParam.Name.ToLower, "facilitysubcustomer") Then
                                .Parameters.Add(New SqlObjects.ParameterItem("CustomerFacilityHotelRoomType", "Facility_Sub_Cust", "Facility_Sub_Cust", _Row(oParam.Value)))
                            End If
                        Else
                            If CALNENIX.Common.Utilities.StringsEqual(oParam.Name.ToLower, "facilitymastercustomer") Then
                                .Parameters.Add(New SqlObjects.ParameterItem("CustomerFacilityHotelRoomType", "Facility_Mast_Cust", "Facility_Mast_Cust", oParam.Value))
                            ElseIf CALNENIX.Common.Utilities.StringsEqual(oParam.Name.ToLower, "facilitysubcustomer") Then
                                .Parameters.Add(New SqlObjects.ParameterItem("CustomerFacilityHotelRoomType", "Facility_Sub_Cust", "Facility_Sub_Cust", oParam.Value))
                            End If
                        End If
                    Next


                    .OrderByColumns.Add("CustomerFacilityHotelRoomType", "Descr")
                End With

                oResults = [Global].App.Execute(sSql)
                oCodeList = New CodeList
                If oResults IsNot Nothing AndAlso oResults.Success AndAlso oResults.DataSet IsNot Nothing Then

                    If oResults.DataSet.Tables IsNot Nothing Then

                        Dim row As DataRow
                        ' The result table carries the request name given above, not the table
                        ' alias.
                        For Each row In oResults.DataSet.Tables("CustomerFacilityHotelRoomTypeLookup").Rows
                            oCodeList.Add(CStr(row("Hotel_Room_Type")), CStr(row("Descr")))
                        Next
                    End If
                End If
                [Global].App.CodeCache.Store(HashKey, oCodeList)
            End If

        Finally
            If oResults IsNot Nothing Then
                If oResults.DataSet IsNot Nothing Then
                    oResults.DataSet.Clear()
                End If
                If oResults.ValidationMessages IsNot Nothing Then
                    oResults.ValidationMessages.Clear()
                End If
                oResults = Nothing
                sSql = Nothing
            End If
        End Try


    End Sub


End Class
End Namespace
