' Exposes one fund raising proposal household member as a read-only, serializable business object
' whose values are read through the base class's Getter by field name. The constructors only pass
' the container, data row, schema or serialization data on to the base class. ContainerType ties
' the object to its list type. PropertyDescriptors supplies the bindable properties in a fixed
' column order.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

''' <summary>
''' Fund Raising Proposal Household Member View
''' </summary>
<Serializable, Description("Fund Raising Proposal Household Member View")> _
Public Class FundRaisingProposalHouseholdMemberView
   Inherits CALNENIX.API.Core.BusinessObject
   Implements CALNENIX.API.FundRaisingInfo.IFundRaisingProposalHouseholdMemberView

#Region " Factory "

#Region " Constructors "

   Public Sub New()

      MyBase.New()

   End Sub

   ''' <summary>
   ''' Creates a member attached to a collection with no data row, by passing Nothing as the row to
   ''' the base constructor.
   ''' </summary>
   Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)

      MyBase.New(Container, Nothing)

   End Sub

   Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)

      MyBase.New(Container, Row)

   End Sub

   Public Sub New(Schema As CALNENIX.API.Core.ISchema)

      MyBase.New(Schema)

   End Sub

   ''' <summary>
   ''' Serialization constructor; the Serializable attribute needs it so that deserialized instances
   ''' are rebuilt from the stored info through the base class.
   ''' </summary>
   Public Sub New(info As SerializationInfo, context As StreamingContext)

      MyBase.New(info, context)

   End Sub

#End Region '" Constructors "

#Region " Overridable Methods "

   ''' <summary>
   ''' Names the collection type meant to hold these members, so the base class can tie each one to
   ''' the matching list.
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType As Type
      Get
         Return GetType(FundRaisingProposalHouseholdMemberViewList)
      End Get
   End Property

#End Region '" Overridable Methods "

#End Region '" Factory "

#Region " Properties "

   ''' <summary>
   ''' DirectCast only unboxes a value whose runtime type is exactly Long, so a field holding Int32
   ''' or DBNull throws InvalidCastException rather than converting.
   ''' </summary>
   Public Overridable ReadOnly Property CustomerHouseholdMemberId As Long Implements IFundRaisingProposalHouseholdMemberView.CustomerHouseholdMemberId
   Get
       Return DirectCast(Getter("CustomerHouseholdMemberId"), Long)
   End Get
   End Property

   Public Overridable ReadOnly Property CustomerHouseholdId As String Implements IFundRaisingProposalHouseholdMemberView.CustomerHouseholdId
   Get
       Return DirectCast(Getter("CustomerHouseholdId"), String)
   End Get
   End Property

   Public Overridable ReadOnly Property LastFirstName As String Implements IFundRaisingProposalHouseholdMemberView.LastFirstName
   Get
       Return DirectCast(Getter("LastFirstName"), String)
   End Get
   End Property

   Public Overridable ReadOnly Property OrganizationId As String Implements IFundRaisingProposalHouseholdMemberView.OrganizationId
   Get
       Return DirectCast(Getter("OrganizationId"), String)
   End Get
   End Property

   Public Overridable ReadOnly Property OrganizationUnitId As String Implements IFundRaisingProposalHouseholdMemberView.OrganizationUnitId
   Get
       Return DirectCast(Getter("OrganizationUnitId"), String)
   End Get
   End Property

   Public Overridable ReadOnly Property MasterCustomerId As String Implements IFundRaisingProposalHouseholdMemberView.MasterCustomerId
   Get
       Return DirectCast(Getter("MasterCustomerId"), String)
   End Get
   End Property

   Public Overridable ReadOnly Property SubCustomerId As Int32 Implements IFundRaisingProposalHouseholdMemberView.SubCustomerId
   Get
       Return DirectCast(Getter("SubCustomerId"), Int32)
   End Get
   End Property

   Public Overridable ReadOnly Property Description As String Implements IFundRaisingProposalHouseholdMemberView.Description
   Get
       Return DirectCast(Getter("Description"), String)
   End Get
   End Property

   ''' <summary>
   ''' Date is a value type, so a DBNull value for this field fails the DirectCast instead of
   ''' returning an empty date.
   ''' </summary>
   Public Overridable ReadOnly Property SubmissionDate As Date Implements IFundRaisingProposalHouseholdMemberView.SubmissionDate
   Get
       Return DirectCast(Getter("SubmissionDate"), Date)
   End Get
   End Property

   ''' <summary>
   ''' Returns the status as an ICode object, while ProposalStatusCodeString reads the same field as
   ''' a String.
   ''' </summary>
   Public Overridable ReadOnly Property ProposalStatusCode As CALNENIX.API.Core.ICode Implements IFundRaisingProposalHouseholdMemberView.ProposalStatusCode
   Get
       Return DirectCast(Getter("ProposalStatusCode"), CALNENIX.API.Core.ICode)
   End Get
   End Property

   ''' <summary>
   ''' Not part of the interface and not overridable; passing True to Getter gives this field as a
   ''' String, which DirectCast requires.
   ''' </summary>
   Public ReadOnly Property ProposalStatusCodeString As String
   Get
       Return DirectCast(Getter("ProposalStatusCode", True), String)
   End Get
   End Property

   Public Overridable ReadOnly Property RequestedAmount As Decimal Implements IFundRaisingProposalHouseholdMemberView.RequestedAmount
   Get
       Return DirectCast(Getter("RequestedAmount"), Decimal)
   End Get
   End Property

   Public Overridable ReadOnly Property ProposalId As String Implements IFundRaisingProposalHouseholdMemberView.ProposalId
   Get
       Return DirectCast(Getter("ProposalId"), String)
   End Get
   End Property

#End Region '" Properties "

#Region " Shared "

   Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Filter that keeps only properties marked Bindable(True).
      Dim s As Attribute() = {New BindableAttribute(True)}
      ' Reads properties from the API type that the application maps to the interface, not from
      ' this class directly.
      Dim cols = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IFundRaisingProposalHouseholdMemberView)), s)
      ' Orders the descriptors by the interface's twelve field names, so bound columns appear in
      ' this sequence; ProposalStatusCodeString is not listed.
      Return cols.Sort(New String() {"CustomerHouseholdMemberId", "CustomerHouseholdId", "LastFirstName", "OrganizationId", "OrganizationUnitId", "MasterCustomerId", "SubCustomerId", "Description", "SubmissionDate", "ProposalStatusCode", "RequestedAmount", "ProposalId"})

   End Function

#End Region '" Shared "

End Class

End Namespace
