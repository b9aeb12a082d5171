' Exposes one row of an award nominee nomination view as a typed business object. Each property
' reads its value by column name through the inherited Getter and converts it with a Visual Basic
' conversion function. The few writable properties send changes back through the inherited Setter
' under the same name. Status can be changed either as an ICode object or as a string; the string
' path resolves through the list of the current code, so a status code must already be present
' first. The shared PropertyDescriptors function gives data-binding consumers a fixed property
' order for the view.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AwardInfo

   ''' <summary>
   ''' Serializable works together with the streaming constructor below, which hands deserialization
   ''' to BusinessObject. The Description attribute supplies display text for the type.
   ''' </summary>
   <Serializable(), System.ComponentModel.Description("Award Nominee Nomination View")>
   Public Class AwardNomineeNominationView : Inherits BusinessObject : Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView

      ''' <summary>
      ''' Default constructor that leaves all initialization to BusinessObject and attaches no
      ''' container or row here.
      ''' </summary>
      Public Sub New()
         MyBase.New()
      End Sub

      ''' <summary>
      ''' Attaches the object to a collection without a backing DataRow by passing Nothing for the
      ''' row; use the next overload when a row already exists.
      ''' </summary>
      Public Sub New(ByVal Container As IBusinessObjectCollection)
         MyBase.New(Container, Nothing)
      End Sub

      Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
         MyBase.New(Container, Row)
      End Sub

      ''' <summary>
      ''' Builds the object from a schema instead of a container or row, and leaves all handling of
      ''' it to BusinessObject.
      ''' </summary>
      Public Sub New(ByVal Schema As ISchema)
         MyBase.New(Schema)
      End Sub

      ''' <summary>
      ''' Deserialization constructor that passes the SerializationInfo and context straight to the
      ''' base, so any state kept by BusinessObject is restored there.
      ''' </summary>
      Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
      End Sub

      Public Overrides ReadOnly Property ContainerType As Type
         Get
            ' Reports AwardNomineeNominationViewList as the collection type for objects of this
            ' class.
            Return GetType(AwardNomineeNominationViewList)
         End Get
      End Property

      ''' <summary>
      ''' One of the few writable columns. Reads and writes use the same string key, so a rename
      ''' must change both strings and the matching entry in PropertyDescriptors.
      ''' </summary>
      Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.OrganizationId
         Get
            Return CStr(Getter("OrganizationId"))
         End Get
         Set(ByVal Value As String)
            Setter("OrganizationId", Value)
         End Set
      End Property

      Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.OrganizationUnitId
         Get
            Return CStr(Getter("OrganizationUnitId"))
         End Get
         Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
         End Set
      End Property

      ''' <summary>
      ''' Identifiers are read-only here. CLng turns a Nothing result into 0, while a value that
      ''' cannot be converted raises InvalidCastException on read.
      ''' </summary>
      Public Overridable ReadOnly Property AwardId() As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.AwardId
         Get
            Return CLng(Getter("AwardId"))
         End Get
      End Property

      Public Overridable ReadOnly Property AwardNomineeId() As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.AwardNomineeId
         Get
            Return CLng(Getter("AwardNomineeId"))
         End Get
      End Property

      ''' <summary>
      ''' CBool maps Nothing to False, so a missing flag reads the same as a false one.
      ''' </summary>
      Public Overridable ReadOnly Property NomineeCreatedOnlineFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeCreatedOnlineFlag
         Get
            Return CBool(Getter("NomineeCreatedOnlineFlag"))
         End Get
      End Property

      Public Overridable ReadOnly Property AwardNomineeNominationId() As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.AwardNomineeNominationId
         Get
            Return CLng(Getter("AwardNomineeNominationId"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeMasterCustomerId() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeMasterCustomerId
         Get
            Return CStr(Getter("NomineeMasterCustomerId"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeSubCustomerId() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeSubCustomerId
         Get
            Return CStr(Getter("NomineeSubCustomerId"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeLabelName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeLabelName
         Get
            Return CStr(Getter("NomineeLabelName"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeFirstName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeFirstName
         Get
            Return CStr(Getter("NomineeFirstName"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeMiddleName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeMiddleName
         Get
            Return CStr(Getter("NomineeMiddleName"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeLastName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeLastName
         Get
            Return CStr(Getter("NomineeLastName"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeLastFirstName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeLastFirstName
         Get
            Return CStr(Getter("NomineeLastFirstName"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeRecordType() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeRecordType
         Get
            Return CStr(Getter("NomineeRecordType"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorMasterCustomerId() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorMasterCustomerId
         Get
            Return CStr(Getter("FirstNominatorMasterCustomerId"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorSubCustomerId() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorSubCustomerId
         Get
            Return CStr(Getter("FirstNominatorSubCustomerId"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorLabelName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorLabelName
         Get
            Return CStr(Getter("FirstNominatorLabelName"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorFirstName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorFirstName
         Get
            Return CStr(Getter("FirstNominatorFirstName"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorMiddleName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorMiddleName
         Get
            Return CStr(Getter("FirstNominatorMiddleName"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorLastName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorLastName
         Get
            Return CStr(Getter("FirstNominatorLastName"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorLastFirstName() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorLastFirstName
         Get
            Return CStr(Getter("FirstNominatorLastFirstName"))
         End Get
      End Property

      Public Overridable ReadOnly Property FirstNominatorRecordType() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominatorRecordType
         Get
            Return CStr(Getter("FirstNominatorRecordType"))
         End Get
      End Property

      ''' <summary>
      ''' CDate maps Nothing to the default Date value, which callers cannot tell apart from a real
      ''' date with that value.
      ''' </summary>
      Public Overridable ReadOnly Property NominationDate() As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NominationDate
         Get
            Return CDate(Getter("NominationDate"))
         End Get
      End Property

      Public Overridable ReadOnly Property NomineeStatusDescription() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeStatusDescription
         Get
            Return CStr(Getter("NomineeStatusDescription"))
         End Get
      End Property

      ''' <summary>
      ''' Typed status code; the stored object is cast to ICode, and a stored value of another type
      ''' raises InvalidCastException on read. Writes go through Setter, as they also do for the
      ''' string form below.
      ''' </summary>
      Public Overridable Property NomineeStatusCode() As ICode Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeStatusCode
         Get
            Return CType(Getter("NomineeStatusCode"), ICode)
         End Get
         Set(ByVal Value As ICode)
            Setter("NomineeStatusCode", Value)
         End Set
      End Property

      ''' <summary>
      ''' String view of the same status column. Unlike its neighbours it is not Overridable, and
      ''' its name is left out of the order list in PropertyDescriptors.
      ''' </summary>
      Public Property NomineeStatusCodeString() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeStatusCodeString
         Get
            ' Reads the same column as NomineeStatusCode but passes True as a second Getter
            ' argument, so the value comes from another Getter overload before CStr converts it.
            Return CStr(Getter("NomineeStatusCode", True))
         End Get
         Set(ByVal Value As String)
            ' Looks the string up in the list that belongs to the current code object, converts
            ' the match with ToCodeObject, then assigns it through the NomineeStatusCode property
            ' so the write still reaches Setter. If NomineeStatusCode is Nothing, this line throws
            ' NullReferenceException, so set a code object before setting by string.
            Me.NomineeStatusCode = Me.NomineeStatusCode.List(Value).ToCodeObject()
         End Set
      End Property

      Public Overridable Property NomineeStatusDate() As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.NomineeStatusDate
         Get
            Return CDate(Getter("NomineeStatusDate"))
         End Get
         Set(ByVal Value As Date)
            Setter("NomineeStatusDate", Value)
         End Set
      End Property

      ''' <summary>
      ''' Returns the related nominee object stored under the Nominee key, cast to IAwardNominee; it
      ''' is read-only and absent from the descriptor order list.
      ''' </summary>
      Public Overridable ReadOnly Property Nominee() As CALNENIX.API.AwardInfo.IAwardNominee Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.Nominee
         Get
            Return CType(Getter("Nominee"), CALNENIX.API.AwardInfo.IAwardNominee)
         End Get
      End Property

      Public Overridable Property FirstNominationFlag() As Boolean Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.FirstNominationFlag
         Get
            Return CBool(Getter("FirstNominationFlag"))
         End Get
         Set(ByVal Value As Boolean)
            Setter("FirstNominationFlag", Value)
         End Set
      End Property

      ''' <summary>
      ''' AverageScore and MedianScore convert with CDec and keep fractional parts, unlike
      ''' TotalScore.
      ''' </summary>
      Public Overridable ReadOnly Property AverageScore() As Decimal Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.AverageScore
         Get
            Return CDec(Getter("AverageScore"))
         End Get
      End Property

      Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.AddedBy
         Get
            Return CStr(Getter("AddedBy"))
         End Get
      End Property

      Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.AddedOn
         Get
            Return CDate(Getter("AddedOn"))
         End Get
      End Property

      Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.ChangedBy
         Get
            Return CStr(Getter("ChangedBy"))
         End Get
      End Property

      Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.ChangedOn
         Get
            Return CDate(Getter("ChangedOn"))
         End Get
      End Property

      Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.ConcurrencyId
         Get
            Return CLng(Getter("ConcurrencyId"))
         End Get
      End Property

      ''' <summary>
      ''' CLng rounds a fractional value to the nearest whole number with banker's rounding, so a
      ''' stored 2.5 reads as 2 and 3.5 reads as 4.
      ''' </summary>
      Public Overridable ReadOnly Property TotalScore() As Long Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.TotalScore
         Get
            Return CLng(Getter("TotalScore"))
         End Get
      End Property

      Public Overridable ReadOnly Property MedianScore() As Decimal Implements CALNENIX.API.AwardInfo.IAwardNomineeNominationView.MedianScore
         Get
            Return CDec(Getter("MedianScore"))
         End Get
      End Property

      ''' <summary>
      ''' Shared, so it uses no instance state. It asks the application type cache for the
      ''' properties of the API type mapped to IAwardNomineeNominationView, passing a Bindable(True)
      ''' attribute, and returns them sorted.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
         ' Display order for 35 property names. PropertyDescriptorCollection.Sort puts the named
         ' properties first in this order; any others returned, such as Nominee or
         ' NomineeStatusCodeString, come after them. A new property needs its name added here to
         ' control its position.
         Dim order As String() = {
                "OrganizationId",
                "OrganizationUnitId",
                "AwardId",
                "AwardNomineeId",
                "NomineeCreatedOnlineFlag",
                "AwardNomineeNominationId",
                "NomineeMasterCustomerId",
                "NomineeSubCustomerId",
                "NomineeLabelName",
                "NomineeFirstName",
                "NomineeMiddleName",
                "NomineeLastName",
                "NomineeLastFirstName",
                "NomineeRecordType",
                "FirstNominatorMasterCustomerId",
                "FirstNominatorSubCustomerId",
                "FirstNominatorLabelName",
                "FirstNominatorFirstName",
                "FirstNominatorMiddleName",
                "FirstNominatorLastName",
                "FirstNominatorLastFirstName",
                "FirstNominatorRecordType",
                "NominationDate",
                "NomineeStatusDescription",
                "NomineeStatusCode",
                "NomineeStatusDate",
                "FirstNominationFlag",
                "AverageScore",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId",
                "TotalScore",
                "MedianScore"
                }

         ' Attribute array handed to the type cache together with the resolved type.
         Dim attributes() As Attribute = {
                New System.ComponentModel.BindableAttribute(True)
                }

         ' Resolves the API type from the interface rather than using this class directly, so
         ' whatever type GetAPITypeForInterface returns supplies the descriptors. Sort returns a
         ' new ordered collection and leaves the one from GetProperties unchanged.
         Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardNomineeNominationView)), attributes).Sort(order)
      End Function

   End Class

End Namespace
