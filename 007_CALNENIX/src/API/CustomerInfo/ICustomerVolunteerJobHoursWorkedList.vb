' A typed collection of job-hours records with an Item indexer, a Fill keyed by a Long, and
' element-typed Add, AddNew, CreateNew and Remove.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerJobHoursWorkedList classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerJobHoursWorkedList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item by name, so indexing through this interface returns the
    ''' typed record without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked
    ''' <summary>
    ''' Fill takes the same Long type as each record's VolCustomerJobHoursId.
    ''' </summary>
    Overloads Sub Fill(ByVal VolCustomerJobHoursId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked) As Integer
    Overloads Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked
    Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerVolunteerJobHoursWorked)
  End Interface
End Namespace
