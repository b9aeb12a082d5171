Imports System
Imports System.ComponentModel
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces

Namespace API.Core
''' <summary>
''' Lists the customer subsystem applications from SEC_APPLICATION, limited to five fixed codes,
''' with APPLICATION as code and APPLICATION_DESCR as text.
''' </summary>
<Serializable()>
<TypeConverterAttribute(GetType(CodeConverter))>
<Bindable(True)>
<ListBindable(True)>
Public Class MatchFunctionList
    Inherits Code

    Private Const C_TABLE_NAME As String = "SEC_APPLICATION"
    Private Const C_TABLE_ALIAS As String = "SEC_APPLICATION"
    Private Const C_VALUE_MEMBER_NAME As String = "APPLICATION"
    Private Const C_DISPLAY_MEMBER_NAME As String = "APPLICATION_DESCR"

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

    '
    ' Implementation
    '
    Protected Overrides Sub FillList()
        Dim request As New SelectRequest(C_TABLE_NAME, Nothing)
        Dim requestSet As IRequestSet
        Dim rs As IResultSet
        Dim ds As DataSet
        Dim cl As CodeList
        Dim rows As DataRowCollection
        Dim row As DataRow
        Dim cacheKey As String
        Dim hashKeyArray() As String

        ' 
        ' Strip the filter value from the hashkey if present... e.g. Class_Enrollment_Requirement_Status;CODE_VALUE where
        ' the hash key is refering to a table and column within that table i.e. Class_Enrollment_Requirement_Status.CODE_VALUE
        ' Table name has a '.' in it and the column 'CODE_VALUE'
        ' The last part is a DataTextField value to filter the list by
        ' we want the key to be the table name and column only 
        '
        cacheKey = HashKey
        ' Same key reduction as the column list: "A:B:C" becomes "A:B", so every filter value
        ' shares one cached list.
        hashKeyArray = cacheKey.Split(":")
        If hashKeyArray.GetUpperBound(0) > 1 Then
            If hashKeyArray(1).Length > 0 Then
                cacheKey = hashKeyArray(0) & ":" & hashKeyArray(1)
            End If
        End If

        cl = CType(App.CodeCache.Fetch(cacheKey), CodeList)
        ' An empty cached list counts as a miss and triggers the query.
        If cl.Count = 0 Then

            With request
                .AddTable(C_TABLE_NAME, C_TABLE_ALIAS)
                .AddColumn(C_VALUE_MEMBER_NAME, C_VALUE_MEMBER_NAME)
                .AddColumn(C_DISPLAY_MEMBER_NAME, C_DISPLAY_MEMBER_NAME)
                ' Upper() is applied to the stored value, so the match ignores its case; the codes
                ' in the list must therefore stay uppercase.
                .AddCondition("SUBSYSTEM = 'CUS' " & " And " & " Upper(APPLICATION) In " & "('CUS001I','CUS001C','CUS001T','CUS001S','CUS590')")
                .AddOrderBy(C_DISPLAY_MEMBER_NAME, True)
            End With
            requestSet = New RequestSet

            requestSet.Add(request)
            rs = App.GetData(requestSet)
            ds = rs.Unpack()
            rows = ds.Tables(C_TABLE_NAME).Rows

            ' If we got back some rows then fill the list.
            For Each row In rows
                ' Rows without a code are skipped; a null description is not checked and is added
                ' as it comes.
                If Not row.IsNull(C_VALUE_MEMBER_NAME) Then
                    cl.Add(row.Item(C_VALUE_MEMBER_NAME), row.Item(C_DISPLAY_MEMBER_NAME))
                End If
            Next
        End If
        ' Cached under the full and the reduced key so either form finds the list next time.
        App.CodeCache.Store(HashKey, cl)
        App.CodeCache.Store(cacheKey, cl)
    End Sub
End Class
End Namespace
