Namespace FundRaisingInfo
  ''' <summary>
  ''' Task collection that is re-sorted by TaskSortOrder ascending after every fill.
  ''' </summary>
  <Serializable()> _
  Public Class FundRaisingProspectMovesPlanTasks
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProspectMovesPlanTasks

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      'Add your event handlers here, e.g.

    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    '''  A version of the constructor that allows the OrgId and OrgUnitId to be passed in to allow
    ''' direct instantiation from the Data Services layer.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String,
                   ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

      'Add your initialization code here

    End Sub

    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
      MyBase.RemoveItem(index)

    End Sub

    Protected Overrides Function Validate() As Boolean
      Dim ok As Boolean = MyBase.Validate
      Return ok
    End Function

    Public Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
      Dim sortInfo(0) As CALNENIX.ISortPropertyInfo
      sortInfo(0) = New CALNENIX.SortPropertyInfo("TaskSortOrder", CALNENIX.Enumerations.SortDirection.Ascending)

      ' The sort runs after the base fill so that loaded or appended rows are included. Existing
      ' sort properties are cleared so that only TaskSortOrder applies.
      MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)

      Me.SortProperties.Clear()
      Me.Sort(sortInfo)

    End Sub

  End Class
End Namespace
