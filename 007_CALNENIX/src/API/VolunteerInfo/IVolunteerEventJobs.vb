' Typed collection contract for the jobs of a volunteer event.
Namespace API.VolunteerInfo
  ''' <summary>
  ''' The members that the VolunteerEventJobs classes implement.
  ''' </summary>
  Public Interface IVolunteerEventJobs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' No typed default Item is declared, so only Add, AddNew, CreateNew and Remove are typed to
    ''' IVolunteerEventJob.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.VolunteerInfo.IVolunteerEventJob) As Integer
    Overloads Function AddNew() As CALNENIX.API.VolunteerInfo.IVolunteerEventJob
    Function CreateNew() As CALNENIX.API.VolunteerInfo.IVolunteerEventJob
    Overloads Sub Remove(item As CALNENIX.API.VolunteerInfo.IVolunteerEventJob)
  End Interface
End Namespace
