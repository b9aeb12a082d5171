' Represents one receipt type mapping row for a lock box map, with each stored value read and
' written by name through the base Getter and Setter. RecordTypeCode and ReceiptTypeCode hold
' ICode objects. Each has a String companion that reads the same stored name and, when set,
' resolves the text through the list of the code currently held, then writes the result back
' through the ICode property. ReceiptTypeCodeList comes from a Friend field rather than from
' stored values. ContainerType names LockBoxMapReceiptTypes as the owning collection, and the
' shared PropertyDescriptors returns the bindable properties in a fixed order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.LockBoxInfo
Imports CALNENIX.Enumerations

Namespace LockBoxInfo

    <Serializable()> _
    <Description("Lock Box Map Receipt Type")> _
    Public Class LockBoxMapReceiptType
        Inherits BusinessObject
        Implements CALNENIX.API.LockBoxInfo.ILockBoxMapReceiptType


#Region "Fields"
        ''' <summary>
        ''' Backs ReceiptTypeCodeList. It is Friend so code in the same assembly can assign it,
        ''' while this class only reads it, and it stays Nothing until something assigns it.
        ''' </summary>
        Friend _ReceiptTypeCodeList As ICodeList
#End Region

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing for the row, so this overload starts without a DataRow, unlike the
        ''' two-argument form below.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor used by the Serializable pattern; it forwards the stream
        ''' data to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
             ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        <Browsable(False)>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names LockBoxMapReceiptTypes as the collection type that owns items of this
                ' class.
                Return GetType(LockBoxMapReceiptTypes)
            End Get
        End Property

        <Description("Map Id Required."), _
Category("Key Attributes"), _
DisplayName("Map Id")> _
        Public Overridable Property MapId As String Implements ILockBoxMapReceiptType.MapId
            Get
                ' The key string must match the property name registered for this item in its
                ' collection's schema.
                Return Getter("MapId")
            End Get
            Set(ByVal Value As String)
                Setter("MapId", Value)
            End Set
        End Property

        <Description("Record Type Code Required."), _
Category("Key Attributes"), _
DisplayName("Record Type Code")> _
        Public Overridable Property RecordTypeCode As ICode Implements ILockBoxMapReceiptType.RecordTypeCode
            Get
                Return Getter("RecordTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("RecordTypeCode", Value)
            End Set
        End Property

        Public Property RecordTypeCodeString As String Implements ILockBoxMapReceiptType.RecordTypeCodeString
            Get
                ' Reads the same stored name as RecordTypeCode, passing an extra True to Getter,
                ' and returns the result as a String, so both properties reflect one stored value.
                Return Getter("RecordTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' The lookup list is reached through the current RecordTypeCode, so a code must
                ' already be set before this setter is used. For example, with a code present, the
                ' text is looked up in RecordTypeCode.List, converted by ToCodeObject and stored
                ' through the RecordTypeCode setter, which changes both properties at once.
                RecordTypeCode = RecordTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        <Description("Map Id Required."), _
Category("Key Attributes"), _
DisplayName("Receipt Type Code")> _
        Public Overridable Property ReceiptTypeCode As ICode Implements ILockBoxMapReceiptType.ReceiptTypeCode
            Get
                Return Getter("ReceiptTypeCode")
            End Get
            Set(ByVal Value As ICode)
                Setter("ReceiptTypeCode", Value)
            End Set
        End Property

        Public Property ReceiptTypeCodeString As String Implements ILockBoxMapReceiptType.ReceiptTypeCodeString
            Get
                Return Getter("ReceiptTypeCode", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves through ReceiptTypeCode.List, the list of the code currently held, not
                ' through ReceiptTypeCodeList, so it also needs ReceiptTypeCode to be set before
                ' it runs.
                ReceiptTypeCode = ReceiptTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' The audit properties have no Set block, so this class only reads these values.
        ''' </summary>
        <Description("Added By."), _
Category("Audit"), _
DisplayName("Added By")> _
        Public Overridable ReadOnly Property AddedBy As String Implements ILockBoxMapReceiptType.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        <Description("Added On."), _
Category("Audit"), _
DisplayName("Added On")> _
        Public Overridable ReadOnly Property AddedOn As Date Implements ILockBoxMapReceiptType.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        <Description("Changed By."), _
Category("Audit"), _
DisplayName("Changed By")> _
        Public Overridable ReadOnly Property ChangedBy As String Implements ILockBoxMapReceiptType.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        <Description("Changed On."), _
Category("Audit"), _
DisplayName("Changed On")> _
        Public Overridable ReadOnly Property ChangedOn As Date Implements ILockBoxMapReceiptType.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        <Description("Concurrency Id Required."), _
Category("Key Attributes"), _
DisplayName("Concurrency Id")> _
        Public Overridable ReadOnly Property ConcurrencyId As Long Implements ILockBoxMapReceiptType.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' A plain string stored under its own name, with no code-list lookup, unlike the two ICode
        ''' properties.
        ''' </summary>
        <Description("Bank Receipt Type."), _
Category("Key Attributes"), _
DisplayName("Bank Receipt Type")> _
        Public Overridable Property BankReceiptType As String Implements ILockBoxMapReceiptType.BankReceiptType
            Get
                Return Getter("BankReceiptType")
            End Get
            Set(ByVal Value As String)
                Setter("BankReceiptType", Value)
            End Set
        End Property

        <Description("Receipt Type Code List login required."), _
Browsable(False), _
        Category("Associations")> _
        Public Overridable ReadOnly Property ReceiptTypeCodeList As ICodeList Implements ILockBoxMapReceiptType.ReceiptTypeCodeList
            Get
                ' Returns the Friend field directly instead of calling Getter, so this list is not
                ' one of the named stored values.
                Return _ReceiptTypeCodeList
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Builds the binding descriptor list from the API type mapped to ILockBoxMapReceiptType,
        ''' keeping only bindable properties, and orders it by the names below.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributes() As Attribute
            Dim properties As PropertyDescriptorCollection
            ' The upper bound is 8, so there are nine slots at indices 0 through 8, and every slot
            ' is filled below.
            Dim sortOrder(8) As String
            attributes = New Attribute(0) {}
            sortOrder(0) = "MapId"
            sortOrder(1) = "RecordTypeCode"
            sortOrder(2) = "ReceiptTypeCode"
            sortOrder(3) = "AddedBy"
            sortOrder(4) = "AddedOn"
            sortOrder(5) = "ChangedBy"
            sortOrder(6) = "ChangedOn"
            sortOrder(7) = "ConcurrencyId"
            ' BankReceiptType is placed last in the order even though it is declared after
            ' ConcurrencyId among the properties.
            sortOrder(8) = "BankReceiptType"
            attributes(0) = New BindableAttribute(True)
            properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ILockBoxMapReceiptType)), attributes)
            ' Sort puts the nine named properties first in this order and any other returned
            ' descriptors after them, such as ReceiptTypeCodeList if it passes the filter.
            Return properties.Sort(sortOrder)
        End Function

    End Class

End Namespace
