' Defines the business object for one row of metadata describing a database table, with its name,
' description, flags, audit fields, link codes and the child column and form collections. Each
' property reads and writes through the base class's Getter and Setter by property name, so its
' storage and change tracking live in BusinessObject. The schema operations, such as synchronizing
' and submitting, throw NotImplementedException here; a type that overrides them must supply the
' behaviour. The shared PropertyDescriptors function gives binding code a fixed order for the
' value properties, which are resolved through the type registered for IMetadataTable.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo

    ''' <summary>
    '''Metadata Table
    ''' </summary>
    <Serializable>
    <Description("Metadata Table")>
    Public Class MetadataTable
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.MetaDataInfo.IMetadataTable


#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of MetadataTable.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a new instance of MetadataTable.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Nothing is cast to DataRow so the call binds to the (Container, Row) base
            ' constructor without ambiguity. The object then starts inside its container with no
            ' backing row.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        ''' <summary>
        ''' Creates a new instance of MetadataTable from an existing database row.
        ''' </summary>
        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container and no row.
        ''' </summary>
        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used with the Serializable attribute; it hands the stored
        ''' state to the base class.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region

#Region " Object Overrides "

        ''' <summary>
        ''' Names the collection type that holds this object; the table collection is
        ''' MetadataTables.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(MetadataTables)
            End Get
        End Property

#End Region

#Region " Values and Variables "

        ''' <summary>
        '''Table Name
        ''' </summary>
        Public Overridable Property TableName As String Implements IMetadataTable.TableName
            Get
                ' Every property stores its value in the base object under a string key that must
                ' match its schema name. The getter converts the returned Object with CType, so
                ' under Option Strict a stored value of another type fails here.
                Return CType(Getter("TableName"), String)
            End Get
            Set(ByVal Value As String)
                Setter("TableName", Value)
            End Set
        End Property
        
        ''' <summary>
        '''Table Description
        ''' </summary>
        Public Overridable Property TableDescription As String Implements IMetadataTable.TableDescription
            Get
                Return CType(Getter("TableDescription"), String)
            End Get
            Set(ByVal Value As String)
                Setter("TableDescription", Value)
            End Set
        End Property
        
        ''' <summary>
        '''System Flag
        ''' </summary>
        Public Overridable Property SystemFlag As Boolean Implements IMetadataTable.SystemFlag
            Get
                Return CType(Getter("SystemFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SystemFlag", Value)
            End Set
        End Property
        
        ''' <summary>
        '''One-To-Many Flag
        ''' </summary>
        Public Overridable Property OneToManyFlag As Boolean Implements IMetadataTable.OneToManyFlag
            Get
                Return CType(Getter("OneToManyFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("OneToManyFlag", Value)
            End Set
        End Property
        
        ''' <summary>
        '''Added by
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IMetadataTable.AddedBy
            Get
                ' The audit and concurrency values (AddedBy, AddedOn, ChangedBy, ChangedOn,
                ' ConcurrencyId) are read-only in this class. Nothing here writes them, so they
                ' hold only what the base object supplies.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property
        
        ''' <summary>
        '''Added on
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As Date Implements IMetadataTable.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property
        
        ''' <summary>
        '''Modified by
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements IMetadataTable.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property
        
        ''' <summary>
        '''Modified on
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As Date Implements IMetadataTable.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property
        
        ''' <summary>
        '''Concurrency ID
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IMetadataTable.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property
        
        ''' <summary>
        '''Columns
        ''' </summary>
        Public Overridable ReadOnly Property Columns As CALNENIX.API.MetaDataInfo.IMetadataColumns Implements IMetadataTable.Columns
            Get
                ' Read-only reference to the child column collection; callers change its contents,
                ' not the collection itself.
                Return CType(Getter("Columns"), CALNENIX.API.MetaDataInfo.IMetadataColumns)
            End Get
        End Property
        
        ''' <summary>
        '''Submitted
        ''' </summary>
        Public Overridable Property SubmittedFlag As Boolean Implements IMetadataTable.SubmittedFlag
            Get
                Return CType(Getter("SubmittedFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("SubmittedFlag", Value)
            End Set
        End Property
        
        ''' <summary>
        '''Link Subsystem
        ''' </summary>
        Public Overridable Property LinkSubsystem As CALNENIX.API.Core.ICode Implements IMetadataTable.LinkSubsystem
            Get
                Return CType(Getter("LinkSubsystem"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("LinkSubsystem", Value)
            End Set
        End Property
        
        ''' <summary>
        ''' String view of LinkSubsystem; the getter reads the same stored entry through the Getter
        ''' overload that takes True and casts the result to String.
        ''' </summary>
        Public Property LinkSubsystemString As String Implements IMetadataTable.LinkSubsystemString
            Get
                Return CType(Getter("LinkSubsystem", True), String)
            End Get
            Set(ByVal Value As String)
                ' Looks up the text in the list of the current code value, turns the match into a
                ' code object and assigns it through LinkSubsystem, so the same Setter path runs
                ' as for a typed assignment.
                Me.LinkSubsystem = Me.LinkSubsystem.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        '''Link Table Name
        ''' </summary>
        Public Overridable Property LinkTableName As CALNENIX.API.Core.ICode Implements IMetadataTable.LinkTableName
            Get
                Return CType(Getter("LinkTableName"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("LinkTableName", Value)
            End Set
        End Property
        
        Public Property LinkTableNameString As String Implements IMetadataTable.LinkTableNameString
            Get
                ' Same pattern as LinkSubsystemString, applied to the LinkTableName entry.
                Return CType(Getter("LinkTableName", True), String)
            End Get
            Set(ByVal Value As String)
                Me.LinkTableName = Me.LinkTableName.List(value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        '''Forms
        ''' </summary>
        Public Overridable ReadOnly Property Forms As CALNENIX.API.MetaDataInfo.IMetadataForms Implements IMetadataTable.Forms
            Get
                Return CType(Getter("Forms"), CALNENIX.API.MetaDataInfo.IMetadataForms)
            End Get
        End Property
        
#End Region

#Region " Methods "

        Public Overridable Sub CreateSystemColumns() Implements IMetadataTable.CreateSystemColumns
            ' This and each of the methods below throw NotImplementedException every time they are
            ' called. Any caller of IMetadataTable gets that exception unless the runtime object
            ' is a type that overrides the method.
            Throw New NotImplementedException(" CreateSystemColumns is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub CreateReferenceColumns() Implements IMetadataTable.CreateReferenceColumns
            Throw New NotImplementedException(" CreateReferenceColumns is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Sub Synchronize() Implements IMetadataTable.Synchronize
            Throw New NotImplementedException(" Synchronize is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        Public Overridable Function HasToBeCreated() As Boolean Implements IMetadataTable.HasToBeCreated
            Throw New NotImplementedException(" HasToBeCreated is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function HasToBeDropped() As Boolean Implements IMetadataTable.HasToBeDropped
            Throw New NotImplementedException(" HasToBeDropped is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function HasToBeAltered() As Boolean Implements IMetadataTable.HasToBeAltered
            Throw New NotImplementedException(" HasToBeAltered is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function HasColumnsToBeAdded() As Boolean Implements IMetadataTable.HasColumnsToBeAdded
            Throw New NotImplementedException(" HasColumnsToBeAdded is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function HasColumnsToBeDropped() As Boolean Implements IMetadataTable.HasColumnsToBeDropped
            Throw New NotImplementedException(" HasColumnsToBeDropped is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Function HasColumnsToBeModified() As Boolean Implements IMetadataTable.HasColumnsToBeModified
            Throw New NotImplementedException(" HasColumnsToBeModified is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
        Public Overridable Sub Submit() Implements IMetadataTable.Submit
            Throw New NotImplementedException(" Submit is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub
        ''' <summary>
        ''' Returns the bindable properties in display order. DisplayOrder(11) declares an upper
        ''' bound, so the array holds 12 names. Columns and Forms are not among them;
        ''' PropertyDescriptorCollection.Sort puts the named properties first in array order and any
        ''' others after them alphabetically.
        ''' </summary>
        Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim DisplayOrder(11) As String
            DisplayOrder(0) = "TableName"
            DisplayOrder(1) = "TableDescription"
            DisplayOrder(2) = "SystemFlag"
            DisplayOrder(3) = "OneToManyFlag"
            DisplayOrder(4) = "AddedBy"
            DisplayOrder(5) = "AddedOn"
            DisplayOrder(6) = "ChangedBy"
            DisplayOrder(7) = "ChangedOn"
            DisplayOrder(8) = "ConcurrencyId"
            DisplayOrder(9) = "SubmittedFlag"
            DisplayOrder(10) = "LinkSubsystem"
            DisplayOrder(11) = "LinkTableName"

            Dim attributes(0) As Attribute
            attributes(0) = New BindableAttribute(True)

            ' Resolves the concrete type registered for IMetadataTable, not necessarily this
            ' class, and keeps only the properties that match BindableAttribute(True).
            Dim props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataTable)), attributes)
            Return props.Sort(DisplayOrder)
        End Function

        

#End Region

    End Class

End Namespace
