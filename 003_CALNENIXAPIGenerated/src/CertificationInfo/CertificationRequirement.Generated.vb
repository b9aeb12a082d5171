Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CertificationInfo

Namespace CertificationInfo

    ''' <summary>
    ''' The requirement for a certification to be awarded.  For example, it must be completed and issued by another appropriate certificate.
    ''' </summary>
    <Serializable(), System.ComponentModel.Description("Certification Requirement")>
    Public Class CertificationRequirement
        Inherits BusinessObject
        Implements ICertificationRequirement

#Region " Codebase- DO NOT EDIT THIS REGION!!! "

    Public Sub New()
      MyBase.New()
    End Sub
    
		Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
		
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(CertificationRequirements)
      End Get
    End Property

#End Region

    Public Overridable Overloads Property OrganizationId() As String Implements ICertificationRequirement.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Overloads Property OrganizationUnitId() As String Implements ICertificationRequirement.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Overloads Property CertificationCode() As ICode Implements ICertificationRequirement.CertificationCode
      Get
        Return CType(Getter("CertificationCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("CertificationCode", Value)
      End Set
    End Property
    Public Overloads Property CertificationCodeString() As String Implements ICertificationRequirement.CertificationCodeString
      Get
        Return CType(Getter("CertificationCode", True), String)
      End Get
      Set(ByVal Value As String)
        Me.CertificationCode = CertificationCode.List(Value).ToCodeObject()
      End Set
    End Property
    Public Overridable Overloads Property NthWithinOption() As Integer Implements ICertificationRequirement.NthWithinOption
      Get
        Return CType(Getter("NthWithinOption"), Integer)
      End Get
      Set(ByVal Value As Integer)
        Setter("NthWithinOption", Value)
      End Set
    End Property

    Public Overridable Overloads Property Description() As String Implements ICertificationRequirement.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    Public Overridable Overloads Property SortOrder() As Long Implements ICertificationRequirement.SortOrder
      Get
        Return CType(Getter("SortOrder"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("SortOrder", Value)
      End Set
    End Property

    Public Overridable Overloads ReadOnly Property AddedBy() As String Implements ICertificationRequirement.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable Overloads ReadOnly Property AddedOn() As Date Implements ICertificationRequirement.AddedOn
      Get
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedBy() As String Implements ICertificationRequirement.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable Overloads ReadOnly Property ChangedOn() As Date Implements ICertificationRequirement.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    Public Overridable Overloads ReadOnly Property ConcurrencyId() As Long Implements ICertificationRequirement.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Overloads Property LongDescription() As String Implements ICertificationRequirement.LongDescription
      Get
        Return CType(Getter("LongDescription"), String)
      End Get
      Set(ByVal Value As String)
        Setter("LongDescription", Value)
      End Set
    End Property

    Public Overridable Overloads ReadOnly Property CustomerRequirements() As ICertificationCustomerRequirements Implements ICertificationRequirement.CustomerRequirements
      Get
        Return CType(Getter("CustomerRequirements"), ICertificationCustomerRequirements)
      End Get
    End Property


    Public Overridable Overloads ReadOnly Property Prerequisites() As ICertificationPrerequisites Implements ICertificationRequirement.Prerequisites
      Get
        Return CType(Getter("Prerequisites"), ICertificationPrerequisites)
      End Get
    End Property


    Public Overridable Overloads ReadOnly Property Details() As ICertificationRequirementDetails Implements ICertificationRequirement.Details
      Get
        Return CType(Getter("Details"), ICertificationRequirementDetails)
      End Get
    End Property


    Public Overridable Overloads Property ValidFromDate() As Date Implements ICertificationRequirement.ValidFromDate
      Get
        Return CType(Getter("ValidFromDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("ValidFromDate", Value)
      End Set
    End Property

    Public Overridable Overloads Property ValidToDate() As Date Implements ICertificationRequirement.ValidToDate
      Get
        Return CType(Getter("ValidToDate"), Date)
      End Get
      Set(ByVal Value As Date)
        Setter("ValidToDate", Value)
      End Set
    End Property

    Public Overridable Overloads Property RequirementId() As String  Implements ICertificationRequirement.RequirementId
      Get
        Return CType(Getter("RequirementId"), String)
      End Get
      Set(value As String)
        Setter("RequirementId", value)
      End Set
    End Property


    ''' <summary>
    ''' This method, when implemented, can contain business logic to allow the user of this object to change the sort order effectively and safely.
    ''' </summary>
    Public Overridable Overloads Sub MoveSortOrderUp(Optional ByVal ChangeSortNumber As Integer = -1)
      Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' This method, when implemented, can contain business logic to allow the user of this object to change the sort order effectively and safely.
    ''' </summary>
    Public Overridable Overloads Sub MoveSortOrderDown(Optional ByVal ChangeSortNumber As Integer = -1)
      Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim columns() As String = New String() { _
        "OrganizationId", "OrganizationUnitId", "CertificationCode", "NthWithinOption", _
        "Description", "SortOrder", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
        "ConcurrencyId", "LongDescription", "ValidFromDate", "ValidToDate", "RequirementId"}

      Dim attributes() As System.Attribute
      ReDim attributes(0)
      attributes(0) = New System.ComponentModel.BindableAttribute(True)

      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICertificationRequirement)), attributes).Sort(columns)

    End Function

  End Class
End Namespace
