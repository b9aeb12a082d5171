' Represents one customer volunteer-interest record as a business object whose property values are
' all read and written through the inherited Getter and Setter, keyed by field name. The two
' category fields each have two views: an ICode object and a string form. The string setter looks
' the text up in the current code's list and stores the resulting code object. The audit and
' concurrency fields have no setters. The shared PropertyDescriptors function describes the
' bindable properties of the API type registered for the interface, in a fixed field order.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace CustomerInfo

 <Serializable()> _
 <Description("Customer Volunteer Interest")> _
 Public Class CustomerVolunteerInterest
  Inherits BusinessObject
  Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest

  ''' <summary>
  ''' Names the collection type that holds instances of this object, here
  ''' CustomerVolunteerInterests.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType As Type
   Get
    Return GetType(CustomerVolunteerInterests)
   End Get
  End Property

#Region " Constructors "

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing for the row, so the object is tied to its container without a source row.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ''' <summary>
  ''' Deserialization constructor; the serialized state is handed straight to the base class.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " Overloaded functions which return a Core type "

#Region " Property MasterCustomerId "

  ''' <summary>
  ''' Getter for the MasterCustomerId internal property value.
  ''' </summary>
  Public Overridable Property MasterCustomerId As String
    Get
      ' If Getter returns Nothing, CType to String yields Nothing rather than an empty string.
      Return CType(Me.Getter("MasterCustomerId"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("MasterCustomerId", Value)
    End Set
  End Property

#End Region

#Region " Property SubCustomerId "

  ''' <summary>
  ''' Getter for the SubCustomerId internal property value.
  ''' </summary>
  Public Overridable Property SubCustomerId As Int32
    Get
      ' A Nothing value converts to 0 here, so an unset id reads as 0.
      Return CType(Me.Getter("SubCustomerId"), Int32)
    End Get
    Set(ByVal Value As Int32)
      Me.Setter("SubCustomerId", Value)
    End Set
  End Property

#End Region

#Region " Property InterestCategoryCode "

  ''' <summary>
  ''' Getter for the InterestCategoryCode internal code object.
  ''' </summary>
    Public Overridable Property InterestCategoryCode As ICode
    Get
      Return CType(Me.Getter("InterestCategoryCode"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Me.Setter("InterestCategoryCode", Value)
    End Set
  End Property

  ''' <summary>
  ''' String representation of InterestCategoryCode
  ''' </summary>
  Public Property InterestCategoryCodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest.InterestCategoryCodeString
    Get
      ' Reads the same stored field as InterestCategoryCode, but passes True to Getter and casts
      ' the result to String.
      Return CType(Me.Getter("InterestCategoryCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Requires InterestCategoryCode to already hold a code object, because its List is used to
      ' resolve Value. The match is then stored through the ICode setter, so both views stay in
      ' step.
      Me.InterestCategoryCode = Me.InterestCategoryCode.List(Value).ToCodeObject
    End Set
  End Property

#End Region

#Region " Property InterestCategorySubcode "

    ''' <summary>
    ''' Getter for the InterestCategorySubcode internal Code object.
    ''' </summary>
    Public Overridable Property InterestCategorySubcode As ICode
    Get
      Return CType(Me.Getter("InterestCategorySubcode"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Me.Setter("InterestCategorySubcode", Value)
    End Set
  End Property

  ''' <summary>
  '''  String representation of InterestCategorySubcode
  ''' </summary>
  Public Property InterestCategorySubcodeString As String Implements CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest.InterestCategorySubcodeString
    Get
      Return CType(Me.Getter("InterestCategorySubcode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Same lookup as InterestCategoryCodeString, but against the subcode's list, so
      ' InterestCategorySubcode must not be Nothing.
      Me.InterestCategorySubcode = Me.InterestCategorySubcode.List(Value).ToCodeObject
    End Set
  End Property

#End Region

#Region " Property Comments "

  ''' <summary>
  ''' Getter for the Comments internal property value.
  ''' </summary>
  Public Overridable Property Comments As String
    Get
      Return CType(Me.Getter("Comments"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("Comments", Value)
    End Set
  End Property

#End Region

#Region " Property AddedBy "

  ''' <summary>
  ''' Getter for the AddedBy internal property value.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String
    Get
      ' Read-only: these audit values can only come from data the base class already holds.
      Return CType(Me.Getter("AddedBy"), String)
    End Get
  End Property

#End Region

#Region " Property AddedOn "

  ''' <summary>
  ''' Getter for the AddedOn internal property value.
  ''' </summary>
  Public Overridable ReadOnly Property AddedOn As DateTime
    Get
      ' A Nothing value converts to DateTime.MinValue, so an unset date reads as 1/1/0001.
      Return CType(Me.Getter("AddedOn"), DateTime)
    End Get
  End Property

#End Region

#Region " Property ChangedBy "

  ''' <summary>
  ''' Getter for the ChangedBy internal property value.
  ''' </summary>
  Public Overridable ReadOnly Property ChangedBy As String
    Get
      Return CType(Me.Getter("ChangedBy"), String)
    End Get
  End Property

#End Region

#Region " Property ChangedOn "

  ''' <summary>
  ''' Getter for the ChangedOn internal property value.
  ''' </summary>
  Public Overridable ReadOnly Property ChangedOn As DateTime
    Get
      Return CType(Me.Getter("ChangedOn"), DateTime)
    End Get
  End Property

#End Region

#Region " Property ConcurrencyId "

  ''' <summary>
  ''' Getter for the ConcurrencyId internal property value.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId As Long
    Get
      ' Read-only Long; a Nothing value reads as 0.
      Return CType(Me.Getter("ConcurrencyId"), Long)
    End Get
  End Property

#End Region

#End Region

#Region " Property Descriptors "

  Public Overloads Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

   ' In Visual Basic, names(9) declares ten slots, 0 through 9, one for each listed field.
   Dim names(9) As String
   Dim atts(0) As System.Attribute
   names(0) = "MasterCustomerId"
   names(1) = "SubCustomerId"
   names(2) = "InterestCategoryCode"
   names(3) = "InterestCategorySubcode"
   names(4) = "Comments"
   names(5) = "AddedBy"
   names(6) = "AddedOn"
   names(7) = "ChangedBy"
   names(8) = "ChangedOn"
   names(9) = "ConcurrencyId"

   ' This is the attribute filter passed to GetProperties, so properties are selected by the
   ' Bindable(True) mark.
   atts(0) = New ComponentModel.BindableAttribute(True)
   ' Describes the API type mapped to the interface, not GetType(Me). Sort(names) puts these ten
   ' names first, in array order; any other descriptors follow in default alphabetical order.
   Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerVolunteerInterest)), atts).Sort(names)

  End Function

#End Region

 End Class

End Namespace
