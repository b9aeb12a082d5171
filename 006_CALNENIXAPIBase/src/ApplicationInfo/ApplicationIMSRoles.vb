' Keeps the IMS role list in step with the IMS web service and manages each role's display order
' and image file. GetRolesFromServer reads the SSO parameters, logs in, fetches the vendor roles
' and passes each one to UpdateRoleInfo. It then calls InactivateDeletedRoles and saves only when
' something changed. UpdateRoleInfo must run before InactivateDeletedRoles, because the
' RoleExistsOnServer flags it sets decide which roles stay active. After a successful save, the
' AfterSave handler deletes image files that were removed and uploads new or renamed ones.
Imports System
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common
Imports CALNENIX.IMSWebService

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationIMSRoles
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationIMSRoles


    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Overrides Sub Fill()
      MyBase.Fill(True)
    End Sub

#Region "Member Variables"
    Private _displayOrderSet As Boolean
#End Region

#Region "Methods"
    ''' <summary>
    ''' Swaps DisplayOrder values with the nearest neighbour in list order, searching up or down;
    ''' list positions are not changed. With ActiveOnly, inactive neighbours are skipped. For
    ''' example, moving index 3 up when index 2 is inactive and index 1 is active swaps with index
    ''' 1. At either end the loop range is empty, for example fi=-1, li=0 with Step -1, so Index
    ''' stays -1 and nothing changes.
    ''' </summary>
    Public Overrides Sub Move(ByVal IMSRole As String, ByVal DirectionUp As Boolean, ByVal ActiveOnly As Boolean)
      Dim fi As Integer
      Dim li As Integer
      Dim Index As Integer = -1
      Dim currentIndex As Integer
      Dim moveDirection As Integer
      Dim newDisplayOrder As Integer

      ' The role code is the collection key, and an unknown code gives a negative index, so the
      ' call does nothing.
      currentIndex = MyBase.IndexOfKey(IMSRole)
      If currentIndex >= 0 Then
        newDisplayOrder = MyBase.Item(currentIndex).DisplayOrder
        If DirectionUp Then
          fi = currentIndex - 1
          li = 0
          moveDirection = -1
        Else
          fi = currentIndex + 1
          li = Count - 1
          moveDirection = 1
        End If
        For i = fi To li Step moveDirection
          If Not ActiveOnly OrElse MyBase.Item(i).ActiveFlag Then
            Index = i
            Exit For
          End If
        Next
        If Index >= 0 Then
          MyBase.Item(currentIndex).DisplayOrder = MyBase.Item(Index).DisplayOrder
          MyBase.Item(Index).DisplayOrder = newDisplayOrder
        End If
      End If
    End Sub

    ''' <summary>
    ''' Gets the list(s) from the IMS web service and saves them into Personify.
    ''' </summary>
    ''' <returns>String content is null if successful; Otherwise contains error message.</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetRolesFromServer() As String
      ' Stays String.Empty when every step succeeds; each failure branch sets a message instead of
      ' throwing.
      Dim ErrStr As String = String.Empty


      ' Get the server info parameters
      Dim aip As New ApplicationInterfaceParameters
      Dim userName As String = aip.GetParamDetailValue("SSO", "SSO", "SSO USERNAME")
      Dim password As String = aip.GetParamDetailValue("SSO", "SSO", "SSO PASSWORD")
      Dim imsURL As String = aip.GetParamDetailValue("SSO", "SSO", "IMS WEB SERVICE URL")


      ' All three SSO parameters are required, and any missing one stops the method before a login
      ' is tried.
      If String.IsNullOrEmpty(userName) OrElse String.IsNullOrEmpty(password) OrElse String.IsNullOrEmpty(imsURL) Then
        ErrStr = "Error retrieving roles from server. Please verify SSO/IMS setup in personify."
      Else
        ' login to sso
        Dim im As New IMSLoginManager(userName, Encryption.Decrypt(password), imsURL)

        ' get ims categories/roles information
        Dim imsCatRoles As IMSVendorRolesGetResult = im.GetVendorRoles
        If imsCatRoles Is Nothing Then
          ErrStr = "Error retrieving roles from server. Please verify IMS setup in personify."
        Else
          ' update role info and active status in Personify
          ' If VendorRoles is empty it means all roles have been soft-deleted
          If imsCatRoles.VendorRoles Is Nothing Then
            ErrStr = "Error retrieving roles from server. Please verify roles setup in IMS."
          Else
            For Each r As VendorRole In imsCatRoles.VendorRoles
              UpdateRoleInfo(r.RoleId, r.RoleDescription, r.IsActive)
            Next
            ' Runs after every server role has been processed, so only roles the server did not
            ' return keep RoleExistsOnServer unset.
            InactivateDeletedRoles()
            If MyBase.IsDirty Then MyBase.Save()
          End If
        End If
      End If


      Return ErrStr
    End Function

    ''' <summary>
    ''' Empty role codes are ignored. An unknown code is appended with DisplayOrder = Count, read
    ''' after AddNew: with 4 roles, the new one gets 5, which is its 1-based position. A known code
    ''' is marked as present on the server and renumbered to its index + 1. A blank description
    ''' falls back to the role code.
    ''' </summary>
    Private Sub UpdateRoleInfo(ByVal role As String, ByVal desc As String, ByVal active As Boolean)
      If Not String.IsNullOrEmpty(role) Then
        Dim r As IApplicationIMSRole = MyBase.FindObject("IMSRole", role)
        If r Is Nothing Then ' new role in Personify; add new role info record
          r = AddNew()
          r.IMSRole = role
          r.DisplayOrder = Count
        Else
          r.RoleExistsOnServer = True
          If r.DisplayOrder <> IndexOf(r) + 1 Then
            r.DisplayOrder = IndexOf(r) + 1
          End If
        End If

        Dim roleDesc As String
        If String.IsNullOrEmpty(desc) Then
          roleDesc = role
        Else
          roleDesc = desc
        End If
        If r.Description <> roleDesc Then
          r.Description = roleDesc
        End If
        If r.ActiveFlag <> active Then
          r.ActiveFlag = active
        End If
      End If
    End Sub

    ''' <summary>
    ''' Only roles that were already saved and were not seen on the server are inactivated; roles
    ''' added in this run are left alone. Every role is renumbered to its index + 1, so display
    ''' orders 1, 2, 5 become 1, 2, 3.
    ''' </summary>
    Private Sub InactivateDeletedRoles()
      For Each role As ApplicationIMSRole In Me
        If Not role.IsNewObjectFlag AndAlso Not role.RoleExistsOnServer Then
          role.ActiveFlag = False
        End If
        'We are not allowing holes in role Names.
        'if display order is not contiguous to 1 assigned it to.
        If role.DisplayOrder <> IndexOf(role) + 1 Then
          role.DisplayOrder = IndexOf(role) + 1
        End If
      Next
    End Sub
#End Region

    ''' <summary>
    ''' Files are touched only after a successful save. The first pass deletes the server file of
    ''' each saved role whose ImageFileName was emptied but had an original value. The second pass
    ''' uploads image bytes for roles with a file name.
    ''' </summary>
    Private Sub ApplicationIMSRoles_AfterSave(ByVal SaveSuccessful As Boolean) Handles Me.AfterSave
      If SaveSuccessful Then

        'Delete files from App server
        For Each role As ApplicationIMSRole In Me
          If Not role.IsNewObjectFlag Then
            If role.ImageFileName.Length = 0 Then
              'File is deleted
              If Not String.IsNullOrEmpty(role.GetOriginalPropertyValue("ImageFileName")) Then
                CALNENIX.ThirdPartyInterfaces.FileOperation.DeleteFile(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.ApplicationResources, role.GetOriginalPropertyValue("ImageFileName").ToString, String.Empty)
              End If
            End If
          End If
        Next
        Dim output As String

        For Each role As ApplicationIMSRole In Me
          'Checking for FileName length
          If role.ImageFileName.Length > 0 Then
            If role.GetImageBytes IsNot Nothing AndAlso role.GetImageBytes.Length > 0 Then
              If Not role.IsNewObjectFlag Then
                ' A saved role whose file name is unchanged keeps its existing upload, so it is
                ' skipped.
                If Not String.IsNullOrEmpty(role.GetOriginalPropertyValue("ImageFileName")) AndAlso role.GetOriginalPropertyValue("ImageFileName").ToString = role.ImageFileName Then
                  Continue For
                End If
              End If

              output = CALNENIX.ThirdPartyInterfaces.FileOperation.UploadFileAsBytes(CALNENIX.Server.BusinessMessages.FileUploadDownload.UploadResourceType.ApplicationResources, role.GetImageBytes, role.ImageFileName, String.Empty, True)
              ' An empty output counts as success; any other text lacking the success phrase is
              ' raised as a validation issue on that role.
              If Not String.IsNullOrEmpty(output) AndAlso Not output.ToString.Contains("successfully been uploaded") Then
                ProductInfo.ErrorWhileUploadingImageIssue.Assert(role, True, output)
              End If
            End If
          End If
        Next
      End If
    End Sub

  End Class
End Namespace
