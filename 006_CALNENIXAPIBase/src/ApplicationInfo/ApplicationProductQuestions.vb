' Orders the questions attached to a product and guards their removal. Move swaps sort orders with
' the adjacent item. RemoveItem refuses to remove a question that already has stored answers,
' using GetOrdersCountForProductQuestion to count them.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationProductQuestions
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationProductQuestions

#Region "Constructor"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' The ID is converted to a string to look up the collection key. The loop always takes the
    ''' first index in range, which is the immediate neighbour, with no filtering. At the top or
    ''' bottom the range is empty, for example fi = Count and li = Count - 1 with Step 1, so nothing
    ''' is swapped.
    ''' </summary>
    Public Overrides Sub Move(ByVal ApplicationProductQuesitonID As Long, ByVal MoveUp As Boolean)

      Dim fi As Integer
      Dim li As Integer
      Dim Index As Integer = -1
      Dim currentIndex As Integer
      Dim moveDirection As Integer
      Dim newSortOrder As Integer

      currentIndex = MyBase.IndexOfKey(CStr(ApplicationProductQuesitonID))
      If currentIndex >= 0 Then
        newSortOrder = CInt(MyBase.Item(currentIndex).SortOrder)
        If MoveUp Then
          fi = currentIndex - 1
          li = 0
          moveDirection = -1
        Else
          fi = currentIndex + 1
          li = Count - 1
          moveDirection = 1
        End If
        For i = fi To li Step moveDirection
          Index = i
          Exit For
        Next
        If Index >= 0 Then
          MyBase.Item(currentIndex).SortOrder = MyBase.Item(Index).SortOrder
          MyBase.Item(Index).SortOrder = newSortOrder
        End If
      End If

    End Sub
    ''' <summary>
    ''' When answers exist, an OrderExistsIssue tied to the first item is added and the item stays.
    ''' After a real removal, that same issue is cleared if any items remain.
    ''' </summary>
    Protected Overrides Sub RemoveItem(ByVal Index As Integer)
      Dim appProductQuestion As IApplicationProductQuestion = Me(Index)
      If GetOrdersCountForProductQuestion(CInt(appProductQuestion.ApplicationQuestionId), CInt(appProductQuestion.ProductId)) > 0 Then
        ValidationIssues.Add(New OrderExistsIssue(Me(0), "Question"))
        Return
      Else
        MyBase.RemoveItem(Index)
      End If
      If Count > 0 Then
        Dim Key As String = OrderExistsIssue.GetKey(Me(0))
        If ValidationIssues.Contains(Key) Then
          ValidationIssues.Remove(Key)
        End If
      End If
    End Sub
    ''' <summary>
    ''' Counts APP_QUESTION_ANSWER rows that match both the question and the product. It returns 0
    ''' when the query fails or returns no rows, which lets RemoveItem go ahead.
    ''' </summary>
    Private Function GetOrdersCountForProductQuestion(ByVal ApplicationQuestionId As Integer, ByVal ProductId As Integer) As Integer
      Dim OrdersCount As Integer
      Dim r As New SqlObjects.RowCountRequest("OrdersCount")
      r.Tables.Add("APP_QUESTION_ANSWER", "APP_QUESTION_ANSWER")
      r.QueryParameters.Add("APP_QUESTION_ANSWER", "APP_QUESTION_ID", "APP_QUESTION_ID", ApplicationQuestionId)
      r.QueryParameters.Add("APP_QUESTION_ANSWER", "PRODUCT_ID", "PRODUCT_ID", ProductId)
      Dim result As SqlObjects.IQueryResult = [Global].App.Execute(r)

      If result.Success Then
        If result.DataSet.Tables(0).Rows.Count > 0 Then
          OrdersCount = CInt(result.DataSet.Tables(0).Rows(0)(0))
        End If
      End If
      Return OrdersCount
    End Function

#End Region
  End Class
End Namespace
