' Adds rules to the generated staff record of a submission type. Changing either customer ID
' copies the customer's primary email address when the customer is found. Validate rejects an
' inactive customer whose class is not configured as staff.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo

  <Serializable()>
  Public Class AbstractCallSubmissionTypeStaff
    Inherits Generated.AbstractInfo.AbstractCallSubmissionTypeStaff

#Region "Properties"

#Region "Overrides"
    ''' <summary>
    ''' When no customer is found the previous email address is kept, unlike the reviewer record,
    ''' which clears it.
    ''' </summary>
    Public Overrides Property MasterCustomerId() As String
      Get
        Return MyBase.MasterCustomerId
      End Get
      Set(ByVal Value As String)
        MyBase.MasterCustomerId = Value
        If (Me.CustomerInfo IsNot Nothing) Then
          Me.EmailAddress = Me.CustomerInfo.PrimaryEmailAddress
        End If
      End Set
    End Property

    Public Overrides Property SubCustomerId() As Integer
      Get
        Return MyBase.SubCustomerId
      End Get
      Set(ByVal Value As Integer)
        MyBase.SubCustomerId = Value
        If (Me.CustomerInfo IsNot Nothing) Then
          Me.EmailAddress = Me.CustomerInfo.PrimaryEmailAddress
        End If
      End Set
    End Property


#End Region


#End Region

#Region "Constructors"
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "MI.Workspace Interface"
    Public Overrides Sub Validate()
      MyBase.Validate()

      ' True only for a customer that exists, is inactive and whose class is not a staff class, so
      ' an active customer or any staff class passes.
      InvalidStaffCustomerIssue.Assert(Not (Me.CustomerInfo Is Nothing OrElse Me.CustomerInfo.IsCustomerActive OrElse IsStaffCustomer(Me.CustomerInfo.CustomerClassCodeString)), Me)
    End Sub

    Private Function IsStaffCustomer(ByVal CustomerClass As String) As Boolean
      ' The class is upper-cased for the CUS / CUSTOMER_CLASS code lookup, and it counts as staff
      ' only if that code exists and its Option2 equals STAFF.
      Dim Cc As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CUSTOMER_CLASS", CustomerClass.ToUpper)

      If Cc Is Nothing OrElse Not StringsEqual(Cc.Option2, "STAFF") Then
        Return False
      End If
      Return True
    End Function

#End Region

  End Class
End Namespace
