' Exposes one read-only row of an export view: six scalar fields and a set of child collections,
' each fetched from the inherited Getter by a string key and cast to its declared type. The
' constructors only forward to BusinessObject, so a blank, container-bound, row-backed,
' schema-based or deserialized instance is set up entirely by the base class. ContainerType links
' the object to BPAExportViewList. GetTypeDetails and GetCodeDetails throw on every call here.
' PropertyDescriptors gives binders a descriptor set whose first entries follow a fixed order.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces

Namespace MiscellaneousInfo
''' <summary>
''' Serializable works with the constructor that takes SerializationInfo; Description supplies the
''' display text that component-model tools read for the class.
''' </summary>
<Serializable()> _
<Description("BPA Export View")> _
  Public Class BPAExportView
    Inherits BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView

#Region "Construction"
    ''' <summary>
    ''' VB inserts an implicit call to the base parameterless constructor, so the base decides what
    ''' state a blank instance starts with.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Binds the new object to the collection that owns it, with no row supplied.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Passes the owning collection and its DataRow straight to the base; nothing is read from the
    ''' row here.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' The runtime calls this signature when it deserializes the object; removing it breaks
    ''' deserialization of a Serializable type that depends on base-held state.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region

#Region "BaseClass Info"
    ''' <summary>
    ''' The base class can query this to learn which collection type holds instances of this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(BPAExportViewList)
      End Get
    End Property
#End Region

#Region "Associative List Properties"
#End Region

#Region "Business Object properties"

#Region "Properties"
    ''' <summary>
    ''' Every property below follows one pattern: Getter is called with a key matching the property
    ''' name, then CType casts the result. Renaming a key without renaming the field it reads will
    ''' break the lookup.
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.OrganizationId
      Get
        ' CType(Nothing, String) yields Nothing, so a missing value comes back as Nothing rather
        ' than raising an error.
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property


    Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property


    Public Overridable ReadOnly Property Publication As String Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.Publication
      Get
        Return CType(Getter("Publication"), String)
      End Get
    End Property


    ''' <summary>
    ''' If Getter returns Nothing, CType produces the Date default, 1/1/0001 12:00 AM; a DBNull
    ''' value would raise InvalidCastException instead.
    ''' </summary>
    Public Overridable ReadOnly Property StatementDate As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.StatementDate
      Get
        Return CType(Getter("StatementDate"), Date)
      End Get
    End Property


    ''' <summary>
    ''' A Nothing result becomes 0, and a stored Integer such as 42 widens to the Long 42.
    ''' </summary>
    Public Overridable ReadOnly Property IssueSeq As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.IssueSeq
      Get
        Return CType(Getter("IssueSeq"), Long)
      End Get
    End Property


    Public Overridable ReadOnly Property IssueDate As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.IssueDate
      Get
        Return CType(Getter("IssueDate"), Date)
      End Get
    End Property


    ''' <summary>
    ''' The collection properties cast to interfaces; Nothing passes through unchanged, while an
    ''' object that does not implement the interface raises InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property BPAParagraph12s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph12S Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph12s
      Get
        Return CType(Getter("BPAParagraph12s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph12S)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph3As As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph3As
      Get
        Return CType(Getter("BPAParagraph3As"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph3As)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph3Bs As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Bs Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph3Bs
      Get
        Return CType(Getter("BPAParagraph3Bs"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Bs)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph3Cs As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Cs Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph3Cs
      Get
        Return CType(Getter("BPAParagraph3Cs"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph3Cs)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph4s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph4s
      Get
        Return CType(Getter("BPAParagraph4s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph4S)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph5s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph5s
      Get
        Return CType(Getter("BPAParagraph5s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph5S)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph6s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph6s
      Get
        Return CType(Getter("BPAParagraph6s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph6S)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph8s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph8S Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph8s
      Get
        Return CType(Getter("BPAParagraph8s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph8S)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph9s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph9S Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph9s
      Get
        Return CType(Getter("BPAParagraph9s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph9S)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph10s As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph10s
      Get
        Return CType(Getter("BPAParagraph10s"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s)
      End Get
    End Property


    ''' <summary>
    ''' Unlike its neighbours, this collection's type comes from the SubscriptionInfo namespace.
    ''' </summary>
    Public Overridable ReadOnly Property SubscriptionAuditViewList As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditViewList Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.SubscriptionAuditViewList
      Get
        Return CType(Getter("SubscriptionAuditViewList"), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditViewList)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph91ViewList As CALNENIX.API.MiscellaneousInfo.IBPAParagraph91ViewList Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph91ViewList
      Get
        Return CType(Getter("BPAParagraph91ViewList"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph91ViewList)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph92ViewList As CALNENIX.API.MiscellaneousInfo.IBPAParagraph92ViewList Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph92ViewList
      Get
        Return CType(Getter("BPAParagraph92ViewList"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph92ViewList)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph93ViewList As CALNENIX.API.MiscellaneousInfo.IBPAParagraph93ViewList Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph93ViewList
      Get
        Return CType(Getter("BPAParagraph93ViewList"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph93ViewList)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph94ViewList As CALNENIX.API.MiscellaneousInfo.IBPAParagraph94ViewList Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph94ViewList
      Get
        Return CType(Getter("BPAParagraph94ViewList"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph94ViewList)
      End Get
    End Property


    Public Overridable ReadOnly Property BPAParagraph3A1ViewList As CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1ViewList Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.BPAParagraph3A1ViewList
      Get
        Return CType(Getter("BPAParagraph3A1ViewList"), CALNENIX.API.MiscellaneousInfo.IBPAParagraph3A1ViewList)
      End Get
    End Property

#End Region

#End Region

#Region "Methods"

    ''' <summary>
    ''' The Type argument is ignored; this class throws NotImplementedException on every call, so a
    ''' caller needs a derived class that overrides the method.
    ''' </summary>
    Public Overridable Overloads Function GetTypeDetails(ByVal [Type] As String) As DataSet Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.GetTypeDetails
      Throw New NotImplementedException(" " & "GetTypeDetails" & " is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Like GetTypeDetails, this throws whatever the argument, and its message names the method so
    ''' the failing call can be told apart.
    ''' </summary>
    Public Overridable Overloads Function GetCodeDetails(ByVal [Type] As String) As DataSet Implements CALNENIX.API.MiscellaneousInfo.IBPAExportView.GetCodeDetails
      Throw New NotImplementedException(" " & "GetCodeDetails" & " is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region " Incite Framework "

    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' VB array bounds are upper indices, so (5) allocates six slots, 0 through 5, one for each
      ' scalar property.
      Dim propertyNames(5) As String
      ' A single slot holds the one attribute passed along with the type.
      Dim attributes(0) As Attribute
      propertyNames(0) = "OrganizationId"
      propertyNames(1) = "OrganizationUnitId"
      propertyNames(2) = "Publication"
      propertyNames(3) = "StatementDate"
      propertyNames(4) = "IssueSeq"
      propertyNames(5) = "IssueDate"
      ' Only Bindable(True) is supplied, so the set returned is whatever GetProperties yields for
      ' that attribute.
      attributes(0) = New BindableAttribute(True)
      ' The type is resolved from the interface rather than written as GetType(BPAExportView), so
      ' the descriptors describe the type App maps to IBPAExportView.
      Dim res As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAExportView)), attributes)
      ' PropertyDescriptorCollection.Sort returns a new collection: the six named properties come
      ' first in the listed order, and unnamed ones such as BPAParagraph4s follow in the default
      ' order, usually alphabetical.
      Return res.Sort(propertyNames)
    End Function

#End Region

  End Class
End Namespace
