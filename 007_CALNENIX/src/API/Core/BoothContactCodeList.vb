' Supplies the distinct customer relationship codes for a relationship type as a cached, bindable
' code list. HashKey is the type name plus one colon-separated segment per parameter. FillList
' trims that key to its first two segments and reuses any list already cached under the trimmed
' key. It queries CUS_RELATIONSHIP_CODE only when that list is empty. The result is stored under
' both the full key and the trimmed key, so instances that differ only in later parameters share
' one list.
Imports System.Text
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces
Imports CALNENIX.Common

Namespace API.Core
    <Serializable(), ComponentModel.Bindable(True), ComponentModel.ListBindable(True), ComponentModel.TypeConverterAttribute(GetType(CodeConverter))> _
    Public Class BoothContactCodeList
        Inherits Code

        Public Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal ContactType As String)
            MyBase.New(Row, ColumnName)
            ' Flagged as a column reference, yet FillList and HashKey both use this value directly
            ' as the relationship type rather than reading it from the row.
            Me.Parameters.Add("ContactType", ContactType, True)
        End Sub

        Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            Me._BusinessObject = oBusinessObject
        End Sub

        Protected Overrides Sub FillList()
            Dim oRequestSet As IRequestSet = New RequestSet
            Dim rs As IResultSet
            Dim oRow As DataRow
            Dim oCodeList As CodeList
            Dim oDs As DataSet
            Dim mySelectRequest As Global.CALNENIX.DataAccess.SelectRequest
            Dim sHashKey As String = Me.HashKey

            Dim s() As String = sHashKey.Split(":"c)

            ' Trimming needs at least three segments (two or more parameters) and a non-empty
            ' first parameter segment. For example, '<type name>:BOOTH:' becomes '<type
            ' name>:BOOTH', while '<type name>:BOOTH' stays unchanged.
            If s.GetUpperBound(0) > 1 AndAlso s(1).Length > 0 Then

                sHashKey = s(0) & ":" & s(1)

            End If

            oCodeList = App.CodeCache.Fetch(sHashKey)


            If oCodeList.Count = 0 Then
                mySelectRequest = New Global.CALNENIX.DataAccess.SelectRequest("CUS_RELATIONSHIP_CODE", Nothing)
                With mySelectRequest
                    .AddTable("CUS_RELATIONSHIP_CODE", "")
                    .AddColumn("DISTINCT RELATIONSHIP_CODE")
                    For Each cp As ICodeParameter In Me._Parameters
                        If cp.IsColumnReference Then
                            ' Each column-reference parameter adds a RELATIONSHIP_TYPE condition
                            ' with single quotes doubled. Literal parameters add no condition at
                            ' all.
                            .AddCondition("RELATIONSHIP_TYPE ='" & Replace(cp.Value, "'", "''") & "'")
                        End If
                    Next

                End With
                oRequestSet.Add(mySelectRequest)
                rs = App.GetData(oRequestSet)
                oDs = rs.Unpack
                For Each oRow In oDs.Tables("CUS_RELATIONSHIP_CODE").Rows
                    ' Null codes are skipped, so every entry is a real code, added without a
                    ' separate description.
                    If Not oRow.IsNull("RELATIONSHIP_CODE") Then
                        oCodeList.Add(oRow("RELATIONSHIP_CODE"))
                    End If

                Next
            End If

            App.CodeCache.Store(Me.HashKey, oCodeList)
            App.CodeCache.Store(sHashKey, oCodeList)
        End Sub

        Protected Overrides ReadOnly Property HashKey() As String
            Get
                Dim sKey As StringBuilder = New StringBuilder
                Dim oCodeParameter As CodeParameter

                sKey.Append(Me.GetType.FullName)


                If Me._Parameters IsNot Nothing Then
                    For Each oCodeParameter In Me._Parameters
                        sKey.Append(":")
                        If oCodeParameter.IsColumnReference Then
                            ' Only column-reference values add text, uppercased so that 'booth'
                            ' and 'BOOTH' give the same key. A literal parameter still leaves an
                            ' empty segment after its colon.
                            sKey.Append(oCodeParameter.Value.ToUpper)
                        End If
                    Next
                End If
                Return sKey.ToString
            End Get

        End Property

    End Class

End Namespace
