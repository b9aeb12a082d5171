' A serializable list of customer address views that leaves construction and deserialization
' entirely to its generated base class. It changes only filling, where it registers a PrioritySeq
' sort with the base before delegating the fill.
Imports System.Runtime.Serialization

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerAddressViewList
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAddressViewList

#Region " Constructors and Dispose "

    ''' <summary>
    ''' Hands the serialized state to the base class so it can rebuild the list.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, _
                   ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()

      MyBase.New()

    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    Public Sub New(ByVal Name As String, _
                   ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub
#End Region

#Region " Overrides "
    Public Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
      ' Ascending PrioritySeq puts the primary detail (PrioritySeq 0) first. Only this Fill
      ' overload adds the sort.
      MyBase.SortProperties.Add("PrioritySeq", CALNENIX.Enumerations.SortDirection.ASC)
      ' Runs after the sort is registered so the base fill sees it; all three flags pass through
      ' unchanged.
      MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
    End Sub
#End Region

  End Class
End Namespace
