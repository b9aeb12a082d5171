' Wraps one reporting application table record as a business object whose typed properties read
' and write named fields through the inherited Getter and Setter. Instances can be created empty,
' attached to a containing collection with or without a data row, built from a schema, or restored
' by deserialization. ContainerType ties each item to ReportingApplicationTables, and
' PropertyDescriptors exposes the bindable properties in a fixed display order. The audit and
' concurrency fields are exposed read-only.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ReportingInfo

    <Serializable()> _
   <ComponentModel.Description("Reporting Application Tables")> _
    Public Class ReportingApplicationTable

        Inherits BusinessObject
        Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            ' Nothing is passed as the row, so this overload supplies only the container to the
            ' base constructor.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                ' Names the collection class meant to hold this item, so base code can relate the
                ' item to ReportingApplicationTables.
                Return GetType(ReportingApplicationTables)
            End Get
        End Property

        Public Overridable Property Application As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.Application
            Get
                Return DirectCast(Getter("Application"), String)
            End Get
            Set(ByVal value As String)
                Setter("Application", value)
            End Set
        End Property

        Public Overridable Property TableName As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.TableName
            Get
                Return DirectCast(Getter("TableName"), String)
            End Get
            Set(ByVal value As String)
                Setter("TableName", value)
            End Set
        End Property

        Public Overridable Property SeqNumber As Long Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.SeqNumber
            Get
                ' DirectCast unboxes, so the stored value must be a boxed Long; a boxed Integer
                ' would raise InvalidCastException rather than widen.
                Return DirectCast(Getter("SeqNumber"), Long)
            End Get
            Set(ByVal value As Long)
                Setter("SeqNumber", value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields and ConcurrencyId have no setters here, so their values can only come
        ''' from data the base object already holds.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.AddedBy
            Get
                Return DirectCast(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.AddedOn
            Get
                Return DirectCast(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.ChangedBy
            Get
                Return DirectCast(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.ChangedOn
            Get
                Return DirectCast(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.ConcurrencyId
            Get
                Return DirectCast(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable Property ReportingJobIdColumnName As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.ReportingJobIdColumnName
            Get
                Return DirectCast(Getter("ReportingJobIdColumnName"), String)
            End Get
            Set(ByVal value As String)
                Setter("ReportingJobIdColumnName", value)
            End Set
        End Property

        Public Overridable Property Subsystem As ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationTable.Subsystem
            Get
                Return Getter("Subsystem")
            End Get
            Set(ByVal value As ICode)
                Setter("Subsystem", value)
            End Set
        End Property

        Public Property SubsystemString As String
            Get
                ' The overload with True is cast to String, giving the text form of the same
                ' Subsystem field that the ICode property returns as a code object.
                Return DirectCast(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                ' Value is looked up in the list owned by the current Subsystem code and that
                ' entry is converted to a code object, so Subsystem must already be set before
                ' this setter runs.
                Me.Subsystem = Me.Subsystem.List.Item(Value).ToCodeObject
            End Set
        End Property

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' The order of names here becomes the order of the returned descriptors.
            Dim p() As String = {"Application", "TableName", "SeqNumber", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", _
           "ConcurrencyId", "ReportingJobIdColumnName", "Subsystem"}
            Dim pc As ComponentModel.PropertyDescriptorCollection
            Dim a(0) As Attribute

            a(0) = New ComponentModel.BindableAttribute(True)
            ' Only properties carrying Bindable(True) are fetched, and they are read from the
            ' concrete type the application maps to the interface rather than from this class
            ' directly.
            pc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationTable)), a)
            ' Sort puts the listed names first in array order, and any bindable property not in
            ' the array follows them alphabetically.
            Return pc.Sort(p)
        End Function

    End Class
End Namespace
