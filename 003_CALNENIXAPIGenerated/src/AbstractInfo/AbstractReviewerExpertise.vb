' Holds one reviewer's expertise record as a business object; no field is declared here, and each
' property reads or writes a named value through the inherited Getter and Setter. Each of the
' three code-valued properties holds an ICode and has a String companion. That companion reads the
' same key with Getter's second argument set to True, and it writes by looking the text up in the
' list of the code currently held. ContainerType links the record to its list type. The shared
' PropertyDescriptors function builds the bindable property set in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization

Namespace AbstractInfo

  <Serializable(), System.ComponentModel.Description("Abstract Reviewer Expertise")>
  Public Class AbstractReviewerExpertise
    Inherits BusinessObject
    Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise


#Region " Constructors "

    ''' <summary>
    ''' Leaves all setup to the base class's parameterless constructor, with no container, row or
    ''' schema passed.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row to the same base constructor that the next overload calls with a
    ''' real row.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Hands serialized state to the base class; the runtime's serialization formatters look for a
    ''' constructor with exactly this signature when they rebuild an object.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    ''' Names the collection class that holds these records, so it must stay in step with that list
    ''' type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(AbstractReviewerExpertiseList)
      End Get
    End Property

#Region " Properties "

    ''' <summary>
    ''' Each property is a thin pass-through keyed by a string, and that key is also the field name.
    ''' Renaming a property without its key, or the reverse, breaks the link. The same keys reappear
    ''' in PropertyDescriptors.
    ''' </summary>
    Public Overridable Property AbstractReviewerExpertiseId As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.AbstractReviewerExpertiseId
      Get
        Return Getter("AbstractReviewerExpertiseId")
      End Get
      Set(Value As Long)
        Setter("AbstractReviewerExpertiseId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.OrganizationId
      Get
        Return Getter("OrganizationId")
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.OrganizationUnitId
      Get
        Return Getter("OrganizationUnitId")
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId As Integer Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    <System.ComponentModel.Description("Expertise Code")>
    Public Overridable Overloads Property ExpertiseCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ExpertiseCode
      Get
        Return Getter("ExpertiseCode")
      End Get
      Set(Value As ICode)
        Setter("ExpertiseCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Gives a String view of the ExpertiseCode field. The getter calls Getter with True and
    ''' returns the result as text. The setter looks the text up in the List of the code now held
    ''' and stores the code object that the entry yields, so ExpertiseCode must already be set
    ''' before a string is assigned.
    ''' </summary>
    Public Overloads Property ExpertiseCodeString As String
      Get
        Return Getter("ExpertiseCode", True)
      End Get
      Set(value As String)
        Me.ExpertiseCode = Me.ExpertiseCode.List.Item(value).ToCodeObject
      End Set
    End Property

    <System.ComponentModel.Description("Expertise Subcode")>
    Public Overridable Overloads Property ExpertiseSubcode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ExpertiseSubcode
      Get
        Return Getter("ExpertiseSubcode")
      End Get
      Set(Value As ICode)
        Setter("ExpertiseSubcode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern as ExpertiseCodeString for the subcode; a subcode must already be
    ''' present before text can be assigned.
    ''' </summary>
    Public Overloads Property ExpertiseSubcodeString As String
      Get
        Return Getter("ExpertiseSubcode", True)
      End Get
      Set(value As String)
        Me.ExpertiseSubcode = Me.ExpertiseSubcode.List.Item(value).ToCodeObject
      End Set
    End Property

    <System.ComponentModel.Description("Expertise Level Code")>
    Public Overridable Overloads Property ExpertiseLevelCode As CALNENIX.API.Core.ICode Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ExpertiseLevelCode
      Get
        Return Getter("ExpertiseLevelCode")
      End Get
      Set(Value As ICode)
        Setter("ExpertiseLevelCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Follows the same pattern for the level code; the current level code supplies the List that
    ''' the text is looked up in.
    ''' </summary>
    Public Overloads Property ExpertiseLevelCodeString As String
      Get
        Return Getter("ExpertiseLevelCode", True)
      End Get
      Set(value As String)
        Me.ExpertiseLevelCode = Me.ExpertiseLevelCode.List.Item(value).ToCodeObject
      End Set
    End Property

    Public Overridable Property Comments As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.Comments
      Get
        Return Getter("Comments")
      End Get
      Set(Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ActiveFlag
      Get
        Return Getter("ActiveFlag")
      End Get
      Set(Value As Boolean)
        Setter("ActiveFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit values from AddedOn through ConcurrencyId have no setter in this class, so they
    ''' change only through whatever the base class holds under those keys.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' CustomerInfo is read through Getter like the others, but it is left out of the name list in
    ''' PropertyDescriptors.
    ''' </summary>
    Public Overridable ReadOnly Property CustomerInfo As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise.CustomerInfo
      Get
        Return Getter("CustomerInfo")
      End Get
    End Property

#End Region

    ''' <summary>
    ''' Takes the properties of the API type mapped to the interface, keeps only those marked
    ''' Bindable(True), and returns them sorted into the order set by propertyNames.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim attributes() As System.Attribute
      Dim properties As System.ComponentModel.PropertyDescriptorCollection
      ' The bound 14 declares 15 slots, indices 0 through 14, one for each name assigned below;
      ' adding a name means raising this bound too.
      Dim propertyNames(14) As String
      ' This array has a single slot, index 0, which holds the one filter attribute assigned
      ' further down.
      attributes = New System.Attribute(0) {}
      propertyNames(0) = "AbstractReviewerExpertiseId"
      propertyNames(1) = "OrganizationId"
      propertyNames(2) = "OrganizationUnitId"
      propertyNames(3) = "MasterCustomerId"
      propertyNames(4) = "SubCustomerId"
      propertyNames(5) = "ExpertiseCode"
      propertyNames(6) = "ExpertiseSubcode"
      propertyNames(7) = "ExpertiseLevelCode"
      propertyNames(8) = "Comments"
      propertyNames(9) = "ActiveFlag"
      propertyNames(10) = "AddedOn"
      propertyNames(11) = "AddedBy"
      propertyNames(12) = "ChangedOn"
      propertyNames(13) = "ChangedBy"
      propertyNames(14) = "ConcurrencyId"
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      properties = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise)), attributes)
      ' Sort places the named descriptors first, in array order, and any descriptor not named
      ' follows in the collection's default order.
      Return properties.Sort(propertyNames)
    End Function


  End Class

End Namespace
