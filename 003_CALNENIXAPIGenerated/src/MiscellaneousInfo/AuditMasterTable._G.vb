' Defines an audit master table record whose values are read and written by key through the
' inherited Getter and Setter, using the same keys that AuditMasterTables registers in its schema.
' ContainerType links each record to that collection type. Most values are converted on read with
' CStr, CDate or CLng. The shared PropertyDescriptors method exposes the bindable properties in a
' fixed display order.
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

<Serializable()> _
<Description("Audit Master Table")> _
Public Class AuditMasterTable
    Inherits BusinessObject
    Implements IAuditMasterTable

#Region "Constructors and Initialization"
    Public Sub New()
        MyBase.New()
		
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, unlike the next overload, which takes a DataRow from a populated
    ''' list.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)       ' Represents constructor from new()
        MyBase.New(Container, Nothing)
		
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)  ' Represents constructor from populated list
        MyBase.new(Container, Row)

    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Deserialization constructor; the base class restores the state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region


#Region " Public Properties "

    ''' <summary>
    ''' Tells the base class which collection type holds items of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(AuditMasterTables)
        End Get
    End Property

    
    ''' <summary>
    ''' The key "TableName" must match the Name set in the AuditMasterTables schema, or Getter and
    ''' Setter address a different value.
    ''' </summary>
    Public Overridable Property TableName() As String Implements IAuditMasterTable.TableName
        Get
            Return CStr(Getter("TableName"))
        End Get
        Set(value As String)
            Setter("TableName", value)
        End Set
    End Property


    
    Public Overridable Property Caption() As String Implements IAuditMasterTable.Caption
        Get
            Return CStr(Getter("Caption"))
        End Get
        Set(value As String)
            Setter("Caption", value)
        End Set
    End Property

    
    ''' <summary>
    ''' AddedBy, AddedOn, ChangedOn and ConcurrencyId have no setter here, so they can only be read
    ''' through this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IAuditMasterTable.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
        
    End Property
    
    Public Overridable ReadOnly Property AddedOn() As Date Implements IAuditMasterTable.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
        
    End Property
    

    
    Public Overridable Property Moddoper() As String Implements IAuditMasterTable.Moddoper
        Get
            Return CStr(Getter("Moddoper"))
        End Get
        Set(value As String)
            Setter("Moddoper", value)
        End Set
    End Property

    
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IAuditMasterTable.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
        
    End Property

    
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAuditMasterTable.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
        
    End Property


    
    ''' <summary>
    ''' DirectCast throws InvalidCastException if the stored value does not implement
    ''' IAuditMasterDetailTables.
    ''' </summary>
    Public Overridable ReadOnly Property DetailTables() As IAuditMasterDetailTables Implements IAuditMasterTable.DetailTables
        Get
            Return DirectCast(Getter("DetailTables"), IAuditMasterDetailTables)
        End Get
        
    End Property
    


#End Region

#Region "Shared Methods"

    Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

        ' sa(6) declares seven slots, indexes 0 to 6, one for each ordered name below;
        ' DetailTables is not among them.
        Dim sa(6) As String
        Dim aAttributes(0) As System.Attribute
        Dim oaBindable As ComponentModel.BindableAttribute = New ComponentModel.BindableAttribute(True)

        Dim props As ComponentModel.PropertyDescriptorCollection


        sa(0) = "TableName"
        sa(1) = "Caption"
        sa(2) = "AddedBy"
        sa(3) = "AddedOn"
        sa(4) = "Moddoper"
        sa(5) = "ChangedOn"
        sa(6) = "ConcurrencyId"


        aAttributes(0) = oaBindable

        ' Keeps only the properties marked Bindable(True) on the API type mapped to
        ' IAuditMasterTable.
        props = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IAuditMasterTable)), aAttributes)

        ' Returns the collection ordered by the names in sa.
        Return props.Sort(sa)

    End Function

#End Region

End Class

End Namespace
