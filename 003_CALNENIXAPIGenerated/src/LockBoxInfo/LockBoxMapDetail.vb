Imports CALNENIX.API.Core

Namespace LockBoxInfo
''' <summary>
''' One field of a fixed-width lockbox record: its start and end positions, record type, map type,
''' constant value and target table and column.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("LockBox Map Detail")> _
Public Class LockBoxMapDetail
    Inherits BusinessObject
    Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail


#Region "Constructors"

    ''' <summary>
    ''' Creates an instance of the LockBoxMapDetail class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates an instance of the LockBoxMapDetail class using the given BusinessObjectCollection.
    ''' </summary>
    ''' <param name="Container">BusinessObjectCollection object.</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' No DataRow is given here, so the object starts without loaded data.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Creates an instance of the LockBoxMapDetail class using the given BusinessObjectCollection and DataRow
    ''' </summary>
    ''' <param name="Container">BusinessObjectCollection object.</param>
    ''' <param name="Row">DataRow object</param>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates an instance of the LockBoxMapDetail class using the given Schema
    ''' </summary>
    ''' <param name="Schema">Schema object.</param>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Creates an instance of the LockBoxMapDetail class using the given serialization info and serialization context.
    ''' </summary>
    ''' <param name="info">Stores all the data needed to serialize or deserialize an object.</param>
    ''' <param name="context">The source or destination of a given serialized stream and provides an additional caller-defined context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region 'Constructors

#Region "Overrides"

    ''' <summary>
    ''' Gets the type of BusinessObjectCollection
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the collection type that holds these details.
            Return GetType(LockBoxMapDetails)
        End Get
    End Property

#End Region 'Overrides

#Region "Public Properties"

    Public Overridable Property MapId() As System.String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.MapId
        Get
            Return Getter(Of String)("MapId")
        End Get
        Set(ByVal Value As System.String)
            Setter("MapId", Value)
        End Set
    End Property

    Public Overridable Property RecordTypeCode() As Core.ICode Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.RecordTypeCode
        Get
            Return Getter(Of ICode)("RecordTypeCode")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("RecordTypeCode", Value)
        End Set
    End Property
    Public Property RecordTypeCodeString() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.RecordTypeCodeString
        Get
            ' This reads the same RecordTypeCode field as the ICode property, so the string and
            ' object views share one store and cannot drift apart.
            Return Getter(Of String)("RecordTypeCode", True)
        End Get
        Set(ByVal Value As String)
            ' The text is resolved through the list of the code currently held, so it must be a
            ' value in that list. The result goes through the RecordTypeCode property, so any
            ' override of that setter still runs.
            RecordTypeCode = RecordTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property FieldName() As System.String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.FieldName
        Get
            Return Getter(Of String)("FieldName")
        End Get
        Set(ByVal Value As System.String)
            Setter("FieldName", Value)
        End Set
    End Property

    Public Overridable Property StartPosition() As System.Int32 Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.StartPosition
        Get
            Return Getter(Of Int32)("StartPosition")
        End Get
        Set(ByVal Value As System.Int32)
            Setter("StartPosition", Value)
        End Set
    End Property

    Public Overridable Property EndPosition() As System.Int32 Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.EndPosition
        Get
            Return Getter(Of Int32)("EndPosition")
        End Get
        Set(ByVal Value As System.Int32)
            Setter("EndPosition", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so they can only
    ''' hold what was loaded into the object.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As System.String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.AddedOn
        Get
            Return Getter(Of DateTime)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As System.String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.ChangedOn
        Get
            Return Getter(Of DateTime)("ChangedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.ConcurrencyId
        Get
            Return Getter(Of Int64)("ConcurrencyId")
        End Get
    End Property

    Public Overridable Property MapTypeCode() As Core.ICode Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.MapTypeCode
        Get
            Return Getter(Of ICode)("MapTypeCode")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("MapTypeCode", Value)
        End Set
    End Property
    Public Property MapTypeCodeString() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.MapTypeCodeString
        Get
            Return Getter(Of String)("MapTypeCode", True)
        End Get
        Set(ByVal Value As String)
            ' As with RecordTypeCodeString, the text must be a value in the current MapTypeCode
            ' list.
            MapTypeCode = MapTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ConstantValue() As System.String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.ConstantValue
        Get
            Return Getter(Of String)("ConstantValue")
        End Get
        Set(ByVal Value As System.String)
            Setter("ConstantValue", Value)
        End Set
    End Property

    Public Overridable Property TargetTable() As Core.ICode Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.TargetTable
        Get
            Return Getter(Of ICode)("TargetTable")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("TargetTable", Value)
        End Set
    End Property
    Public Property TargetTableString() As String
        Get
            Return Getter(Of String)("TargetTable", True)
        End Get
        Set(ByVal Value As String)
            ' The text must be a value in the current TargetTable list.
            TargetTable = TargetTable.List(Value).ToCodeObject
        End Set
    End Property

    Public Overridable Property TargetColumn() As Core.ICode Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.TargetColumn
        Get
            Return Getter(Of ICode)("TargetColumn")
        End Get
        Set(ByVal Value As Core.ICode)
            Setter("TargetColumn", Value)
        End Set
    End Property
    Public Property TargetColumnString() As String Implements CALNENIX.API.LockBoxInfo.ILockBoxMapDetail.TargetColumnString
        Get
            Return Getter(Of String)("TargetColumn", True)
        End Get
        Set(ByVal Value As String)
            ' The text must be a value in the current TargetColumn list.
            TargetColumn = TargetColumn.List(Value).ToCodeObject
        End Set
    End Property

#End Region 'Public Properties

#Region "Public Methods"

    ''' <summary>
    ''' Returns the property descriptors for this type.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Property descriptors define object information for everything
        ' in the system that uses reflection. This includes databinding
        ' and all flavors of Serialization.

        ' Property descriptor attributes provide designtime and runtime
        ' information about the property, such as whether it is visible,
        ' bindable, browsable, its category, etc.

        ' Any method of persisting an object is dependent on these
        ' attributes, so they MUST be declared at design/compile time.

        Dim Attrs() As Attribute = New Attribute(0) {}

        ' Props fixes the order of the returned descriptors. New String(13) declares an upper
        ' bound of 13, which holds exactly these 14 names; adding a name means raising the bound,
        ' or the array will not compile.
        Dim Props() As String = New String(13) {"MapId", "RecordTypeCode", "FieldName", "StartPosition", "EndPosition", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "MapTypeCode", _
                                                "ConstantValue", "TargetTable", "TargetColumn"}
        ' Bindable(True) is the only filter attribute passed, so only properties carrying it are
        ' candidates for data binding.
        Attrs(0) = New System.ComponentModel.BindableAttribute(True)
        ' The type is found through the interface rather than GetType(LockBoxMapDetail), so a type
        ' registered for ILockBoxMapDetail supplies the descriptors.
        Dim PDC As System.ComponentModel.PropertyDescriptorCollection = _
            App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.LockBoxInfo.ILockBoxMapDetail)), Attrs)

        ' Sort returns a new collection with the listed names first, in this order, and any other
        ' descriptors after them in the default order, usually alphabetical.
        Return PDC.Sort(Props)

    End Function

#End Region 'Public Methods

End Class
End Namespace
