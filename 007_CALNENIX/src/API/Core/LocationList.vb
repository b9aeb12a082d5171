' Fills a code list of XBT_PRODUCT_LOCATION locations, each used as both code and description. The
' cache entry is shared across keys that agree on their first two colon-separated parts. FillList
' derives that shared key from HashKey, fetches it, and queries the database only when the fetched
' list is empty. The result is then stored under both HashKey and the shared key.
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Interfaces

Namespace API.Core
<Serializable(), _
ComponentModel.TypeConverter(GetType(CodeConverter)), _
ComponentModel.Bindable(True), _
ComponentModel.ListBindable(True)> _
Public Class LocationList
    Inherits Code


#Region " Public Methods "
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' Binds to a row and column and records the product id as a code parameter that FillList will
    ''' turn into a query condition.
    ''' </summary>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ProductId As String)
        MyBase.New(Row, ColumnName)
        Parameters.Add("ProductId", ProductId, False)

    End Sub

    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub
#End Region

#Region " Overrides "
    Protected Overrides Sub FillList()
        Dim RequestSet As IRequestSet = New RequestSet
        Dim oResultSet As IResultSet
        Dim dsResult As DataSet

        'Try to pull from cache first
        Dim templatecode As String = HashKey
        Dim code As CodeList

        ' Example: a HashKey of A:B:C splits into three parts with upper bound 2, so the shared
        ' key becomes A:B. A key with two or fewer parts, or with an empty second part, is used
        ' unchanged.
        Dim codes As String() = templatecode.Split(New Char() {":"c})

        If codes.GetUpperBound(0) > 1 Then
            If codes(1).Length > 0 Then
                templatecode = codes(0) + ":"c + codes(1)
            End If

        End If

        code = [Global].App.CodeCache.Fetch(templatecode)

        ' A fetched list with entries is reused as is. A list that is empty, even one cached that
        ' way, leads to a fresh query.
        If code.Count = 0 Then

            Dim oSelectRequest As SelectRequest = New SelectRequest("XBT_PRODUCT_LOCATION", Nothing)
            With oSelectRequest
                .AddTable("XBT_PRODUCT_LOCATION", "")
                .AddColumn("LOCATION")

                For Each oParam As ICodeParameter In _Parameters
                    ' A column-reference parameter with a non-null value in the bound row becomes
                    ' an equality condition on that value in quotes, with embedded quotes doubled.
                    ' Every other parameter becomes a condition comparing its value to zero.
                    If oParam.IsColumnReference AndAlso Not _Row Is Nothing AndAlso Not _Row.IsNull(oParam.Value) Then
                        .AddCondition(oParam.Value & "='" & CStr(_Row.Item(oParam.Value)).Replace("'", "''") & "'")
                    Else
                        .AddCondition(oParam.Value + "=0")
                    End If
                Next
            End With
            RequestSet.Add(oSelectRequest)

            oResultSet = [Global].App.GetData(RequestSet)

            dsResult = oResultSet.Unpack

            For Each objRow As DataRow In dsResult.Tables("XBT_PRODUCT_LOCATION").Rows
                ' Rows with a null LOCATION are skipped.
                If Not objRow.IsNull("LOCATION") Then code.Add(CStr(objRow("LOCATION")), CStr(objRow("LOCATION")))
            Next

        End If

        ' Put it in the cache
        [Global].App.CodeCache.Store(Me.HashKey, code)
        ' Storing under the shared key lets other keys with the same first two parts reuse this
        ' list without a query.
        [Global].App.CodeCache.Store(templatecode, code)
    End Sub
#End Region

End Class
End Namespace
