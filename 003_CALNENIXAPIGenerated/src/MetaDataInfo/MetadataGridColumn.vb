Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace MetaDataInfo

    ''' <summary>
    ''' Business object for one grid column's display settings on a form. Its collection type is
    ''' MetadataGridColumns, as ContainerType returns.
    ''' </summary>
    <Serializable(), Description("Metadata Grid Column")>
    Public Class MetadataGridColumn
        Inherits BusinessObject
        Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so this object is built without a backing DataRow; use the
        ''' two-argument overload to wrap an existing row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' The runtime calls a constructor with this signature to rebuild ISerializable objects
        ''' during deserialization. It forwards everything to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Returns the collection class directly, so moving or renaming MetadataGridColumns
                ' must update this line.
                Return GetType(MetadataGridColumns)
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the name of the form.
        ''' </summary>
        Public Overridable Property FormName As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.FormName
            Get
                Return CStr(Getter("FormName"))
            End Get
            Set(ByVal Value As String)
                Setter("FormName", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the name of the control.
        ''' </summary>
        Public Overridable Property ControlName As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ControlName
            Get
                Return CStr(Getter("ControlName"))
            End Get
            Set(ByVal Value As String)
                Setter("ControlName", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the index of the control.
        ''' </summary>
        Public Overridable Property ControlIndex As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ControlIndex
            Get
                ' If Getter returns Nothing, the index reads as 0. A DBNull or non-numeric value
                ' makes CInt throw InvalidCastException.
                Return CInt(Getter("ControlIndex"))
            End Get
            Set(ByVal Value As Integer)
                Setter("ControlIndex", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the parent form of the control.
        ''' </summary>
        Public Overridable Property ParentForm As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ParentForm
            Get
                Return CStr(Getter("ParentForm"))
            End Get
            Set(ByVal Value As String)
                Setter("ParentForm", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the name of the column.
        ''' </summary>
        Public Overridable Property ColumnName As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ColumnName
            Get
                Return CStr(Getter("ColumnName"))
            End Get
            Set(ByVal Value As String)
                Setter("ColumnName", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the caption of the column.
        ''' </summary>
        Public Overridable Property ColumnCaption As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ColumnCaption
            Get
                Return CStr(Getter("ColumnCaption"))
            End Get
            Set(ByVal Value As String)
                Setter("ColumnCaption", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the order the column is displayed on the page.
        ''' </summary>
        Public Overridable Property DisplayOrder As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.DisplayOrder
            Get
                Return CInt(Getter("DisplayOrder"))
            End Get
            Set(ByVal Value As Integer)
                Setter("DisplayOrder", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the width of the column.
        ''' </summary>
        Public Overridable Property DisplayWidth As Integer Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.DisplayWidth
            Get
                Return CInt(Getter("DisplayWidth"))
            End Get
            Set(ByVal Value As Integer)
                Setter("DisplayWidth", Value)
            End Set
        End Property

        ''' <summary>
        ''' This code property represents AlignmentCode"
        ''' <para>
        ''' The following is a description of this property's range of values.
        ''' <list type="bullet">
        ''' <item>This code property relates to the TypeReference ALIGNMENT_CODE (see that object for the range of values).</item>
        ''' </list>
        ''' </para> 
        ''' </summary>
        Public Overridable Property AlignmentCode As ICode Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.AlignmentCode
            Get
                ' CType passes Nothing through unchanged. It throws InvalidCastException if the
                ' stored value does not implement ICode.
                Return CType(Getter("AlignmentCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("AlignmentCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' This string property represents T^typeRef^AlignmentCodeString^Alignment Code"
        ''' <para>
        ''' The following is a description of this property's range of values.
        ''' <list type="bullet">
        ''' <item>This code property relates to the TypeReference ALIGNMENT_CODE (see that object for the range of values).</item>
        ''' <item>The string property displays the code caption.</item>
        ''' </list>
        ''' </para>
        ''' </summary>
        <Category("Properties: code property strings")>
        Public Overloads Property AlignmentCodeString As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.AlignmentCodeString
            Get
                ' Reads the AlignmentCode field, not a separate AlignmentCodeString field, through
                ' the two-argument Getter. The code and its string view share one stored value.
                Return CStr(Getter("AlignmentCode", True))
            End Get
            Set(ByVal Value As String)
                ' The string is resolved through the List of the current AlignmentCode, so
                ' AlignmentCode must not be Nothing here or this line throws
                ' NullReferenceException. The result is assigned through the AlignmentCode
                ' property, so an override of that setter still applies.
                AlignmentCode = AlignmentCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' This value property displays the name or ID of the person who created the record.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the date the record was created.
        ''' </summary>
        Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.AddedOn
            Get
                ' CDate turns Nothing into the default DateTime (1 January 0001, midnight) and
                ' throws on DBNull.
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the name of the person who last modified the record.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the date the record was last changed.
        ''' </summary>
        Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays the concurrency ID.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.ConcurrencyId
            Get
                ' There is no setter here, so callers cannot change the concurrency value through
                ' this property.
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        ''' <summary>
        ''' This value property displays whether the record was submitted to the Save procedure.
        ''' </summary>
        Public Overridable Property SubmittedFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.SubmittedFlag
            Get
                ' CBool turns Nothing into False and throws on DBNull.
                Return CBool(Getter("SubmittedFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("SubmittedFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' This value property displays whether the column is visible.
        ''' </summary>
        Public Overridable Property VisibleFlag As Boolean Implements CALNENIX.API.MetaDataInfo.IMetadataGridColumn.VisibleFlag
            Get
                Return CBool(Getter("VisibleFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("VisibleFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns only properties marked Bindable(True). They are taken from the type App maps the
        ''' interface to, which need not be this class.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Sort places the named properties first, in this order. Any other bindable ones, such
            ' as AlignmentCodeString, follow alphabetically. A name that does not match a property
            ' exactly is skipped.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MetaDataInfo.IMetadataGridColumn)), New Attribute() {New BindableAttribute(True)}).Sort(New String() {"FormName", "ControlName", "ControlIndex", "ParentForm", "ColumnName", "ColumnCaption", "DisplayOrder", "DisplayWidth", "AlignmentCode", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "SubmittedFlag", "VisibleFlag"})
        End Function

    End Class

End Namespace
