' Extends the generated permission business object, passing each constructor straight to the base.
' It overrides one collection property so that the collection loads lazily on first read. That
' load clears the collection the base supplies, narrows it to the parent application and this
' permission code, and fills it as non-editable data.
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo

#Region "Persona Security Permission"

  <Serializable()> _
  Public Class PersonaSecurityPermission
    Inherits Generated.PersonaSecurityInfo.PersonaSecurityPermission

    ''' <summary>
    ''' False until the first read of MemberApplicationPermissions, then True for the object's
    ''' lifetime, so later reads pass the base collection through without clearing or refilling it.
    ''' </summary>
    Private _IsMemberApplicationPermissionsFilled As Boolean

#Region "Constructors"
    ''' <summary>
    ''' Deserialization constructor. It leaves the fill flag False, so the collection is loaded
    ''' again on its first read afterwards.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Filled once, read-only, filtered by the parent application and this permission code; an
    ''' empty value drops its filter. The flag is set before Fill, so a throwing Fill is not retried
    ''' later. ParentObject must be an IPersonaSecurityApplication.
    ''' </summary>
    Public Overrides ReadOnly Property MemberApplicationPermissions As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
      Get
        ' If the base returns Nothing, the flag is still set, so later reads return the base value
        ' unfilled.
        Dim oApplicationPermissions As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions = MyBase.MemberApplicationPermissions
        If Not _IsMemberApplicationPermissionsFilled Then
          _IsMemberApplicationPermissionsFilled = True
          Dim sApplication As String = CType(ParentObject, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication).Application
          If oApplicationPermissions IsNot Nothing Then
            With oApplicationPermissions
              ' Clearing and resetting first drops rows and conditions left from earlier use, so
              ' only the conditions added below apply.
              .Clear()
              .Filter.Reset()
              .FillMode = Enumerations.CollectionFillModeEnum.NonEditableData
              If sApplication.Length > 0 Then
                .Filter.Add("Application", sApplication)
              End If
              If PermissionCode.Length > 0 Then
                .Filter.Add("PermissionCode", PermissionCode)
              End If
              ' For example, Application "HR" with an empty PermissionCode loads every permission
              ' of that application.
              .Fill()
            End With
          End If
        End If
        Return oApplicationPermissions
      End Get
    End Property
#End Region

  End Class
#End Region

End Namespace
