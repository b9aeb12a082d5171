' Adds a pass over the aliases' search names to the collection's validation, while Validate still
' returns only the base class's result.
#Region " Imports "
Imports System.Runtime.Serialization
Imports CALNENIX.API.CustomerInfo
#End Region 'Imports

Namespace CustomerInfo
  <Serializable()>
  Public Class CustomerAliases
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAliases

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

    Protected Overrides Function Validate() As Boolean

      Dim isValid As Boolean = MyBase.Validate()

      ' Runs after the base checks. It neither changes isValid nor adds an issue, so it cannot
      ' make validation fail.
      DuplicatesExist()

      Return isValid

    End Function

#End Region
#Region " Private Methods "

    Private Sub DuplicatesExist()

      Dim listOfCustomerAlias As New ArrayList
      Dim thisCustomerAlias As ICustomerAlias
      Try
        For Each thisCustomerAlias In Me
          ' ArrayList.Contains compares with Equals, which for strings is case-sensitive, so abc
          ' and ABC are both kept as distinct names.
          If listOfCustomerAlias.Contains(thisCustomerAlias.SearchName) Then
          Else
            listOfCustomerAlias.Add(thisCustomerAlias.SearchName)
          End If
        Next
      Finally
        ' The list is local to this call and is emptied in Finally even if reading a SearchName
        ' throws.
        thisCustomerAlias = Nothing
        listOfCustomerAlias.Clear()
        listOfCustomerAlias = Nothing
      End Try

    End Sub

#End Region 'Private Methods

  End Class
End Namespace
