' Collection classes for an exhibition product's booths and locations, built on their generated
' bases. The booth list adds replication by handing the request to the location that the template
' booth belongs to. The location list only passes its constructors through.
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.Generated

Namespace ExhibitionInfo

  <System.Serializable()>
  Public Class ExhibitionProductBooths
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionProductBooths

#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region


#Region " ExhibitionProductBooths "

    ''' <summary>
    ''' replicate booth defined by oBoothToReplicate for the range from FromBoothNumber to ToBoothNumber
    ''' </summary>
    ''' <param name="oBoothToReplicate">Booth to be replicated</param>
    ''' <param name="FromBoothNumber">Starting Booth Number for the range</param>
    ''' <param name="ToBoothNumber">Ending Booth Number for the range</param>
    ''' <param name="Interval">interval amongst the booths</param>
    Public Overrides Function ReplicateBooth(ByVal oBoothToReplicate As IExhibitionProductBooth, ByVal FromBoothNumber As Integer,
                                   ByVal ToBoothNumber As Integer, ByVal Interval As Integer, ByVal Prefix As String, ByVal Suffix As String) As Boolean

      'replicate only if booth is assigned to locations
      If oBoothToReplicate.LocationInfo IsNot Nothing Then
        ' The location performs the range replication with the same range, interval, prefix and
        ' suffix, and its result is returned unchanged.
        Return oBoothToReplicate.LocationInfo.ReplicateBooth(oBoothToReplicate, FromBoothNumber, ToBoothNumber, Interval, Prefix, Suffix)
      End If

      ' False tells the caller that nothing was replicated because the booth has no location.
      Return False
    End Function

#End Region


  End Class


  <System.Serializable()>
  Public Class ExhibitionProductLocations
    Inherits CALNENIX.API.Generated.ExhibitionInfo.ExhibitionProductLocations


#Region " Constructors "

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

#End Region

  End Class


End Namespace
