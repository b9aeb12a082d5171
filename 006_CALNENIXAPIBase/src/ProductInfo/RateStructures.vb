Option Explicit On
Option Strict On

Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interface
Imports CALNENIX.Enumerations
Imports CALNENIX.CommunicationLayer.BusinessMessaging
Imports CALNENIX.API.Interfaces.Lookup
Imports CALNENIX.API.Interfaces.Session
Imports CALNENIX.Server.BusinessMessages

Namespace ProductInfo
  ''' <summary>
  ''' Collection of rate structures for one organization. It has exactly one default and a SortOrder
  ''' kept as 1..n.
  ''' </summary>
  <Serializable()> _
  Public Class RateStructures
    Inherits CALNENIX.API.Generated.ProductInfo.RateStructures

#Region " Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' This constructor initializes the organization context of the collection
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

      'Fill the collection with available rate structures for current org.
      FillRateStructureForCurrentOrganization(False, False)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

#Region " Public Methods"

    Public Overrides Function Save() As Boolean
      Save = MyBase.Save
      If Save Then
        'Save was successful! Remove the cached lists so other users can get the updated information
        CachedApplicationData.ApplicationDataCache.Expire(GetType(CALNENIX.API.ProductInfo.IRateStructures))
        CachedApplicationData.ApplicationDataCache.Expire(GetType(CALNENIX.API.ProductInfo.IRateStructureDefaults))
      End If
    End Function

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Override of the parents validate method in order to check for multiple
    ''' BusinessObjects being marked as the default...
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function Validate() As Boolean
      Dim FoundDefault As Boolean = False
      Validate = MyBase.Validate()

      'Check that there is only one record with the DefaultStructureFlag being "True"
      Dim Child As CALNENIX.API.ProductInfo.IRateStructure
      For Each Child In Me
        ' A second default makes the result False.
        If Child.DefaultStructureFlag = True Then
          If FoundDefault Then
            ' Set the return value of the function to false
            Validate = False
          Else
            FoundDefault = True
          End If
        End If
      Next

      ' An issue is raised when no row has the default flag set.
      DefaultStructureFlagNotSetIssue.Assert(Not FoundDefault, Me)
      Return Validate AndAlso FoundDefault
    End Function

    Protected Overrides Sub RemoveItem(ByVal index As Integer)
      MyBase.RemoveItem(index)

      ' SortOrder is renumbered after a removal. Example: 1, 3, 4 becomes 1, 2, 3.
      ReSetSortNumberForRateStructures()
    End Sub


    Private Sub ReSetSortNumberForRateStructures()
      Me.Sort("SortOrder", System.ComponentModel.ListSortDirection.Ascending)
      For RowNumber As Integer = 0 To Me.Count - 1
        Me(RowNumber).SortOrder = RowNumber + 1
      Next
    End Sub

    Protected Overridable Sub FillRateStructureForCurrentOrganization(ByVal ForceFill As Boolean, ByVal ResetFilter As Boolean)
      ' Without a reset, the organization filters are added to whatever filter is already set.
      If ResetFilter Then Filter.Reset()
      Filter.Add("OrganizationId", MyBase.BusinessContext.OrgId)
      Filter.Add("OrganizationUnitId", MyBase.BusinessContext.OrgUnitId)
      'Fill the collection with available rate Structure for current Org
      Me.FillMode = Enumerations.CollectionFillModeEnum.ByValue
      If ForceFill Then
        Fill(False, True, False)
      Else
        Fill()
      End If
      Me.Sort("SortOrder", System.ComponentModel.ListSortDirection.Ascending)
    End Sub
#End Region

#Region " Event Handling Procedures"

    Private Sub RateStructures_AfterCollectionReset() Handles MyBase.AfterCollectionReset
      'Fill the available rate structures after resetting the collection.
      FillRateStructureForCurrentOrganization(True, True)
    End Sub

#End Region

  End Class
End Namespace
