' Restricts which customer activities a user sees by adding an SQL filter before every fill. The
' filter is built from the current persona's permissions. Without VIEWPVTCONT, only the user's own
' contacts or non-private contacts pass. Call topics whose access point the user lacks are
' excluded, except for CONTACTTRACKING activities. The two parts are joined with AND, and an empty
' result adds no filter.
Imports System.Runtime.Serialization

Namespace CustomerInfo
  <Serializable()> _
  Public Class CustomerActivityViewList
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerActivityViewList

#Region " Constructors and Dispose "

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

    ''' <summary>
    ''' Both Fill overloads add the filter first, so the base fill runs with the current user's
    ''' restrictions.
    ''' </summary>
    Public Overrides Sub Fill()
      AddAdditionalFilter()
      MyBase.Fill()
    End Sub

    Public Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)
      AddAdditionalFilter()
      MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)
    End Sub

    Private Sub AddAdditionalFilter()
      Dim additionalFilter As String = GetAdditionalFilter()
      ' A user holding every permission yields an empty string, so no FilterItem is added and the
      ' list is unrestricted.
      If Not String.IsNullOrWhiteSpace(additionalFilter) Then
        MyBase.Filter.Add(New API.Core.FilterItem(additionalFilter))
      End If
    End Sub

    ''' <summary>
    ''' We added During Billing change to provide common interface which can fill entities based on access point
    ''' </summary>
    Public Overrides Function GetAdditionalFilter() As String

      Dim filterString As New System.Text.StringBuilder

      Dim hasPermissionToViewPvtContact As Boolean = CALNENIX.Global.Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission("VIEWPVTCONT")
      If Not hasPermissionToViewPvtContact Then
        With filterString
          ' Single quotes in the user id are doubled so it stays one SQL literal; ab'c becomes
          ' 'ab''c'.
          .Append(" (( STAFF_USER_ID = '" & Replace(CALNENIX.Global.Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId, "'", "''") & "' ) OR ")
          .Append("( PRIVATE_CONTACT_FLAG = 'N' ))")
        End With
      End If
      Dim invalidCodeString As String = GetInvalidCodeFilter()

      ' AND is needed only when both parts exist; with just one, that part is returned alone.
      If filterString.Length > 0 AndAlso Not String.IsNullOrWhiteSpace(invalidCodeString) Then
        filterString.Append(" AND ")
      End If
      filterString.Append(invalidCodeString)
      Return filterString.ToString()
    End Function

#End Region

#Region " Private "

    Private Function GetInvalidCodeFilter() As String
      Dim activityCodes As API.ApplicationInfo.IApplicationCodes
      Dim filterCollection As New Text.StringBuilder
      Dim accessCollection As New Text.StringBuilder

      activityCodes = CachedApplicationData.ApplicationDataCache.ApplicationCodes("MRM", "CALL_TOPIC")
      For Each code As API.ApplicationInfo.IApplicationCode In activityCodes
        ' Codes with an empty AccessPointCode never restrict anything. For example, code A (access
        ' point denied) and code B (no access point) give the list 'A'.
        If code.AccessPointCode.Length > 0 AndAlso Not CALNENIX.Global.Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission(code.AccessPointCode) Then
          If accessCollection.Length > 0 Then
            accessCollection.Append(",")
          End If
          accessCollection.Append("'" & Replace(code.Code, "'", "''") & "'")
        End If
      Next

      If accessCollection.Length > 0 Then
        With filterCollection
          ' Rows with no call topic, and CONTACTTRACKING rows whatever their topic, stay visible.
          .Append(" (ACTIVITY_CODE='CONTACTTRACKING' OR (CALL_TOPIC_CODE IS NULL OR CALL_TOPIC_CODE NOT IN(")
          .Append(accessCollection.ToString)
          .Append(")))")
        End With
      End If

      Return filterCollection.ToString
    End Function


#End Region

  End Class
End Namespace
