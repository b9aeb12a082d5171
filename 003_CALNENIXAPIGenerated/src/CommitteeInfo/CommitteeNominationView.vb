' Wraps one committee nomination list record as a business object whose typed properties read and
' write named columns through the inherited Getter and Setter. Each getter converts the stored
' value with CLng, CInt, CStr, CDate or CType, and each setter passes the value straight to Setter
' under the same column name. The constructors only forward to the base class, so an instance can
' be tied to a collection with or without a DataRow, built from a schema, or rebuilt by
' deserialization. ContainerType names CommitteeNominationViewList as the owning list type, and
' PropertyDescriptors gives data binding a fixed column order.
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Core

Namespace CommitteeInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor further down, which hands the
''' stored state back to the base class.
''' </summary>
<Serializable()>
<System.ComponentModel.Description("Committee Nomination List View")>
Public Class CommitteeNominationView
   Inherits BusinessObject
   Implements ICommitteeNominationView

   'You may add additional code to this class

#Region " Construction "

   ''' <summary>
   ''' Does nothing itself; Visual Basic calls the base class's parameterless constructor
   ''' implicitly, so any setup comes from BusinessObject.
   ''' </summary>
   Sub New()

   End Sub

   Public Sub New(ByVal Container As IBusinessObjectCollection)

      ' Nothing is cast to DataRow so the call binds to the base (container, row) overload; a bare
      ' Nothing could match more than one base overload.
      MyBase.New(Container, CType(Nothing, System.Data.DataRow))

   End Sub

   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

      ' The row is passed through unchanged, so Getter and Setter work on whatever row the
      ' collection supplies.
      MyBase.New(Container, Row)

   End Sub

   Public Sub New(ByVal Schema As ISchema)

      ' Builds the object from a schema alone, with no container.
      MyBase.New(Schema)

   End Sub

   Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      ' Used during deserialization; all stored state is restored by the base class.
      MyBase.New(info, context)

   End Sub

#End Region

#Region " CALNENIX "

   ''' <summary>
   ''' Overrides the base member so it reports CommitteeNominationViewList as the collection type
   ''' for this item, which keeps item and list types paired.
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
         Return GetType(CommitteeNominationViewList)
      End Get
   End Property


#End Region

#Region "Properties"

   Public Overridable Property CommitteeNominationId() As Int64 Implements ICommitteeNominationView.CommitteeNominationId
      Get
         ' CLng widens whatever Getter returns to a 64-bit value, so the identifier never goes
         ' through a 32-bit Integer.
         Return CLng(Getter("CommitteeNominationId"))
      End Get
      Set(ByVal Value As Int64)
         Setter("CommitteeNominationId", Value)
      End Set
   End Property

   Public Overridable Property CommitteeMasterCustomer() As String Implements ICommitteeNominationView.CommitteeMasterCustomer
      Get
         ' CStr leaves Nothing as Nothing, so a missing value comes back as Nothing and not as an
         ' empty string.
         Return CStr(Getter("CommitteeMasterCustomer"))
      End Get
      Set(ByVal Value As String)
         Setter("CommitteeMasterCustomer", Value)
      End Set
   End Property

   Public Overridable Property CommitteeSubCustomer() As Integer Implements ICommitteeNominationView.CommitteeSubCustomer
      Get
         ' If Getter returns Nothing, CInt yields 0, so a missing sub customer cannot be told
         ' apart from a stored 0 here.
         Return CInt(Getter("CommitteeSubCustomer"))
      End Get
      Set(ByVal Value As Integer)
         Setter("CommitteeSubCustomer", Value)
      End Set
   End Property

   Public Overridable Property MemberMasterCustomer() As String Implements ICommitteeNominationView.MemberMasterCustomer
      Get
         Return CStr(Getter("MemberMasterCustomer"))
      End Get
      Set(ByVal Value As String)
         Setter("MemberMasterCustomer", Value)
      End Set
   End Property

   Public Overridable Property MemberSubCustomer() As Integer Implements ICommitteeNominationView.MemberSubCustomer
      Get
         Return CInt(Getter("MemberSubCustomer"))
      End Get
      Set(ByVal Value As Integer)
         Setter("MemberSubCustomer", Value)
      End Set
   End Property

   ''' <summary>
   ''' CType only casts; a stored value that does not implement ICode raises InvalidCastException,
   ''' while Nothing passes through as Nothing.
   ''' </summary>
   Public Overridable Property PositionCode() As CALNENIX.API.Core.ICode Implements ICommitteeNominationView.PositionCode
      Get
         Return CType(Getter("PositionCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
         Setter("PositionCode", Value)
      End Set
   End Property
   ''' <summary>
   ''' Gives a string view of the same PositionCode column; this property is not in the
   ''' PropertyDescriptors name list.
   ''' </summary>
   Public Property PositionCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationView.PositionCodeString
      Get
         ' Reads the PositionCode column again with the extra True argument to Getter, and CStr
         ' turns the result into text.
         Return CStr(Getter("PositionCode", True))
      End Get
      Set(value As String)
         ' Finds the text in the current code's List and converts the match back to a code object,
         ' then assigns it through PositionCode so the write still goes through Setter. The
         ' current PositionCode must already be set, since its List supplies the lookup.
         Me.PositionCode = Me.PositionCode.List(value).ToCodeObject()
      End Set
   End Property

   Public Overridable Property TermBeginDate() As Date Implements ICommitteeNominationView.TermBeginDate
      Get
         ' CDate turns the stored value into a Date; if Getter returns Nothing, the result is
         ' Date.MinValue rather than an error.
         Return CDate(Getter("TermBeginDate"))
      End Get
      Set(ByVal Value As Date)
         Setter("TermBeginDate", Value)
      End Set
   End Property

   Public Overridable Property TermEndDate() As Date Implements ICommitteeNominationView.TermEndDate
      Get
         Return CDate(Getter("TermEndDate"))
      End Get
      Set(ByVal Value As Date)
         Setter("TermEndDate", Value)
      End Set
   End Property

   Public Overridable Property SuggestedByMasterCustomer() As String Implements ICommitteeNominationView.SuggestedByMasterCustomer
      Get
         Return CStr(Getter("SuggestedByMasterCustomer"))
      End Get
      Set(ByVal Value As String)
         Setter("SuggestedByMasterCustomer", Value)
      End Set
   End Property

   Public Overridable Property SuggestedBySubCustomer() As Integer Implements ICommitteeNominationView.SuggestedBySubCustomer
      Get
         Return CInt(Getter("SuggestedBySubCustomer"))
      End Get
      Set(ByVal Value As Integer)
         Setter("SuggestedBySubCustomer", Value)
      End Set
   End Property

   Public Overridable Property SuggestedDate() As Date Implements ICommitteeNominationView.SuggestedDate
      Get
         Return CDate(Getter("SuggestedDate"))
      End Get
      Set(ByVal Value As Date)
         Setter("SuggestedDate", Value)
      End Set
   End Property

   Public Overridable Property NominatedByMasterCustomer() As String Implements ICommitteeNominationView.NominatedByMasterCustomer
      Get
         Return CStr(Getter("NominatedByMasterCustomer"))
      End Get
      Set(ByVal Value As String)
         Setter("NominatedByMasterCustomer", Value)
      End Set
   End Property

   Public Overridable Property NominatedBySubCustomer() As Integer Implements ICommitteeNominationView.NominatedBySubCustomer
      Get
         Return CInt(Getter("NominatedBySubCustomer"))
      End Get
      Set(ByVal Value As Integer)
         Setter("NominatedBySubCustomer", Value)
      End Set
   End Property

   Public Overridable Property RepresentingMasterCustomer() As String Implements ICommitteeNominationView.RepresentingMasterCustomer
      Get
         Return CStr(Getter("RepresentingMasterCustomer"))
      End Get
      Set(ByVal Value As String)
         Setter("RepresentingMasterCustomer", Value)
      End Set
   End Property

   Public Overridable Property RepresentingSubCustomer() As Integer Implements ICommitteeNominationView.RepresentingSubCustomer
      Get
         Return CInt(Getter("RepresentingSubCustomer"))
      End Get
      Set(ByVal Value As Integer)
         Setter("RepresentingSubCustomer", Value)
      End Set
   End Property

   Public Overridable Property NominatedDate() As Date Implements ICommitteeNominationView.NominatedDate
      Get
         Return CDate(Getter("NominatedDate"))
      End Get
      Set(ByVal Value As Date)
         Setter("NominatedDate", Value)
      End Set
   End Property

   Public Overridable Property AppointedDate() As Date Implements ICommitteeNominationView.AppointedDate
      Get
         Return CDate(Getter("AppointedDate"))
      End Get
      Set(ByVal Value As Date)
         Setter("AppointedDate", Value)
      End Set
   End Property
   ''' <summary>
   ''' Comments is read and written as free text, with no lookup or conversion beyond CStr.
   ''' </summary>
   Public Overridable Property Comments() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationView.Comments
      Get
         Return CStr(Getter("Comments"))
      End Get
      Set(value As String)
         Setter("Comments", value)
      End Set
   End Property

   Public Overridable Property PositionSubCode() As CALNENIX.API.Core.ICode Implements ICommitteeNominationView.PositionSubCode
      Get
         ' Same pattern as PositionCode: a plain cast to ICode, with no lookup on read.
         Return CType(Getter("PositionSubCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
         Setter("PositionSubCode", Value)
      End Set
   End Property
   Public Property PositionSubCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationView.PositionSubCodeString
      Get
         ' Reads the PositionSubCode column with Getter's True flag, the same way
         ' PositionCodeString reads PositionCode.
         Return CStr(Getter("PositionSubCode", True))
      End Get
      Set(value As String)
         ' The lookup uses the List of the current PositionSubCode, so that property must already
         ' hold a code before text can be assigned.
         Me.PositionSubCode = Me.PositionSubCode.List(value).ToCodeObject()
      End Set
   End Property

   Public Overridable Property NominationCode() As CALNENIX.API.Core.ICode Implements ICommitteeNominationView.NominationCode
      Get
         Return CType(Getter("NominationCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
         Setter("NominationCode", Value)
      End Set
   End Property
   Public Property NominationCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeNominationView.NominationCodeString
      Get
         ' Reads the NominationCode column with Getter's True flag and returns it as text.
         Return CStr(Getter("NominationCode", True))
      End Get
      Set(value As String)
         ' Resolves the text against the current NominationCode's List and stores the result
         ' through NominationCode, which in turn calls Setter.
         Me.NominationCode = Me.NominationCode.List(value).ToCodeObject()
      End Set
   End Property

   ''' <summary>
   ''' Read-only with no setter, so the object never writes FilterDate; its value can only come from
   ''' the stored data.
   ''' </summary>
   Public Overridable ReadOnly Property FilterDate() As Date Implements ICommitteeNominationView.FilterDate
      Get
         Return CDate(Getter("FilterDate"))
      End Get
   End Property

   ''' <summary>
   ''' From here to MemberSearchName every property is read-only and simply returns the named column
   ''' as text through CStr.
   ''' </summary>
   Public Overridable ReadOnly Property CommitteeLastFirstName() As String Implements ICommitteeNominationView.CommitteeLastFirstName
      Get
         Return CStr(Getter("CommitteeLastFirstName"))
      End Get
   End Property

   Public Overridable ReadOnly Property CommitteeLabelName() As String Implements ICommitteeNominationView.CommitteeLabelName
      Get
         Return CStr(Getter("CommitteeLabelName"))
      End Get
   End Property

   Public Overridable ReadOnly Property MemberLastFirstName() As String Implements ICommitteeNominationView.MemberLastFirstName
      Get
         Return CStr(Getter("MemberLastFirstName"))
      End Get
   End Property

   Public Overridable ReadOnly Property MemberLabelName() As String Implements ICommitteeNominationView.MemberLabelName
      Get
         Return CStr(Getter("MemberLabelName"))
      End Get
   End Property

   Public Overridable ReadOnly Property SuggestedByLastFirstName() As String Implements ICommitteeNominationView.SuggestedByLastFirstName
      Get
         Return CStr(Getter("SuggestedByLastFirstName"))
      End Get
   End Property

   Public Overridable ReadOnly Property SuggestedByLabelName() As String Implements ICommitteeNominationView.SuggestedByLabelName
      Get
         Return CStr(Getter("SuggestedByLabelName"))
      End Get
   End Property

   Public Overridable ReadOnly Property NominatedByLastFirstName() As String Implements ICommitteeNominationView.NominatedByLastFirstName
      Get
         Return CStr(Getter("NominatedByLastFirstName"))
      End Get
   End Property

   Public Overridable ReadOnly Property NominatedByLabelName() As String Implements ICommitteeNominationView.NominatedByLabelName
      Get
         Return CStr(Getter("NominatedByLabelName"))
      End Get
   End Property

   Public Overridable ReadOnly Property RepresentingLastFirstName() As String Implements ICommitteeNominationView.RepresentingLastFirstName
      Get
         Return CStr(Getter("RepresentingLastFirstName"))
      End Get
   End Property

   Public Overridable ReadOnly Property RepresentingLabelName() As String Implements ICommitteeNominationView.RepresentingLabelName
      Get
         Return CStr(Getter("RepresentingLabelName"))
      End Get
   End Property

   ''' <summary>
   ''' Returns stored description text directly; it is not derived from NominationCode inside this
   ''' class.
   ''' </summary>
   Public Overridable ReadOnly Property NominationCodeDescription() As String Implements ICommitteeNominationView.NominationCodeDescription
      Get
         Return CStr(Getter("NominationCodeDescription"))
      End Get
   End Property

   Public Overridable ReadOnly Property PositionCodeDescription() As String Implements ICommitteeNominationView.PositionCodeDescription
      Get
         Return CStr(Getter("PositionCodeDescription"))
      End Get
   End Property

   ''' <summary>
   ''' Field1, Field2 and Field3 are read the same way as the name columns, converted with CStr and
   ''' never written here.
   ''' </summary>
   Public Overridable ReadOnly Property Field1() As String Implements ICommitteeNominationView.Field1
      Get
         Return CStr(Getter("Field1"))
      End Get
   End Property

   Public Overridable ReadOnly Property Field2() As String Implements ICommitteeNominationView.Field2
      Get
         Return CStr(Getter("Field2"))
      End Get
   End Property

   Public Overridable ReadOnly Property Field3() As String Implements ICommitteeNominationView.Field3
      Get
         Return CStr(Getter("Field3"))
      End Get
   End Property

   ''' <summary>
   ''' The last read-only column, and also the last name in the PropertyDescriptors order below.
   ''' </summary>
   Public Overridable ReadOnly Property MemberSearchName() As String Implements ICommitteeNominationView.MemberSearchName
      Get
         Return CStr(Getter("MemberSearchName"))
      End Get
   End Property
#End Region

#Region "Property Descriptors"

   ''' <summary>
   ''' Builds the property descriptor collection that data binding uses for this item, in a fixed
   ''' column order.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Sets the display order for 37 properties. PropertyDescriptorCollection.Sort places these
      ' names first in this order and then sorts any remaining descriptors alphabetically. For
      ' example, a bindable PositionCodeString, which is not named here, would come after
      ' MemberSearchName.
      Dim Properties() As String = New String() {"CommitteeNominationId", "CommitteeMasterCustomer", "CommitteeSubCustomer", "MemberMasterCustomer", "MemberSubCustomer", "PositionCode", "TermBeginDate", "TermEndDate", "SuggestedByMasterCustomer", "SuggestedBySubCustomer", "SuggestedDate", "NominatedByMasterCustomer", "NominatedBySubCustomer", "RepresentingMasterCustomer", "RepresentingSubCustomer", "NominatedDate", "AppointedDate", "Comments", "PositionSubCode", "NominationCode", "FilterDate", "CommitteeLastFirstName", "CommitteeLabelName", "MemberLastFirstName", "MemberLabelName", "SuggestedByLastFirstName", "SuggestedByLabelName", "NominatedByLastFirstName", "NominatedByLabelName", "RepresentingLastFirstName", "RepresentingLabelName", "NominationCodeDescription", "PositionCodeDescription", "Field1", "Field2", "Field3", "MemberSearchName"}

      ' A single BindableAttribute(True) is passed as the attribute set for the property lookup.
      Dim Attributes() As Attribute = New System.Attribute() {New System.ComponentModel.BindableAttribute(True)}

      ' Properties are fetched for the type that App.GetAPITypeForInterface returns for
      ' ICommitteeNominationView, not for GetType(CommitteeNominationView), and the result is then
      ' sorted by the name list above.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICommitteeNominationView)), Attributes).Sort(Properties)

   End Function

#End Region

End Class

End Namespace
