' Extends the generated question collection with a Move that shifts one question a single place up
' or down. It does this by exchanging SortOrder values with the question's neighbour by list
' position. The constructors only forward to the base.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationQuestions
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationQuestions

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
    ''' Swaps SortOrder with the item directly next to it. At the first or last item the loop does
    ''' not run, Index stays -1 and nothing changes.
    ''' </summary>
    Public Overrides Sub Move(ByVal ApplicationQuesitonID As Long, ByVal MoveUp As Boolean)

      Dim fi As Integer
      Dim li As Integer
      Dim Index As Integer = -1
      Dim currentIndex As Integer
      Dim moveDirection As Integer
      Dim newSortOrder As Integer

      ' Items are keyed by the id's string form.
      currentIndex = MyBase.IndexOfKey(CStr(ApplicationQuesitonID))
      ' An id that is not in the collection gives a negative index, and the call does nothing.
      If currentIndex >= 0 Then
        ' The original SortOrder is kept before it is overwritten, so the second assignment can
        ' hand it to the neighbour.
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
        ' The loop only takes the first index in range and then exits. For example, moving
        ' currentIndex 3 up gives fi 2, li 0 and Step -1, so Index is 2.
        For i = fi To li Step moveDirection
          Index = i
          Exit For
        Next
        If Index >= 0 Then
          ' Example: positions 2 and 3 hold SortOrder 20 and 30. Moving position 3 up gives it 20
          ' and gives position 2 the value 30. The neighbour is chosen by list position, not by
          ' SortOrder value.
          MyBase.Item(currentIndex).SortOrder = MyBase.Item(Index).SortOrder
          MyBase.Item(Index).SortOrder = newSortOrder
        End If
      End If

    End Sub

#End Region

  End Class
End Namespace
