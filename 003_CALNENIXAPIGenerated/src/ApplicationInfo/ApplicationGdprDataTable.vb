' Represents one record of the APP_GDPR_DATA_TABLE table as a business object. Each property reads
' and writes a named value through the inherited Getter and Setter, keyed by the property's own
' name, so those keys must match the Name values that the ApplicationGdprDataTables schema
' registers. The audit and concurrency properties expose only a getter. ContainerType links each
' item to its collection class, and the shared PropertyDescriptors gives data binding the bindable
' properties in a fixed display order.
Option Strict Off
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ApplicationInfo

  ''' <summary>
  ''' Application Gdpr Data Table
  ''' </summary>
  <Global.System.Serializable(),
  Global.System.ComponentModel.Description("Application Gdpr Data Table")>
  Public Class ApplicationGdprDataTable
    Inherits BusinessObject
    Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable

#Region "Constuctors"
    ''' <summary>
    ''' Builds an unattached object; all state setup is left to BusinessObject.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is tied to its container without a backing DataRow
    ''' supplied by the caller.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Binds the object to an existing DataRow of the container, so property reads and writes go
    ''' through that row's values.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, needed because the class is marked Serializable; all restoring
    ''' is done by the base class.
    ''' </summary>
    Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Business Properties and Methods"
    ''' <summary>
    ''' Must name the matching collection class; the collection in turn resolves this item type
    ''' through App.GetAPITypeForInterface.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        Return GetType(ApplicationGdprDataTables)
      End Get
    End Property

    '''<summary>The unique ID of the application gdpr data table</summary>
    Public Overridable Property ApplicationGdprDataTableId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.ApplicationGdprDataTableId
      Get
        ' The key "ApplicationGdprDataTableId" is the schema's key column (KeyPosition 1,
        ' required, MaxLength 9); renaming the property without the schema entry breaks the
        ' lookup.
        Return Getter("ApplicationGdprDataTableId")
      End Get
      Set(value As String)
        Setter("ApplicationGdprDataTableId", value)
      End Set
    End Property

    '''<summary>Table Name</summary>
    Public Overridable Property TableName As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.TableName
      Get
        Return Getter("TableName")
      End Get
      Set(value As String)
        Setter("TableName", value)
      End Set
    End Property

    '''<summary>Action</summary>
    Public Overridable Property ActionCode As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.ActionCode
      Get
        Return Getter("ActionCode")
      End Get
      Set(value As String)
        Setter("ActionCode", value)
      End Set
    End Property

    '''<summary>Include In Report</summary>
    Public Overridable Property IncludeInReportFlag As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.IncludeInReportFlag
      Get
        ' Kept as a one-character String (schema MaxLength 1, TypeRef YES_NO) rather than a
        ' Boolean, so callers compare text values.
        Return Getter("IncludeInReportFlag")
      End Get
      Set(value As String)
        Setter("IncludeInReportFlag", value)
      End Set
    End Property

    '''<summary>Mcid Column Name</summary>
    Public Overridable Property McidColumnName As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.McidColumnName
      Get
        Return Getter("McidColumnName")
      End Get
      Set(value As String)
        Setter("McidColumnName", value)
      End Set
    End Property

    '''<summary>Scid Column Name</summary>
    Public Overridable Property ScidColumnName As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.ScidColumnName
      Get
        Return Getter("ScidColumnName")
      End Get
      Set(value As String)
        Setter("ScidColumnName", value)
      End Set
    End Property

    '''<summary>Added On</summary>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.AddedOn
      Get
        ' With Option Strict Off, Getter's result is converted implicitly to Date; a value that
        ' cannot convert raises an exception at this point.
        Return Getter("AddedOn")
      End Get
    End Property

    '''<summary>Added By</summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    '''<summary>Changed On</summary>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    '''<summary>Changed By</summary>
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    '''<summary>Concurrency Control Field</summary>
    Public Overridable ReadOnly Property ConcurrencyId As String Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.ConcurrencyId
      Get
        ' Has no setter here; the schema gives it a default of "0" and marks it required.
        Return Getter("ConcurrencyId")
      End Get
    End Property

    '''<summary>Application Gdpr Data Columnes Collection</summary>
    Public Overridable ReadOnly Property Columnes As CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumnes Implements CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable.Columnes
      Get
        ' Columnes has no database column; the schema declares it as a one-to-many child list
        ' joined on ApplicationGdprDataTableId, so Getter returns a collection rather than a
        ' scalar.
        Return CType(Getter("Columnes"), CALNENIX.API.ApplicationInfo.IApplicationGdprDataColumnes)
      End Get
    End Property

#End Region

#Region "Design-Time"
    ''' <summary>
    ''' This function is a wrapper for the GetProperties method of
    ''' the class returned by App.GetAPITypeForInterface(GetType(IMyInterface)).  The purpose of this
    ''' function is to provide metadata about the properties for a given class within the 
    ''' context of the namespace in which it is instantiated.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' Ordering(10) declares 11 slots, indices 0 to 10, one per scalar property; Columnes is left
      ' out and so falls after these in the sorted result.
      Dim Ordering(10) As String
      Dim Filter(0) As Attribute

      Ordering(0) = "ApplicationGdprDataTableId"

      Ordering(1) = "TableName"

      Ordering(2) = "ActionCode"

      Ordering(3) = "IncludeInReportFlag"

      Ordering(4) = "McidColumnName"

      Ordering(5) = "ScidColumnName"

      Ordering(6) = "AddedOn"

      Ordering(7) = "AddedBy"

      Ordering(8) = "ChangedOn"

      Ordering(9) = "ChangedBy"

      Ordering(10) = "ConcurrencyId"

      Filter(0) = New Global.System.ComponentModel.BindableAttribute(True)
      ' Reflects over the concrete type mapped to the interface, keeping only properties marked
      ' Bindable(True); the result is then reordered so the names in Ordering come first in that
      ' sequence.
      PropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationGdprDataTable)), Filter)
      Return PropertyDescriptors.Sort(Ordering)

    End Function

#End Region

  End Class

End Namespace
