' Declares the typed collection of dues schedule detail associate entries. Fill loads the
' collection by three keys. Add, AddNew, CreateNew and Remove take or return the entry interface
' in place of the base collection's members.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesScheduleDetailAssociates classes implement.
  ''' </summary>
  Public Interface IMembershipDuesScheduleDetailAssociates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Fill's arguments match the entry's ScheduleId, BasisFrom and AssociateClassCode members.
    ''' Here the class is passed as a String, while the entry exposes it as ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal ScheduleId As String, ByVal BasisFrom As Decimal, ByVal AssociateClassCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetailAssociate)
  End Interface
End Namespace
