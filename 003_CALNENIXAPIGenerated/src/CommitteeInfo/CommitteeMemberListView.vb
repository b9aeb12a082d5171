' Wraps one committee membership record as a bindable business object. Almost every property reads
' its value by name through the base class Getter, and Comments alone writes back through Setter.
' Each constructor hands its container, data row, schema or serialization data straight to the
' base class, so where the values come from is settled there. ContainerType names the matching
' collection type. PropertyDescriptors builds a fixed column order for data binding: it fetches
' the bindable properties of the API type mapped to the interface and sorts them into that order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.CommitteeInfo
Imports System.Collections.Generic
Imports System.Data
Imports CALNENIX
Imports System

Namespace CommitteeInfo
''' <summary>
''' Serializable works together with the serialization constructor further down, so instances can be
''' written out and restored. The Description text is the display name that component tooling shows
''' for the class.
''' </summary>
<System.Serializable(),System.ComponentModel.Description("Committee Member List View")> _
Public Class CommitteeMemberListView 
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView
	
	' *************************************************************************************************************************************************************************
	' Declare the class level variables for properties
	' *************************************************************************************************************************************************************************
	Friend _EndDateString As String = String.Empty


	' *************************************************************************************************************************************************************************
	'				CONSTRUCTORS
	' *************************************************************************************************************************************************************************
	Public Sub New()
		' Leaves all setup to the base class; the instance has no container or row until the base
		' class supplies one.
		MyBase.New()
	End Sub 
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection) 
       ' Ties the object to the collection that owns it, without a data row.
       MyBase.New(Container)
	End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
       ' Passes both the owning collection and the source DataRow to the base class; the base
       ' class decides how the row's columns reach Getter.
       MyBase.New(Container, Row)
	End Sub
Public Sub New(ByVal Schema As ISchema) 
		' Builds the object from a schema description instead of a container or row.
		MyBase.New(Schema)
  	End Sub
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' The runtime calls a constructor with this signature when it deserializes a type that
        ' implements ISerializable; without it, instances of this class could not be restored from
        ' serialized data.
        MyBase.New(info, context)
    End Sub

    ' *************************************************************************************************************************************************************************
    '				PUBLIC PROPERTIES
    ' *************************************************************************************************************************************************************************
    Public Overrides ReadOnly Property ContainerType() As System.Type
  		Get
     	' Names CommitteeMemberListViewList as the collection type that holds these objects.
     	Return GetType(CommitteeMemberListViewList)
  		End Get
	End Property

 	Public Overridable ReadOnly Property CommitteeCustomerId As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.CommitteeCustomerId
		Get
			' The key passed to Getter is a plain string that must match the property name
			' exactly, so renaming a property without changing its key breaks the lookup. CType on
			' a Nothing result gives Nothing for String.
			Return CType(Me.Getter("CommitteeCustomerId"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property CommitteeSubId As Integer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.CommitteeSubId
		Get
			' CType turns a Nothing from Getter into 0, and a boxed string such as "12" into 12. A
			' value that is not numeric makes the conversion throw InvalidCastException.
			Return CType(Me.Getter("CommitteeSubId"),Integer)
		End Get
	End Property
 	Public Overridable ReadOnly Property MemberMasterCustomerId As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.MemberMasterCustomerId
		Get
			Return CType(Me.Getter("MemberMasterCustomerId"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property MemberSubCustomerId As Integer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.MemberSubCustomerId
		Get
			Return CType(Me.Getter("MemberSubCustomerId"),Integer)
		End Get
	End Property
 	Public Overridable ReadOnly Property MemberName As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.MemberName
		Get
			Return CType(Me.Getter("MemberName"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property CommitteeName As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.CommitteeName
		Get
			Return CType(Me.Getter("CommitteeName"),String)
		End Get
	End Property
 	Public Overridable Property Comments As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.Comments
		Get
			Return CType(Me.Getter("Comments"),String)
		End Get
        Set(ByVal Value As String)
           ' This is the only property with a setter. It writes under the same "Comments" key that
           ' the getter reads, so a value that is set is read back by the getter.
           Setter("Comments", Value)
        End Set
    End Property
 	Public Overridable ReadOnly Property PrimaryEmailAddress As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.PrimaryEmailAddress
		Get
			Return CType(Me.Getter("PrimaryEmailAddress"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property FormattedAddress As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.FormattedAddress
		Get
			Return CType(Me.Getter("FormattedAddress"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property City As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.City
		Get
			Return CType(Me.Getter("City"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property State As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.State
		Get
			Return CType(Me.Getter("State"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property PostalCode As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.PostalCode
		Get
			Return CType(Me.Getter("PostalCode"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property PositionCode As ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.PositionCode
  		Get
   			' Returns the code as an ICode object instead of its text, so callers can read more
   			' than the raw value.
   			Return CType(Me.Getter("PositionCode"),ICode)
		End Get
	End Property
	 Public ReadOnly Property PositionCodeString As String
		Get
			' Reads the same PositionCode key with the extra True argument and casts the result to
			' String, which gives a text form alongside the ICode object. Unlike the interface
			' members, this property is not Overridable.
			Return CType(Me.Getter("PositionCode", True),String)
		End Get
	End Property
	Public Overridable ReadOnly Property BeginDate As Date Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.BeginDate
	  Get
	      ' For a Date, CType turns a Nothing into Date.MinValue (1/1/0001), not an error. Callers
	      ' testing for "no date" therefore see that value.
	      Return CType(Me.Getter("BeginDate"),Date)
        End Get
	End Property
	Public Overridable ReadOnly Property EndDate As Date Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.EndDate
	  Get
	      Return CType(Me.Getter("EndDate"),Date)
        End Get
	End Property
 	Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.OrganizationId
		Get
			Return CType(Me.Getter("OrganizationId"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.OrganizationUnitId
		Get
			Return CType(Me.Getter("OrganizationUnitId"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property LastFirstName As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.LastFirstName
		Get
			Return CType(Me.Getter("LastFirstName"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property PositionDesc As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.PositionDesc
		Get
			Return CType(Me.Getter("PositionDesc"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property ParticipationStatusDesc As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.ParticipationStatusDesc
		Get
			Return CType(Me.Getter("ParticipationStatusDesc"),String)
		End Get
	End Property
	''' <summary>
	''' Returns a whole customer object for the member instead of only the id values that
	''' MemberMasterCustomerId and MemberSubCustomerId give.
	''' </summary>
	Public Overridable ReadOnly Property MemberCustomerInfo As ICustomer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.MemberCustomerInfo
		  Get
			  Return CType(Me.Getter("MemberCustomerInfo"),ICustomer)
			End Get
	End Property
 	Public Overridable ReadOnly Property PositionSubCode As ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.PositionSubCode
  		Get
   			Return CType(Me.Getter("PositionSubCode"),ICode)
		End Get
	End Property
	 Public ReadOnly Property PositionSubCodeString As String
		Get
			' Works like PositionCodeString: the True argument on the same key yields a string
			' instead of an ICode.
			Return CType(Me.Getter("PositionSubCode", True),String)
		End Get
	End Property
	Public Overridable ReadOnly Property VotingStatusCode As ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.VotingStatusCode
  		Get
   			Return CType(Me.Getter("VotingStatusCode"),ICode)
		End Get
	End Property
	 Public ReadOnly Property VotingStatusCodeString As String
		Get
			Return CType(Me.Getter("VotingStatusCode", True),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property RepresentingMasterCustomer As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.RepresentingMasterCustomer
		Get
			Return CType(Me.Getter("RepresentingMasterCustomer"),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property RepresentingSubCustomer As Integer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.RepresentingSubCustomer
		Get
			Return CType(Me.Getter("RepresentingSubCustomer"),Integer)
		End Get
	End Property
	Public Overridable ReadOnly Property RepresentingCustomerInfo As ICustomer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.RepresentingCustomerInfo
		  Get
			  Return CType(Me.Getter("RepresentingCustomerInfo"),ICustomer)
			End Get
	End Property
	Public Overridable ReadOnly Property CommitteeMemberId As Long Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.CommitteeMemberId
	  Get
	      ' The cast is to Long, so a Nothing from Getter becomes 0.
	      Return CType(Me.Getter("CommitteeMemberId"),Long)
        End Get
	End Property
 	Public Overridable ReadOnly Property ParticipationStatusCode As ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.ParticipationStatusCode
  		Get
   			Return CType(Me.Getter("ParticipationStatusCode"),ICode)
		End Get
	End Property
	 Public ReadOnly Property ParticipationStatusCodeString As String
		Get
			Return CType(Me.Getter("ParticipationStatusCode", True),String)
		End Get
	End Property
 	Public Overridable ReadOnly Property CommitteeLastFirstName As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.CommitteeLastFirstName
		Get
			Return CType(Me.Getter("CommitteeLastFirstName"),String)
		End Get
	End Property
	Public Overridable ReadOnly Property CommitteeInfo As ICustomer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.CommitteeInfo
		  Get
			  Return CType(Me.Getter("CommitteeInfo"),ICustomer)
			End Get
	End Property
	Public Overridable ReadOnly Property EndDateString As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.EndDateString
  		Get
     		' Reads the backing field and not Getter, so it does not follow EndDate. It returns an
     		' empty string unless other code in the assembly has set _EndDateString.
     		Return _EndDateString
  		End Get
	End Property

 	Public Overridable ReadOnly Property VipCommitteePriority As Integer Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.VipCommitteePriority
		Get
			' A Nothing from Getter becomes 0 through the Integer conversion.
			Return CType(Me.Getter("VipCommitteePriority"),Integer)
		End Get
	End Property

	Public Overridable ReadOnly Property RepresentName As String Implements CALNENIX.API.CommitteeInfo.ICommitteeMemberListView.RepresentName
	  Get
	      Return CType(Me.Getter("RepresentName"),String)
        End Get
	End Property

    ''' <summary>
    ''' Shared and Overloads, so it is called on the type and not on an instance, and it hides any
    ''' same-named base member that has a different signature.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
       ' In VB the number is the upper bound, so Sorts(28) holds 29 slots, indexed 0 to 28, and
       ' Attributes(0) holds one. Adding a column means raising this bound and filling the new
       ' slot.
       Dim Sorts(28) As String
       Dim Attributes(0) As System.Attribute

       ' The order of these assignments sets the order of the columns that PropertyDescriptors
       ' returns. A slot left unassigned stays Nothing.
       Sorts(0) = "CommitteeCustomerId"
       Sorts(1) = "CommitteeSubId"
       Sorts(2) = "MemberMasterCustomerId"
       Sorts(3) = "MemberSubCustomerId"
       Sorts(4) = "MemberName"
       Sorts(5) = "CommitteeName"
       Sorts(6) = "Comments"
       Sorts(7) = "PrimaryEmailAddress"
       Sorts(8) = "FormattedAddress"
       Sorts(9) = "City"
       Sorts(10) = "State"
       Sorts(11) = "PostalCode"
       Sorts(12) = "PositionCode"
       Sorts(13) = "BeginDate"
       Sorts(14) = "EndDate"
       Sorts(15) = "OrganizationId"
       Sorts(16) = "OrganizationUnitId"
       Sorts(17) = "LastFirstName"
       Sorts(18) = "PositionDesc"
       Sorts(19) = "ParticipationStatusDesc"
       Sorts(20) = "PositionSubCode"
       Sorts(21) = "VotingStatusCode"
       Sorts(22) = "RepresentingMasterCustomer"
       Sorts(23) = "RepresentingSubCustomer"
       Sorts(24) = "CommitteeMemberId"
       Sorts(25) = "ParticipationStatusCode"
       Sorts(26) = "CommitteeLastFirstName"
       Sorts(27) = "VipCommitteePriority"
       Sorts(28) = "RepresentName"
  
       ' Passed as the filter when the properties are fetched, so only properties carrying
       ' BindableAttribute(True) are meant to be returned.
       Attributes(0) = New System.ComponentModel.BindableAttribute(True)
       ' The descriptors come from the API type that is registered for the interface, through
       ' GetAPITypeForInterface. That type may not be this class itself.
       Dim props As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeMemberListView)), Attributes)
       ' PropertyDescriptorCollection.Sort returns a new collection. The names in Sorts come
       ' first, in array order, and any remaining properties follow in the collection's default
       ' order, which is usually alphabetical.
       Return props.Sort(Sorts) 
    End Function

 
End Class
End Namespace
