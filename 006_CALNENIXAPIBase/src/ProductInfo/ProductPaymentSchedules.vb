Imports CALNENIX.API.Base.ProductInfo.Issues
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.ProductInfo.Issues

Namespace ProductInfo
    <Serializable()>
    Public Class ProductPaymentSchedules
        Inherits CALNENIX.API.Generated.ProductInfo.ProductPaymentSchedules

        Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub


        ''' <summary>
        ''' Checks that every product's payment schedule adds up to exactly 100 percent. Distinct
        ''' product ids come from SelectDistinct, and PercentageDue is then summed per product
        ''' across all rows. For example, rows for product 5 of 40 and 60 total 100 and pass, while
        ''' 40 and 50 total 90 and raise the issue.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            Dim dtDistinctProductIDs As DataTable = Nothing
            Dim decCount As Decimal
            MyBase.Validate()

            dtDistinctProductIDs = SelectDistinct("UniqueProductIDs", "Product_ID")

            For Each drProductIDs As DataRow In dtDistinctProductIDs.Rows
                decCount = 0
                For Each objProductPaymentSchedule As IProductPaymentSchedule In Me
                    ' The distinct-id column was created without a type, so it stores the ids as
                    ' strings. Convert.ToInt64 turns each one back into a number before it is
                    ' compared with ProductId.
                    If objProductPaymentSchedule.ProductId = Convert.ToInt64(drProductIDs.Item(0)) Then
                        decCount = Decimal.Add(decCount, objProductPaymentSchedule.PercentageDue)
                    End If
                Next
                ' The issue is asserted or cleared against the first item whichever product is
                ' being checked. With an empty collection there are no distinct ids, so Item(0) is
                ' never read.
                IncorrectPaymentScheduleTotalIssue.Assert(Not (decCount = 100), Me.Item(0))
            Next

            Return Me.IsValid
        End Function

        ''' <summary>
        ''' Treats two DBNull values as equal and a DBNull paired with a non-null value as unequal.
        ''' All other pairs are compared with Equals.
        ''' </summary>
        Private Function ColumnEqual(ByVal A As Object, ByVal B As Object) As Boolean
            If IsDBNull(A) AndAlso IsDBNull(B) Then
                Return True
            End If

            If (IsDBNull(A) OrElse IsDBNull(B)) Then
                Return False
            End If

            Return A.Equals(B)
        End Function

        ''' <summary>
        ''' Returns a one-column table that lists each ProductId once. The ids are sorted so that
        ''' equal values sit next to each other, and a row is added whenever a value differs from
        ''' the one before it. For example, ids 7, 3, 7 sort to 3, 7, 7 and produce the rows 3 and
        ''' 7.
        ''' </summary>
        Private Function SelectDistinct(ByVal TableName As String, ByVal FieldName As String) As DataTable
            Dim al As ArrayList
            Dim objDataTable As DataTable
            Dim objPreviousFieldValue As Object

            objDataTable = New DataTable(TableName)

            objDataTable.Columns.Add(FieldName)

            ' Starting from DBNull means the first sorted id is always added, because no real id
            ' equals DBNull.
            objPreviousFieldValue = DBNull.Value

            'add items to an ArrayList
            al = New ArrayList
            For Each objProductPaymentSchedule As IProductPaymentSchedule In Me
                With objProductPaymentSchedule
                    al.Add(.ProductId)
                End With
            Next

            'sort the contents of the ArrayList
            al.Sort()

            'create rows in a control table
            'containing column values that appear only once
            For i As Integer = 0 To al.Count - 1
                If IsDbNull(objPreviousFieldValue) OrElse Not ColumnEqual(objPreviousFieldValue, al.Item(i)) Then
                    objPreviousFieldValue = al.Item(i)
                    objDataTable.Rows.Add(New Object() {objPreviousFieldValue})
                End If
            Next

            Return objDataTable

        End Function

    End Class
End Namespace
