' Represents one row of the APP_META_VIEW view as a business object. Every property reads and
' writes through the inherited Getter and Setter, keyed by strings that must match the property
' Name entries declared in ApplicationMetadatasView.InitializeSchema. Only Application, ViewName,
' Description and the two reporting flags have setters; the audit fields, ConcurrencyId and the
' three related lists are read-only here. If Getter returns Nothing, the CType calls yield False,
' 0 or the default Date for the value-typed properties. ContainerType ties each item to the
' ApplicationMetadatasView collection, and the shared PropertyDescriptors method supplies an
' ordered list of bindable properties that the collection finds by reflection.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Shared.StaticTools

Namespace ApplicationInfo
  <Serializable(), _
   System.ComponentModel.Description("Application Metadata View")> _
  Public Class ApplicationMetadataView
         Inherits BusinessObject
         Implements IApplicationMetadataView


#Region "Constructors"
    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is attached to Container but has no DataRow behind
    ''' it; use the (Container, Row) overload to wrap an existing row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)

      MyBase.New(Container, Nothing)

    End Sub

    Public Sub New( _
      ByVal Container As IBusinessObjectCollection, _
      ByVal Row As System.Data.DataRow)

      MyBase.New(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)

      MyBase.New(Schema)

    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute on the class; it only
    ''' forwards info and context to BusinessObject, so any field added to this class is not
    ''' restored here.
    ''' </summary>
    Public Sub New( _
     ByVal info As System.Runtime.Serialization.SerializationInfo, _
     ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub
#End Region

#Region "Overrides"
    Public Overrides ReadOnly Property ContainerType() As Type
      Get

        ' Names the collection class that holds these items; it must stay in step with
        ' ApplicationMetadatasView, whose InitializeClass declares IApplicationMetadataView as its
        ' item interface.
        Return GetType(ApplicationMetadatasView)

      End Get
    End Property

#End Region


    '-----------------------------------------------------------------------
    'Application
    '-----------------------------------------------------------------------
    Public Overridable Property [Application]() As String Implements IApplicationMetadataView.Application
      Get
        'Standard Getter
        Return CType(Getter("Application"), String)
      End Get
      Set(ByVal Value As String)
        'Standard Setter
        Setter("Application", Value)
      End Set
    End Property

    '-----------------------------------------------------------------------
    'ViewName
    '-----------------------------------------------------------------------
    Public Overridable Property [ViewName]() As String Implements IApplicationMetadataView.ViewName
      Get
        'Standard Getter
        Return CType(Getter("ViewName"), String)
      End Get
      Set(ByVal Value As String)
        'Standard Setter
        Setter("ViewName", Value)
      End Set
    End Property

    '-----------------------------------------------------------------------
    'Description
    '-----------------------------------------------------------------------
    Public Overridable Property [Description]() As String Implements IApplicationMetadataView.Description
      Get
        'Standard Getter
        Return CType(Getter("Description"), String)
      End Get
      Set(ByVal Value As String)
        'Standard Setter
        Setter("Description", Value)
      End Set
    End Property

    '-----------------------------------------------------------------------
    'ReportingFilter1Flag
    '-----------------------------------------------------------------------
    Public Overridable Property [ReportingFilter1Flag]() As Boolean Implements IApplicationMetadataView.ReportingFilter1Flag
      Get
        'Standard Getter
        Return CType(Getter("ReportingFilter1Flag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        'Standard Setter
        Setter("ReportingFilter1Flag", Value)
      End Set
    End Property

    '-----------------------------------------------------------------------
    'ReportingFilter2Flag
    '-----------------------------------------------------------------------
    Public Overridable Property [ReportingFilter2Flag]() As Boolean Implements IApplicationMetadataView.ReportingFilter2Flag
      Get
        'Standard Getter
        Return CType(Getter("ReportingFilter2Flag"), Boolean)
      End Get
      Set(ByVal Value As Boolean)
        'Standard Setter
        Setter("ReportingFilter2Flag", Value)
      End Set
    End Property

    '-----------------------------------------------------------------------
    'AddedBy
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [AddedBy]() As String Implements IApplicationMetadataView.AddedBy
      Get
        'Standard Getter
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'AddedOn
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [AddedOn]() As Date Implements IApplicationMetadataView.AddedOn
      Get
        'Standard Getter
        Return CType(Getter("AddedOn"), Date)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'ChangedBy
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [ChangedBy]() As String Implements IApplicationMetadataView.ChangedBy
      Get
        'Standard Getter
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'ChangedOn
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [ChangedOn]() As Date Implements IApplicationMetadataView.ChangedOn
      Get
        'Standard Getter
        Return CType(Getter("ChangedOn"), Date)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'ConcurrencyId
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements IApplicationMetadataView.ConcurrencyId
      Get
        'Standard Getter
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'Columns
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [Columns]() As IApplicationMetadataViewColumns Implements IApplicationMetadataView.Columns
      Get
        'Standard Getter
        Return CType(Getter("Columns"), IApplicationMetadataViewColumns)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'MetaQueryViewColumns
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [MetaQueryViewColumns]() As API.MetaDataInfo.IMetadataQueryViewColumns Implements IApplicationMetadataView.MetaQueryViewColumns
      Get
        'Standard Getter
        Return CType(Getter("MetaQueryViewColumns"), API.MetaDataInfo.IMetadataQueryViewColumns)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'PersonaSecutiryApplicaiton - PersonaSecutiryApplicaiton list property will be used to manage APP_META_VIEW table
    '-----------------------------------------------------------------------
    Public Overridable ReadOnly Property [PersonaSecutiryApplicaiton]() As API.PersonaSecurityInfo.IPersonaSecurityApplication Implements IApplicationMetadataView.PersonaSecutiryApplicaiton
      Get
        'Standard Getter
        Return CType(Getter("PersonaSecutiryApplicaiton"), API.PersonaSecurityInfo.IPersonaSecurityApplication)
      End Get
    End Property

    '-----------------------------------------------------------------------
    'SynchronizeWithDB - Not available in this layer; use the base layer method.
    '-----------------------------------------------------------------------
    Public Overridable Function SynchronizeWithDB() As Boolean Implements IApplicationMetadataView.SynchronizeWithDB

      ' Always throws NotImplementedException, including for callers going through
      ' IApplicationMetadataView, and the message sends them to the base layer method instead.
      Throw New NotImplementedException(" SynchronizeWithDB is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

    ''' <summary>
    ''' Returns the bindable property descriptors of the runtime type for IApplicationMetadataView,
    ''' in a fixed display order. ApplicationMetadatasView.PropertyDescriptors finds this Shared
    ''' method by name through reflection and invokes it with no arguments, so its name, its Public
    ''' Shared access and its empty parameter list must be kept.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' COUNT must equal the number of Order entries below: adding an eleventh name without
      ' raising it throws IndexOutOfRangeException, and raising it without filling the new slot
      ' leaves a Nothing entry in Order.
      Const COUNT As Integer = 10
      Dim Order(COUNT - 1) As String
      Dim bGS(0) As Attribute

      ' Only the ten value properties are listed; Columns, MetaQueryViewColumns and
      ' PersonaSecutiryApplicaiton are left out of the sort order.
      Order(0) = "Application"  ' Application
      Order(1) = "ViewName"  ' ViewName
      Order(2) = "Description"  ' Description
      Order(3) = "ReportingFilter1Flag"  ' ReportingFilter1Flag
      Order(4) = "ReportingFilter2Flag"  ' ReportingFilter2Flag
      Order(5) = "AddedBy"  ' AddedBy
      Order(6) = "AddedOn"  ' AddedOn
      Order(7) = "ChangedBy"  ' ChangedBy
      Order(8) = "ChangedOn"  ' ChangedOn
      Order(9) = "ConcurrencyId"  ' ConcurrencyId
      ' This one-element attribute array is passed to TypeCache.GetProperties as the attribute
      ' filter, asking for descriptors marked Bindable(True).
      bGS(0) = New System.ComponentModel.BindableAttribute(True)

      ' Looks up the runtime type through App.GetAPITypeForInterface rather than using this class
      ' directly, so the descriptors describe whatever type that mapping returns.
      Dim RuntimeType As Type = App.GetAPITypeForInterface(GetType(IApplicationMetadataView))
      ' Sort(Order) puts the listed names first in the sequence given above, with Application
      ' first and ConcurrencyId tenth.
      Return App.TypeCache.GetProperties(RuntimeType, bGS).Sort(Order)

    End Function
  End Class
End Namespace
