' Exposes one committee-structure detail record as typed properties, each reading or writing a
' named field through the inherited Getter and Setter, so the values live in BusinessObject
' storage rather than in fields of this class. Code-valued fields come in pairs: an ICode
' property, and a String companion that reads the same field through Getter(name, True) and writes
' by looking the text up in the current code's List. Two values, SourcePositionList and
' CurrentCommitteeMemberCountForPosition, are instead plain Friend fields that sit outside that
' storage. The shared PropertyDescriptors function returns the bindable properties of the
' interface's API type in a fixed column order, and ContainerType ties each record to the
' CommitteeStructureDetails collection.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace CommitteeInfo

  ''' <summary>
  ''' Serializable works together with the constructor taking SerializationInfo and
  ''' StreamingContext, which passes both unchanged to BusinessObject so that the base class
  ''' rebuilds the state.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("Committee  Structure Detail")> _
  Public Class CommitteeStructureDetail 

    Inherits BusinessObject 
    Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail

#Region " Constructors "

    ''' <summary>
    ''' Every constructor only forwards to a BusinessObject constructor and adds no state of its
    ''' own.
    ''' </summary>
    Public Sub New()
       MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

      ' Passes Nothing as the row, so this calls the same base constructor as the overload below
      ' but without a DataRow.
      MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Builds the record from a schema alone, with no container collection.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization entry point matching the Serializable attribute; removing it would leave the
    ''' ISerializable pattern without its constructor.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub

#End Region

#Region " Get Container "

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Reports CommitteeStructureDetails, the collection type whose New casts BaseCreateNew's
        ' result to ICommitteeStructureDetail, as the container for this record.
        Return GetType(CommitteeStructureDetails)
      End Get
    End Property

#End Region

#Region " Properties "
 
#Region " CommitteeMasterCustomer "

    Public Overridable Property CommitteeMasterCustomer() As System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.CommitteeMasterCustomer
      Get
        ' Under Option Strict On, CType converts the Object from Getter; Nothing stays Nothing,
        ' and a value of another type throws InvalidCastException.
        Return CType(Getter("CommitteeMasterCustomer"),System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("CommitteeMasterCustomer", Value)
      End Set
    End Property

#End Region

#Region " CommitteeSubCustomer "

    Public Overridable Property CommitteeSubCustomer() As System.Int32 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.CommitteeSubCustomer
      Get
        ' If Getter returns Nothing, CType on an Object yields 0 rather than failing, so an unset
        ' sub-customer reads as 0.
        Return CType(Getter("CommitteeSubCustomer"),System.Int32)
      End Get
      Set(ByVal Value As System.Int32)
        Setter("CommitteeSubCustomer", Value)
      End Set
    End Property

#End Region

#Region " BeginDate "

    Public Overridable Property BeginDate() As System.DateTime Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.BeginDate
      Get
        ' A Nothing from Getter converts to the default DateTime value, which cannot be told apart
        ' from a stored default date.
        Return CType(Getter("BeginDate"),System.DateTime)
      End Get
      Set(ByVal Value As System.DateTime)
        Setter("BeginDate", Value)
      End Set
    End Property

#End Region

#Region " PositionCode "

    ''' <summary>
    ''' The ICode form of the field; PositionCodeString below reads and writes the same
    ''' "PositionCode" field as text.
    ''' </summary>
    Public Overridable Property PositionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.PositionCode
      Get
        Return CType(Getter("PositionCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("PositionCode", Value)
      End Set
    End Property

    Public Property PositionCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.PositionCodeString
      Get
        ' Uses the Getter overload with True on the same field name and casts the result to
        ' String, so both properties share one stored value.
        Return CType(Getter("PositionCode",True),System.String)
      End Get
      Set(ByVal Value As String)
        ' Looks Value up in the List of the current PositionCode and stores the ToCodeObject
        ' result through the ICode setter. PositionCode must therefore already be non-Nothing, or
        ' the call fails with NullReferenceException.
        Me.PositionCode = Me.PositionCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " RepresentingMasterCustomer "

    Public Overridable Property RepresentingMasterCustomer() As System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.RepresentingMasterCustomer
      Get
        Return CType(Getter("RepresentingMasterCustomer"),System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("RepresentingMasterCustomer", Value)
      End Set
    End Property

#End Region

#Region " RepresentingSubCustomer "

    Public Overridable Property RepresentingSubCustomer() As System.Int32 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.RepresentingSubCustomer
      Get
        Return CType(Getter("RepresentingSubCustomer"),System.Int32)
      End Get
      Set(ByVal Value As System.Int32)
        Setter("RepresentingSubCustomer", Value)
      End Set
    End Property

#End Region

#Region " NumberOfMembers "

    ''' <summary>
    ''' Stored as Int64, unlike the Int32 sub-customer fields, so counts above Int32.MaxValue still
    ''' convert without overflow.
    ''' </summary>
    Public Overridable Property NumberOfMembers() As System.Int64 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.NumberOfMembers
      Get
        Return CType(Getter("NumberOfMembers"),System.Int64)
      End Get
      Set(ByVal Value As System.Int64)
        Setter("NumberOfMembers", Value)
      End Set
    End Property

#End Region

#Region " TermCode "

    Public Overridable Property TermCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.TermCode
      Get
        Return CType(Getter("TermCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("TermCode", Value)
      End Set
    End Property

    Public Property TermCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.TermCodeString
      Get
        Return CType(Getter("TermCode",True),System.String)
      End Get
      Set(ByVal Value As String)
        ' Same lookup as PositionCodeString: it needs a non-Nothing TermCode, because its List
        ' resolves the text.
        Me.TermCode = Me.TermCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " VotingStatusCode "

    Public Overridable Property VotingStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.VotingStatusCode
      Get
        Return CType(Getter("VotingStatusCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("VotingStatusCode", Value)
      End Set
    End Property

    Public Property VotingStatusCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.VotingStatusCodeString
      Get
        Return CType(Getter("VotingStatusCode",True),System.String)
      End Get
      Set(ByVal Value As String)
        ' Same lookup pattern, here needing a non-Nothing VotingStatusCode.
        Me.VotingStatusCode = Me.VotingStatusCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " SourceCommitteeMasterCustomer "

    Public Overridable Property SourceCommitteeMasterCustomer() As System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourceCommitteeMasterCustomer
      Get
        Return CType(Getter("SourceCommitteeMasterCustomer"),System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("SourceCommitteeMasterCustomer", Value)
      End Set
    End Property

#End Region

#Region " SourceCommitteeSubCustomer "

    Public Overridable Property SourceCommitteeSubCustomer() As System.Int32 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourceCommitteeSubCustomer
      Get
        Return CType(Getter("SourceCommitteeSubCustomer"),System.Int32)
      End Get
      Set(ByVal Value As System.Int32)
        Setter("SourceCommitteeSubCustomer", Value)
      End Set
    End Property

#End Region

#Region " Comments "

    Public Overridable Property Comments() As System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.Comments
      Get
        Return CType(Getter("Comments"),System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("Comments", Value)
      End Set
    End Property

#End Region

#Region " AddedBy "

    ''' <summary>
    ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter in this class, so
    ''' callers cannot assign them through it.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.AddedBy
      Get
        Return CType(Getter("AddedBy"),System.String)
      End Get
    End Property

#End Region

#Region " AddedOn "

    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.AddedOn
      Get
        Return CType(Getter("AddedOn"),System.DateTime)
      End Get
    End Property

#End Region

#Region " ChangedBy "

    Public Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.ChangedBy
      Get
        Return CType(Getter("ChangedBy"),System.String)
      End Get
    End Property

#End Region

#Region " ChangedOn "

    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.ChangedOn
      Get
        Return CType(Getter("ChangedOn"),System.DateTime)
      End Get
    End Property

#End Region

#Region " ConcurrencyId "

    ''' <summary>
    ''' Read-only, so the concurrency value cannot be changed through this object.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"),System.Int64)
      End Get
    End Property

#End Region

#Region " SourceCommitteeCustomer "

    ''' <summary>
    ''' Related-object properties read a named field and cast it to the interface type; a Nothing
    ''' result stays Nothing, and any other type throws InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property SourceCommitteeCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourceCommitteeCustomer
      Get
        Return CType(Getter("SourceCommitteeCustomer"),CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property


#End Region

#Region " CommitteeStructureMaster "

    Public Overridable ReadOnly Property CommitteeStructureMaster() As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.CommitteeStructureMaster
      Get
        Return CType(Getter("CommitteeStructureMaster"),CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster)
      End Get
    End Property


#End Region

#Region " RepresentingCustomer "

    Public Overridable ReadOnly Property RepresentingCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.RepresentingCustomer
      Get
        Return CType(Getter("RepresentingCustomer"),CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property


#End Region

#Region " CommitteeCustomer "

    Public Overridable ReadOnly Property CommitteeCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.CommitteeCustomer
      Get
        Return CType(Getter("CommitteeCustomer"),CALNENIX.API.CustomerInfo.ICustomer)
      End Get
    End Property


#End Region

        ''' <summary>
        ''' Kept in a plain Friend field rather than through Getter and Setter, so it reads Nothing
        ''' until code in the same assembly assigns it.
        ''' </summary>
        Friend _SourcePositionList As CALNENIX.API.Core.ICodeList
      Public Overridable ReadOnly Property SourcePositionList() As  CALNENIX.API.Core.ICodeList Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourcePositionList
         Get
            Return _SourcePositionList
         End Get
      End Property


        ''' <summary>
        ''' Also a plain Friend field; it reads 0 until assigned within the assembly, and it is not
        ''' among the names passed to Sort in PropertyDescriptors.
        ''' </summary>
        Friend _CurrentCommitteeMemberCountForPosition As Int32
      Public Overridable ReadOnly Property CurrentCommitteeMemberCountForPosition() As  Int32 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.CurrentCommitteeMemberCountForPosition
         Get
            Return _CurrentCommitteeMemberCountForPosition
         End Get
      End Property


#Region " SourcePositionCode "

    ''' <summary>
    ''' Same ICode and String pairing as PositionCode, stored under "SourcePositionCode".
    ''' </summary>
    Public Overridable Property SourcePositionCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourcePositionCode
      Get
        Return CType(Getter("SourcePositionCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("SourcePositionCode", Value)
      End Set
    End Property

    Public Property SourcePositionCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourcePositionCodeString
      Get
        Return CType(Getter("SourcePositionCode",True),System.String)
      End Get
      Set(ByVal Value As String)
        ' Requires a non-Nothing SourcePositionCode, because the lookup goes through that code's
        ' List.
        Me.SourcePositionCode = Me.SourcePositionCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " PositionSubCode "

    Public Overridable Property PositionSubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.PositionSubCode
      Get
        Return CType(Getter("PositionSubCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("PositionSubCode", Value)
      End Set
    End Property

    Public Property PositionSubCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.PositionSubCodeString
      Get
        Return CType(Getter("PositionSubCode",True),System.String)
      End Get
      Set(ByVal Value As String)
        ' Requires a non-Nothing PositionSubCode before assignment by text.
        Me.PositionSubCode = Me.PositionSubCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " SourcePositionSubCode "

    Public Overridable Property SourcePositionSubCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourcePositionSubCode
      Get
        Return CType(Getter("SourcePositionSubCode"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("SourcePositionSubCode", Value)
      End Set
    End Property

    Public Property SourcePositionSubCodeString() As String Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.SourcePositionSubCodeString
      Get
        Return CType(Getter("SourcePositionSubCode",True),System.String)
      End Get
      Set(ByVal Value As String)
        ' Requires a non-Nothing SourcePositionSubCode before assignment by text.
        Me.SourcePositionSubCode = Me.SourcePositionSubCode.List(Value).ToCodeObject
      End Set
    End Property

#End Region

#Region " CommitteeStructureDetailId "

    ''' <summary>
    ''' Unlike the audit fields, the detail id has a setter and is written through Setter like the
    ''' ordinary fields.
    ''' </summary>
    Public Overridable Property CommitteeStructureDetailId() As System.Int64 Implements CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail.CommitteeStructureDetailId
      Get
        Return CType(Getter("CommitteeStructureDetailId"),System.Int64)
      End Get
      Set(ByVal Value As System.Int64)
        Setter("CommitteeStructureDetailId", Value)
      End Set
    End Property

#End Region

#End Region




#Region " Property Descriptors "

    ''' <summary>
    ''' Returns the properties that carry BindableAttribute(True) on the API type mapped from
    ''' ICommitteeStructureDetail, then applies Sort with the column names below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' VB declares the upper bound, so Columns(20) holds 21 names, at indices 0 to 20. Adding a
      ' column means raising this bound as well, or the new assignment throws
      ' IndexOutOfRangeException.
      Dim Columns(20) As String
      Dim A(0) As Attribute
      ' The list names only the stored fields. The String companions and the related-object
      ' properties, such as SourceCommitteeCustomer, are not given a position here.
      Columns(0) = "CommitteeMasterCustomer"
      Columns(1) = "CommitteeSubCustomer"
      Columns(2) = "BeginDate"
      Columns(3) = "PositionCode"
      Columns(4) = "RepresentingMasterCustomer"
      Columns(5) = "RepresentingSubCustomer"
      Columns(6) = "NumberOfMembers"
      Columns(7) = "TermCode"
      Columns(8) = "VotingStatusCode"
      Columns(9) = "SourceCommitteeMasterCustomer"
      Columns(10) = "SourceCommitteeSubCustomer"
      Columns(11) = "Comments"
      Columns(12) = "AddedBy"
      Columns(13) = "AddedOn"
      Columns(14) = "ChangedBy"
      Columns(15) = "ChangedOn"
      Columns(16) = "ConcurrencyId"
      Columns(17) = "SourcePositionCode"
      Columns(18) = "PositionSubCode"
      Columns(19) = "SourcePositionSubCode"
      Columns(20) = "CommitteeStructureDetailId"
      ' The single entry in A is the attribute filter handed to GetProperties alongside the type.
      A(0) = New System.ComponentModel.BindableAttribute(True)
      ' Assigning to the function name sets its return value. The interface is first mapped to an
      ' API type by App.GetAPITypeForInterface, and App.TypeCache then supplies that type's
      ' properties.
      PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail)), A).Sort(Columns)

    End Function

#End Region

  End Class

End Namespace
