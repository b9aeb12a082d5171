Imports System.ComponentModel

Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

  ''' <summary>
  ''' Business object for one row describing a column of a mapped view. Every property reads and
  ''' writes through Getter and Setter by name, so each name string must match the schema property
  ''' name exactly.
  ''' </summary>
  <Serializable()> _
  <Description("")>
  Public Class ApplicationSfMapMetaViewColumn

    Inherits BusinessObject

    Implements IApplicationSfMapMetaViewColumn

    ' Generated Constructors  
    Sub New()
      MyBase.New()
    End Sub

    Sub New(ByVal Container As IBusinessObjectCollection)
      ' No data row is passed, so the object starts without backing row data.
      MyBase.New(Container, Nothing)
    End Sub

    Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
         ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Needed because the class is marked Serializable and the base class restores its state from
      ' the serialization info.
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Ties this item type to the ApplicationSfMapMetaViewColumns collection that holds it.
        Return GetType(ApplicationSfMapMetaViewColumns)
      End Get
    End Property

#Region "Generated Property Methods"

    ''' <summary>
    ''' This value indicates which application will be referenced for its models.
    ''' </summary>
    Public Overridable Property Application() As String Implements IApplicationSfMapMetaViewColumn.Application
      Get
        Return Getter("Application")
      End Get
      Set(ByVal Value As String)
        Setter("Application", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicate the name of the model.
    ''' </summary>
    Public Overridable Property ModelName() As String Implements IApplicationSfMapMetaViewColumn.ModelName
      Get
        Return Getter("ModelName")
      End Get
      Set(ByVal Value As String)
        Setter("ModelName", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value is the database column name
    ''' </summary>
    Public Overridable Property ColumnName() As String Implements IApplicationSfMapMetaViewColumn.ColumnName
      Get
        Return Getter("ColumnName")
      End Get
      Set(ByVal Value As String)
        Setter("ColumnName", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value is the column title
    ''' </summary>
    Public Overridable Property ColumnCaption() As String Implements IApplicationSfMapMetaViewColumn.ColumnCaption
      Get
        Return Getter("ColumnCaption")
      End Get
      Set(ByVal Value As String)
        Setter("ColumnCaption", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value is the number indicating where the column should be displayed in a grid.
    ''' </summary>
    Public Overridable Property DisplayOrder() As Integer Implements IApplicationSfMapMetaViewColumn.DisplayOrder
      Get
        Return Getter("DisplayOrder")
      End Get
      Set(ByVal Value As Integer)
        Setter("DisplayOrder", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates whether the column can be queried.
    ''' </summary>
    Public Overridable Property AvailableForQueryFlag() As Boolean Implements IApplicationSfMapMetaViewColumn.AvailableForQueryFlag
      Get
        Return Getter("AvailableForQueryFlag")
      End Get
      Set(ByVal Value As Boolean)
        Setter("AvailableForQueryFlag", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the user that inserted the record.
    ''' </summary>
    Public Overridable Property AddedBy() As String Implements IApplicationSfMapMetaViewColumn.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
      Set(ByVal Value As String)
        Setter("AddedBy", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the date that the record was inserted.
    ''' </summary>
    Public Overridable Property AddedOn() As Date Implements IApplicationSfMapMetaViewColumn.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
      Set(ByVal Value As Date)
        Setter("AddedOn", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the last user to update the record.
    ''' </summary>
    Public Overridable Property ChangedBy() As String Implements IApplicationSfMapMetaViewColumn.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
      Set(ByVal Value As String)
        Setter("ChangedBy", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the last date that the record was updated.
    ''' </summary>
    Public Overridable Property ChangedOn() As Date Implements IApplicationSfMapMetaViewColumn.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
      Set(ByVal Value As Date)
        Setter("ChangedOn", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the concurrency ID value.
    ''' </summary>
    Public Overridable Property ConcurrencyId() As Integer Implements IApplicationSfMapMetaViewColumn.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
      Set(ByVal Value As Integer)
        Setter("ConcurrencyId", Value)
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the operator used to compare against DefaultValue during the query process.
    ''' </summary>
    Public Overridable Property OperatorCode() As ICode Implements IApplicationSfMapMetaViewColumn.OperatorCode
      Get
        Return Getter("OperatorCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("OperatorCode", Value)
      End Set
    End Property
    Public Property OperatorCodeString() As String
      Get
        ' Reads the same OperatorCode field, but passes True so the value comes back as a String
        ' rather than an ICode.
        Return Getter("OperatorCode", True)
      End Get
      Set(ByVal Value As String)
        ' Looks up the text through the current OperatorCode's list, so OperatorCode must already
        ' be non-null before this setter is used.
        OperatorCode = OperatorCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' This value indicates what the default value will be during the query process.
    ''' </summary>
    Public Overridable Property DefaultValue() As String Implements IApplicationSfMapMetaViewColumn.DefaultValue
      Get
        Return Getter("DefaultValue")
      End Get
      Set(ByVal Value As String)
        Setter("DefaultValue", Value)
      End Set
    End Property

    ''' <summary>
    ''' Application Sf Map Meta Views
    ''' </summary>
    Public Overridable ReadOnly Property ApplicationSfMapMetaViews() As IApplicationSfMapMetaView Implements IApplicationSfMapMetaViewColumn.ApplicationSfMapMetaViews
      Get
        ' Read-only because the parent view is reached through the relationship and is not
        ' assigned here.
        Return Getter("ApplicationSfMapMetaViews")
      End Get
    End Property

    ''' <summary>
    ''' This value indicates the data type of the column.
    ''' </summary>
    Public Overridable Property DatatypeCode() As ICode Implements IApplicationSfMapMetaViewColumn.DatatypeCode
      Get
        Return Getter("DatatypeCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("DatatypeCode", Value)
      End Set
    End Property
    Public Property DatatypeCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationSfMapMetaViewColumn.DatatypeCodeString
      Get
        ' Reads the same DatatypeCode field, returning the code as a String.
        Return Getter("DatatypeCode", True)
      End Get
      Set(ByVal Value As String)
        ' Same rule as OperatorCodeString: DatatypeCode must already be non-null, since its list
        ' is used to resolve the text.
        DatatypeCode = DatatypeCode.List(Value).ToCodeObject()
      End Set
    End Property

    ''' <summary>
    ''' This value indicates the length of the column.
    ''' </summary>
    Public Overridable Property ColumnLength() As Integer Implements IApplicationSfMapMetaViewColumn.ColumnLength
      Get
        Return Getter("ColumnLength")
      End Get
      Set(ByVal Value As Integer)
        Setter("ColumnLength", Value)
      End Set
    End Property

#End Region

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim att(0) As Attribute
      att(0) = New BindableAttribute(True)
      ' Resolves the type registered for the interface rather than this class, and keeps only
      ' properties marked Bindable(True).
      Dim pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IApplicationSfMapMetaViewColumn)), att)
      ' Listed names come first, in this order. Any other bindable property follows in
      ' alphabetical order, so renaming a property silently moves it to the end.
      Return pdc.Sort(New String() {"Application", "ModelName", "ColumnName", "ColumnCaption", "DisplayOrder", "AvailableForQueryFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "OperatorCode", "DefaultValue", "DatatypeCode", "ColumnLength"})
    End Function

  End Class

End Namespace
