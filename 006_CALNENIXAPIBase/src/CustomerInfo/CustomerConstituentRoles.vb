#Region " Imports "
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
#End Region

Namespace CustomerInfo
  ''' <summary>
  ''' Customer Constituent Roles class
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Public Class CustomerConstituentRoles
    Inherits Generated.CustomerInfo.CustomerConstituentRoles

#Region " Constructors "

    ' https://stackoverflow.com/questions/6556321/why-should-serializable-classes-have-a-parameterless-constructor-according-to-ms
    ' PROJ-8260 First, a bit of background. Classes that inherit from BusinessObject or EntitlementBase implement the ISerializable interface. 
    'This allows the developer to choose exactly which data members get used during serialization. 
    'By implementing the interface, the class is required to provide an empty constructor, albeit with Protected scope. The purpose of this 
    ' constructor is to allow derived classes to call its base class constructor to initialize the serialized state of the base object. 
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)

      'New initializations here
    End Sub

    ''' <summary>
    ''' New() constructor.
    ''' </summary>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' New() constructor.
    ''' </summary>
    ''' <param name="OrgId">API Org Id</param>
    ''' <param name="OrgUnitId">API OrgUnit Id</param>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' New() constructor
    ''' </summary>
    ''' <param name="Name">Name of the object</param>
    ''' <param name="ParentObject">Parent BusinessObject object</param>
    ''' <remarks>
    ''' WARNING - Do not modify this procedure, or any other constructors
    ''' </remarks>
    Public Sub New(ByVal Name As String,
                   ByVal ParentObject As Core.IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Populates the collection with customer constituent roles
    ''' </summary>
    ''' <param name="IgnoreContext">Ingnore identquery, connectionstring reset </param>
    ''' <param name="ForceFromDatabase">Force data refill from database</param>
    ''' <param name="Append">Append data if true</param>
    ''' <remarks></remarks>
    Public Overrides Sub Fill(IgnoreContext As Boolean, ForceFromDatabase As Boolean,
                             Optional Append As Boolean = False)
      ' The same order is used in ResetPrimaryFlag, so the row shown first is the one that becomes
      ' primary.
      Dim sortinfo = {New SortPropertyInfo("DisplayOrder", Enumerations.SortDirection.Ascending),
                      New SortPropertyInfo("ConstituentRoleCode", Enumerations.SortDirection.Ascending)}


      MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)

      ' SortProperties is cleared so only DisplayOrder then ConstituentRoleCode applies. The sort
      ' runs after MyBase.Fill so appended rows are ordered too.
      SortProperties.Clear()
      Sort(sortinfo)
    End Sub

    Protected Overrides Function Validate() As Boolean
      Dim isValid As Boolean = MyBase.Validate()

      If isValid Then
        ' Primary flags are only adjusted after base validation passes. A failed validation
        ' returns False with the flags untouched.
        ResetPrimaryFlag()
        Return True
      End If

      Return False
    End Function

#End Region

#Region " Private Functions "

    Private Sub ResetPrimaryFlag()
      Dim sortinfo = {New SortPropertyInfo("DisplayOrder", Enumerations.SortDirection.Ascending),
                      New SortPropertyInfo("ConstituentRoleCode", Enumerations.SortDirection.Ascending)}
      Dim primaryCustomerConstituentRole As ICustomerConstituentRole = Nothing
      ' An empty collection skips the loop, so no role is made primary.
      Dim sortedList As List(Of IBusinessObject) = GetSortedList(sortinfo)
      Dim issue As IIssue = Nothing

      For tempIndex = 0 To sortedList.Count - 1
        primaryCustomerConstituentRole = CType(sortedList(tempIndex), ICustomerConstituentRole)

        With primaryCustomerConstituentRole
          ' PrimaryFlag is writable only while this loop sets it and is made read-only again at
          ' the end of each pass.
          .ReadOnly("PrimaryFlag") = False

          ' The first role in sorted order is always primary, and every other role is cleared.
          If tempIndex = 0 Then
            If Not .PrimaryFlag Then
              .PrimaryFlag = True
              ' The condition is true when an end date is set, meaning it is later than the
              ' default Date.
              CanNotEndPrimaryConstituentRoleIssue.Assert(.EndDate > Nothing, primaryCustomerConstituentRole)
            Else
              ' The role was already primary, so look for an issue already raised against it.
              issue = ValidationIssues(CanNotEndPrimaryConstituentRoleIssue.GetKey(primaryCustomerConstituentRole))

              ' An answered No response clears the end date and removes the issue. Until the issue
              ' is answered, it is left in place.
              If issue IsNot Nothing AndAlso issue.Response.StandardResponseValue = StandardResponseEnum.No Then
                If issue.Responded Then
                  primaryCustomerConstituentRole.EndDate = Nothing
                  ValidationIssues.Remove(issue)
                End If
              Else
                CanNotEndPrimaryConstituentRoleIssue.Assert(.EndDate > Nothing, primaryCustomerConstituentRole)
              End If
            End If
          Else
            .PrimaryFlag = False
            ' A role that is not primary passes False, because the end-date condition does not
            ' apply to it.
            CanNotEndPrimaryConstituentRoleIssue.Assert(False, primaryCustomerConstituentRole)
          End If

          .ReadOnly("PrimaryFlag") = True
        End With
      Next
    End Sub

#End Region

  End Class

End Namespace
