#Region " Imports "
Imports System.Runtime.Serialization

Imports CALNENIX.API.CustomerInfo
#End Region

Namespace CustomerInfo
  ''' <summary>
  ''' Customer Communications - Emergency Contacts class
  ''' </summary>
  ''' <remarks></remarks>
  <Serializable()>
  Public Class CustomerCommunicationEmergencyContacts
    Inherits Generated.CustomerInfo.CustomerCommunicationEmergencyContacts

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

#Region " Business Functions "

    Public Overrides Sub Fill()
      ' Sort keys are registered before MyBase.Fill, so they are already set when the base fill
      ' runs.
      SortByCustomerIDAndPriority()

      MyBase.Fill()
    End Sub

    Protected Overrides Sub RemoveItem(index As Integer)
      MyBase.RemoveItem(index)

      ' Renumbering after every removal keeps priorities contiguous. For example, removing
      ' priority 2 from 1, 2, 3 leaves 1, 2.
      Call ReSetPriority()

      ' IsRecordsExist becomes True only when this removal left the list empty.
      If Me.Count = 0 Then
        IsRecordsExist = True
      Else
        IsRecordsExist = False
      End If

    End Sub

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Sort By customer ID(MasterId and  SubCustomerId) and Priority
    ''' </summary>
    Protected Sub SortByCustomerIDAndPriority()
      ' Key order matters: contacts are grouped by master ID, then by sub ID, and priority orders
      ' them within each customer.
      Me.SortProperties.Add("MasterCustomerId", Enumerations.SortDirection.Ascending)
      Me.SortProperties.Add("SubCustomerId", Enumerations.SortDirection.Ascending)
      Me.SortProperties.Add("Priority", Enumerations.SortDirection.Ascending)


    End Sub

    ''' <summary>
    ''' ReSet Priority Order
    ''' </summary>
    Private Sub ReSetPriority()

      ' Sorting by the old priority first means renumbering keeps the existing relative order
      ' rather than the list position.
      Sort("Priority", System.ComponentModel.ListSortDirection.Ascending)
      For intIndex As Integer = 0 To Me.Count - 1

        ' Priorities are 1-based and follow the sorted position.
        Me(intIndex).Priority = intIndex + 1

      Next

    End Sub

#End Region

  End Class

End Namespace
