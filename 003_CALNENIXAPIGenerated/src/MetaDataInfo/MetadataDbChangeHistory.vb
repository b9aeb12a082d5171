' Represents one record of a table column change history as a business object, with each typed
' property reading or writing a named field through the inherited Getter and Setter. Instances are
' created empty, attached to a collection with or without a data row, built from a schema, or
' restored from serialized data. ContainerType names MetadataDbChangeHistories as the matching
' collection type. The who and when fields and ConcurrencyId have no setter here.
' PropertyDescriptors reports the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace MetaDataInfo

    '''<summary>
    '''A Metadata Db Change History
    '''</summary>
    <Serializable>
    <System.ComponentModel.Description("Metadata Db Change History")>
    Public Class MetadataDbChangeHistory
        Inherits BusinessObject
        Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory

#Region " Constructors/Factories "

        ''' <summary>
        ''' Does no setup of its own, so no container, row or schema is supplied.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object joins Container without field values from the
        ''' caller.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Row supplies the existing field values that the property getters read back.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Gives the base class the collection type for this object, so it can pair the object with
        ''' MetadataDbChangeHistories.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(MetadataDbChangeHistories)
            End Get
        End Property

#End Region

#Region " Serialization "

        ''' <summary>
        ''' Needed for the Serializable attribute to round-trip the object; all state is restored by
        ''' the base constructor from info.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)

        End Sub

#End Region

#Region " Generated Class "

        Public Overridable Property MetadataDbChangeHistoryId As Long _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.MetadataDbChangeHistoryId
            Get
                ' CLng turns a Nothing result into 0, and a DBNull field makes it throw
                ' InvalidCastException.
                Return CLng(Getter("MetadataDbChangeHistoryId"))
            End Get
            Set(ByVal Value As Long)
                ' The field name string must match the one used in the getter, or writes and reads
                ' go to different fields.
                Setter("MetadataDbChangeHistoryId", Value)
            End Set
        End Property

        Public Overridable Property TableName As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.TableName
            Get
                Return CStr(Getter("TableName"))
            End Get
            Set(ByVal Value As String)
                Setter("TableName", Value)
            End Set
        End Property

        Public Overridable Property ColumnName As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.ColumnName
            Get
                Return CStr(Getter("ColumnName"))
            End Get
            Set(ByVal Value As String)
                Setter("ColumnName", Value)
            End Set
        End Property

        Public Overridable Property OldColumnType As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.OldColumnType
            Get
                ' CStr passes Nothing through, so an unset type reads as Nothing rather than an
                ' empty string.
                Return CStr(Getter("OldColumnType"))
            End Get
            Set(ByVal Value As String)
                Setter("OldColumnType", Value)
            End Set
        End Property

        Public Overridable Property OldColumnSize As Integer _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.OldColumnSize
            Get
                ' CInt turns Nothing into 0, so an unset size cannot be told apart from a stored
                ' 0.
                Return CInt(Getter("OldColumnSize"))
            End Get
            Set(ByVal Value As Integer)
                Setter("OldColumnSize", Value)
            End Set
        End Property

        Public Overridable Property OldColumnPrecision As Integer _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.OldColumnPrecision
            Get
                Return CInt(Getter("OldColumnPrecision"))
            End Get
            Set(ByVal Value As Integer)
                Setter("OldColumnPrecision", Value)
            End Set
        End Property

        ''' <summary>
        ''' Held as text, not Boolean, so the getter does no truth conversion and callers see
        ''' whatever string was stored.
        ''' </summary>
        Public Overridable Property OldColumnRequired As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.OldColumnRequired
            Get
                Return CStr(Getter("OldColumnRequired"))
            End Get
            Set(ByVal Value As String)
                Setter("OldColumnRequired", Value)
            End Set
        End Property

        ''' <summary>
        ''' The New column values mirror the Old ones one for one, so a change is read by comparing
        ''' each pair.
        ''' </summary>
        Public Overridable Property NewColumnType As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.NewColumnType
            Get
                Return CStr(Getter("NewColumnType"))
            End Get
            Set(ByVal Value As String)
                Setter("NewColumnType", Value)
            End Set
        End Property

        Public Overridable Property NewColumnSize As Integer _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.NewColumnSize
            Get
                Return CInt(Getter("NewColumnSize"))
            End Get
            Set(ByVal Value As Integer)
                Setter("NewColumnSize", Value)
            End Set
        End Property

        Public Overridable Property NewColumnPrecision As Integer _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.NewColumnPrecision
            Get
                Return CInt(Getter("NewColumnPrecision"))
            End Get
            Set(ByVal Value As Integer)
                Setter("NewColumnPrecision", Value)
            End Set
        End Property

        Public Overridable Property NewColumnRequired As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.NewColumnRequired
            Get
                Return CStr(Getter("NewColumnRequired"))
            End Get
            Set(ByVal Value As String)
                Setter("NewColumnRequired", Value)
            End Set
        End Property

        ''' <summary>
        ''' Has no Set block, so this class gives callers no way to assign it.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As Date _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.AddedOn
            Get
                ' CDate turns Nothing into the default Date, 1 January of year 1.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As Date _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only like the other audit fields; the value is only read here.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long _
            Implements CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' Shared and Shadows, so it hides any base member of the same name and is called on the
        ''' type, not on an instance.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Gives the order of the result: these sixteen names come first, in this sequence.
            Dim Sort As String() = {"MetadataDbChangeHistoryId", "TableName", "ColumnName", "OldColumnType", "OldColumnSize",
                    "OldColumnPrecision", "OldColumnRequired", "NewColumnType", "NewColumnSize", "NewColumnPrecision", "NewColumnRequired",
                    "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
            ' Keeps only properties marked Bindable(True).
            Dim Attributes As Attribute() = {New System.ComponentModel.BindableAttribute(True)}
            Dim p As System.ComponentModel.PropertyDescriptorCollection
            ' Resolves the type through the mapping for the interface, so the descriptors come
            ' from that type and not necessarily from this class.
            p = CALNENIX.Global.App.TypeCache.GetProperties(CALNENIX.Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataDbChangeHistory)), Attributes)
            ' Returns a new sorted collection. Names from Sort that are present come first in
            ' array order, and any other properties follow by name, so a new field left out of the
            ' array still appears at the end.
            Return p.Sort(Sort)
        End Function

#End Region

    End Class

End Namespace
