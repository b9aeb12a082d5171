' Represents one BPA paragraph 5 row as a business object whose values live entirely in the
' BusinessObject base. Each typed property forwards to Getter or Setter with a string key. The
' PropertyInfo attribute on each property supplies its display caption, description and CLR type.
' The shared PropertyDescriptors function returns the bindable properties of the type that App
' maps to IBPAParagraph5, ordered by a fixed list of names. The audit and concurrency values can
' only be read through this class.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace MiscellaneousInfo
  ''' <summary>
  ''' One paragraph 5 row. Each property reads and writes its value in the base by its schema name,
  ''' so property names and schema Name strings must stay identical.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("BPA Paragraph 5")> _
  Public Class BPAParagraph5
    Inherits BusinessObject
    Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5

#Region "Constructors"
    '*******************************************************************************
    '**
    '**  Constructors
    '**
    '*******************************************************************************
    Public Sub New()
      ' Every constructor only hands its arguments to the matching BusinessObject constructor. The
      ' class declares no fields, so all state, including the row, container and schema, is held
      ' by the base.
      MyBase.New()
      Return
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passing Nothing for the row gives an object that is not tied to any loaded data row.
      MyBase.New(Container, Nothing)
      Return
    End Sub

    ''' <summary>
    ''' Use this overload when a DataRow already exists. The single-argument container overload is
    ''' this same call with Nothing in place of the row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
      Return
    End Sub

    ''' <summary>
    ''' This overload gives the base a schema and no container, unlike the two container overloads
    ''' above.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
      Return
    End Sub

#Region "Serialization"

    ''' <summary>
    ''' .NET serialization looks for this constructor signature to rebuild an object. Both arguments
    ''' go to the base unchanged, because this class has no members of its own to restore.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      Return
    End Sub

#End Region

#End Region

#Region "Container Property"

    ''' <summary>
    ''' The returned type is in the CALNENIX.API.Generated namespace, not
    ''' CALNENIX.API.MiscellaneousInfo where the implemented interface is declared.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' This names the collection class directly, whereas the collection resolves its item type
        ' through App.
        Return GetType(CALNENIX.API.Generated.MiscellaneousInfo.BPAParagraph5S)
      End Get
    End Property
#End Region

#Region "Persistent Properties"
    '*******************************************************************************
    '**
    '**  Persistent Properties
    '**
    '*******************************************************************************
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Organization", "This value property displays the organization ID.", GetType(String), True, True)> _
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.OrganizationId
      Get
        ' Each Getter type argument matches the schema type: String, DateTime for Date, Decimal,
        ' and Int64 for Long.
        Return Me.Getter(Of System.String)("OrganizationId")
      End Get
      Set(ByVal Value As String)
        ' The value goes to the base exactly as given. This class does no trimming, validation or
        ' null check, so any such rule must live in the base or in the caller.
        Me.Setter("OrganizationId", Value)
        Return
      End Set
    End Property
    ''' <summary>
    ''' The caption "Org Unit" differs from the property name. Only the property name string is used
    ''' as the key for Getter and Setter, so renaming the caption is harmless but renaming the key
    ''' is not.
    ''' </summary>
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Org Unit", "This value property displays the Org Unit ID.", GetType(String), True, True)> _
    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.OrganizationUnitId
      Get
        Return Me.Getter(Of System.String)("OrganizationUnitId")
      End Get
      Set(ByVal Value As String)
        Me.Setter("OrganizationUnitId", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Publication", "This value property displays the publication.", GetType(String), True, True)> _
    Public Overridable Property Publication() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.Publication
      Get
        ' A string property passes its key and type argument the same way as the other properties.
        ' Only the key differs, so a copy-paste error in the key would read another column.
        Return Me.Getter(Of System.String)("Publication")
      End Get
      Set(ByVal Value As String)
        Me.Setter("Publication", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Statement Date", "This value property displays the statement date.", GetType(Date), True, True)> _
    Public Overridable Property StatementDate() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.StatementDate
      Get
        ' VB's Date is System.DateTime, so the property type and the Getter type argument are the
        ' same type and no conversion happens.
        Return Me.Getter(Of System.DateTime)("StatementDate")
      End Get
      Set(ByVal Value As Date)
        Me.Setter("StatementDate", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Row Number", "This value property displays the row number.", GetType(Decimal), True, True)> _
    Public Overridable Property RowNumber() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.RowNumber
      Get
        ' RowNumber is a Decimal rather than an integer, so a fractional value such as 2.5 is
        ' stored and returned as is.
        Return Me.Getter(Of System.Decimal)("RowNumber")
      End Get
      Set(ByVal Value As Decimal)
        Me.Setter("RowNumber", Value)
        Return
      End Set
    End Property
    ''' <summary>
    ''' The caption is "Price", but the value is a String. It holds price text, not an amount like
    ''' Total or Percentage.
    ''' </summary>
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Price", "This value property displays the price.", GetType(String), True, True)> _
    Public Overridable Property PriceDescription() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.PriceDescription
      Get
        Return Me.Getter(Of System.String)("PriceDescription")
      End Get
      Set(ByVal Value As String)
        Me.Setter("PriceDescription", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Total", "This value property displays the total.", GetType(Decimal), True, True)> _
    Public Overridable Property Total() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.Total
      Get
        ' Total is read back with no rounding in this class. For example, 1234.567 comes back as
        ' 1234.567.
        Return Me.Getter(Of System.Decimal)("Total")
      End Get
      Set(ByVal Value As Decimal)
        Me.Setter("Total", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Percent", "This value property displays the percentage.", GetType(Decimal), True, True)> _
    Public Overridable Property Percentage() As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.Percentage
      Get
        ' Nothing here scales the value, so a stored 12.5 and a stored 0.125 are each returned
        ' unchanged. The scale is whatever the writer used.
        Return Me.Getter(Of System.Decimal)("Percentage")
      End Get
      Set(ByVal Value As Decimal)
        Me.Setter("Percentage", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Job", "This value property displays the job ID.", GetType(Long), True, True)> _
    Public Overridable Property JobId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.JobId
      Get
        ' VB's Long is System.Int64, so JobId and ConcurrencyId read their values with an Int64
        ' type argument.
        Return Me.Getter(Of System.Int64)("JobId")
      End Get
      Set(ByVal Value As Long)
        Me.Setter("JobId", Value)
        Return
      End Set
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Added by", "This value property displays the name of the person who added the record.", GetType(String), True, True)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.AddedBy
      Get
        ' The audit and concurrency properties have no setter, so nothing in this class assigns
        ' them.
        Return Me.Getter(Of System.String)("AddedBy")
      End Get
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Added on", "This value property  displays the date the record was added.", GetType(Date), True, True)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.AddedOn
      Get
        ' AddedOn has no setter. It can change only through the base, for example when the row is
        ' loaded or saved.
        Return Me.Getter(Of System.DateTime)("AddedOn")
      End Get
    End Property
    ''' <summary>
    ''' This attribute has one argument fewer than the required properties above. That matches the
    ''' schema, where ChangedBy and ChangedOn do not set IsRequired.
    ''' </summary>
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Modified by", "This value property displays the name of the person who last modified the record.", GetType(String), True)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.ChangedBy
      Get
        Return Me.Getter(Of System.String)("ChangedBy")
      End Get
    End Property
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Modified on", "This value property displays the date the record was added.", GetType(Date), True)> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.ChangedOn
      Get
        ' A ChangedOn value that was never written is returned however the base's Getter handles a
        ' missing value. This class adds no fallback.
        Return Me.Getter(Of System.DateTime)("ChangedOn")
      End Get
    End Property
    ''' <summary>
    ''' The trailing 0 matches the schema's DefaultValue for ConcurrencyId.
    ''' </summary>
    <CALNENIX.API.PropertyInfo(CALNENIX.Enumerations.PropertyTypeEnum.DataProperty, "Concurrency ID", "This value property displays the concurrency ID.", GetType(Long), True, True, 0)> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph5.ConcurrencyId
      Get
        ' ConcurrencyId is read-only here. Callers cannot change the version value through this
        ' interface.
        Return Me.Getter(Of System.Int64)("ConcurrencyId")
      End Get
    End Property

#End Region

#Region "PropertyDescriptors Method"
    '''<summary>
    '''  Returns the list of bindable properties for the IBPAParagraph5 interface.
    '''</summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' VB array bounds are upper indexes, so (13) gives 14 slots, one per property. Adding a
      ' property means raising the bound and adding its name.
      Dim sProperties(13) As String
      ' A single-element filter array means a descriptor must carry BindableAttribute(True) to be
      ' returned.
      Dim attributes(0) As System.Attribute

      ' Each entry must equal a declared property name exactly, because Sort orders descriptors by
      ' matching these strings.
      sProperties(0) = "OrganizationId"
      sProperties(1) = "OrganizationUnitId"
      sProperties(2) = "Publication"
      sProperties(3) = "StatementDate"
      sProperties(4) = "RowNumber"
      sProperties(5) = "PriceDescription"
      sProperties(6) = "Total"
      sProperties(7) = "Percentage"
      sProperties(8) = "JobId"
      ' PropertyDescriptorCollection.Sort does not drop unlisted properties. Any bindable property
      ' missing from this array is placed after the listed ones, in alphabetical order.
      sProperties(9) = "AddedBy"
      sProperties(10) = "AddedOn"
      sProperties(11) = "ChangedBy"
      sProperties(12) = "ChangedOn"
      ' ConcurrencyId is listed last, so a grid bound to this list shows it in the final column.
      sProperties(13) = "ConcurrencyId"


      ' Only properties marked Bindable(True) are requested.
      attributes(0) = New System.ComponentModel.BindableAttribute(True)

      ' Sort puts the result in sProperties order: key columns first, then data columns, then
      ' audit and concurrency columns.
      Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph5)), attributes).Sort(sProperties)

    End Function
#End Region

  End Class
End Namespace
