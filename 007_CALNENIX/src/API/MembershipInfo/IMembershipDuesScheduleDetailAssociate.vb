' Declares one associate-class entry of a dues schedule detail on top of the core business-object
' contract. Every member is a read-write property. The entry holds its keys, an associate limit
' and the settings for an associated order line.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesScheduleDetailAssociate classes implement.
  ''' </summary>
  Public Interface IMembershipDuesScheduleDetailAssociate
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ScheduleId() As String
    Property BasisFrom() As Decimal
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Typed code form of the associate class. AssociateClassCodeString below gives the same slot
    ''' as plain text, and CACRateStructure is paired the same way.
    ''' </summary>
    Property AssociateClassCode() As CALNENIX.API.Core.ICode
    Property AssociatesAllowed() As Integer
    Property CreateCACOrderLineFlag() As Boolean
    Property CACParentProduct() As String
    Property CACProductCode() As String
    Property CACRateStructure() As CALNENIX.API.Core.ICode
    Property AssociateClassCodeString() As String
    Property CACRateStructureString() As String
  End Interface
End Namespace
