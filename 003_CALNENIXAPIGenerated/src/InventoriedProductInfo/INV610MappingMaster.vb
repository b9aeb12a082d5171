' Exposes one mapping-master record as a bindable business object. Every property reads and writes
' through the base class's Getter and Setter, keyed by the property name, so the record's storage
' and change tracking stay in BusinessObject. Each code-typed field has an ICode property and a
' String twin over the same stored value. The audit fields, ConcurrencyId and the Details child
' list are read-only. The shared PropertyDescriptors function gives data binding the resolved API
' type's properties in a fixed column order.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.InventoriedProductInfo
Imports CALNENIX.Enumerations
Imports System.Reflection

Namespace InventoriedProductInfo
  ''' <summary>
  ''' The class's own storage is limited to what BusinessObject holds, and the Description text is
  ''' the caption that design-time tools show.
  ''' </summary>
  <Serializable(), Description("INV610 Mapping Master")>
  Public Class INV610MappingMaster : Inherits BusinessObject : Implements IINV610MappingMaster

#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' A row of Nothing creates an object that is attached to a collection but not yet bound to any
    ''' data row.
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

    'Serialization support
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
          ByVal context As System.Runtime.Serialization.StreamingContext)
      ' This constructor is required so that the Serializable object can be rebuilt from a
      ' SerializationInfo stream.
      MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType As System.Type
      Get
        ' Ties this item to its collection type, so the framework can create or locate the owning
        ' INV610MappingMasters list for it.
        Return GetType(INV610MappingMasters)
      End Get
    End Property


#Region " Properties "

    <EditorAttribute("CALNENIX.Core.CodeEditor", "System.Drawing.Design.UITypeEditor")>
    Public Overridable Property FileFormatCode As ICode Implements IINV610MappingMaster.FileFormatCode
      Get
        Return DirectCast(Getter("FileFormatCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("FileFormatCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Reads the same stored FileFormatCode field as the ICode property, using Getter's
    ''' two-argument form, and converts the result with CStr.
    ''' </summary>
    Public Property FileFormatCodeString As String Implements IINV610MappingMaster.FileFormatCodeString
      Get
        Return CStr(Getter("FileFormatCode", True))
      End Get
      Set(Value As String)
        ' The lookup list comes from the code object currently held in FileFormatCode, so the
        ' property must already hold a code before a string can be assigned. The other String
        ' setters follow the same rule.
        FileFormatCode = FileFormatCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    <EditorAttribute("CALNENIX.Core.CodeEditor", "System.Drawing.Design.UITypeEditor")>
    Public Overridable Property DelimiterCode As ICode Implements IINV610MappingMaster.DelimiterCode
      Get
        Return DirectCast(Getter("DelimiterCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("DelimiterCode", Value)
      End Set
    End Property
    Public Property DelimiterCodeString As String Implements IINV610MappingMaster.DelimiterCodeString
      Get
        Return CStr(Getter("DelimiterCode", True))
      End Get
      Set(Value As String)
        DelimiterCode = DelimiterCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    <EditorAttribute("CALNENIX.Core.CodeEditor", "System.Drawing.Design.UITypeEditor")>
    Public Overridable Property EnclosedByCode As ICode Implements IINV610MappingMaster.EnclosedByCode
      Get
        Return DirectCast(Getter("EnclosedByCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("EnclosedByCode", Value)
      End Set
    End Property
    Public Property EnclosedByCodeString As String Implements IINV610MappingMaster.EnclosedByCodeString
      Get
        Return CStr(Getter("EnclosedByCode", True))
      End Get
      Set(Value As String)
        EnclosedByCode = EnclosedByCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' CDec turns the stored value into a Decimal, so a field length such as 10 comes back as 10D.
    ''' </summary>
    Public Overridable Property FixedFieldLength As System.Decimal Implements IINV610MappingMaster.FixedFieldLength
      Get
        Return CDec(Getter("FixedFieldLength"))
      End Get
      Set(ByVal Value As System.Decimal)
        Setter("FixedFieldLength", Value)
      End Set
    End Property

    <EditorAttribute("CALNENIX.Core.CodeEditor", "System.Drawing.Design.UITypeEditor")>
    Public Overridable Property DateFormatCode As ICode Implements IINV610MappingMaster.DateFormatCode
      Get
        Return DirectCast(Getter("DateFormatCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("DateFormatCode", Value)
      End Set
    End Property
    Public Property DateFormatCodeString As String Implements IINV610MappingMaster.DateFormatCodeString
      Get
        Return CStr(Getter("DateFormatCode", True))
      End Get
      Set(Value As String)
        DateFormatCode = DateFormatCode.List.Item(Value).ToCodeObject
      End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy and ChangedOn have no setters, so callers can only read them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As System.String Implements IINV610MappingMaster.AddedBy
      Get
        Return CStr(Getter("AddedBy"))
      End Get

    End Property

    Public Overridable ReadOnly Property AddedOn As System.DateTime Implements IINV610MappingMaster.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get

    End Property

    Public Overridable ReadOnly Property ChangedBy As System.String Implements IINV610MappingMaster.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get

    End Property

    Public Overridable ReadOnly Property ChangedOn As System.DateTime Implements IINV610MappingMaster.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get

    End Property

    ''' <summary>
    ''' This is a read-only Long that comes from the stored record and cannot be set through this
    ''' API.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements IINV610MappingMaster.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get

    End Property

    ''' <summary>
    ''' Only a getter is exposed, so callers change the contents of the returned child collection
    ''' but cannot swap the collection itself.
    ''' </summary>
    Public Overridable ReadOnly Property Details As IINV610MappingDetails Implements IINV610MappingMaster.Details
      Get
        Return DirectCast(Getter("Details"), IINV610MappingDetails)
      End Get

    End Property

    ''' <summary>
    ''' WarehouseId, OrganizationUnitId and OrganizationId are plain string fields that pass
    ''' straight through to Setter with no conversion.
    ''' </summary>
    Public Overridable Property WarehouseId As System.String Implements IINV610MappingMaster.WarehouseId
      Get
        Return CStr(Getter("WarehouseId"))
      End Get
      Set(ByVal Value As System.String)
        Setter("WarehouseId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As System.String Implements IINV610MappingMaster.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set(ByVal Value As System.String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId As System.String Implements IINV610MappingMaster.OrganizationId
      Get
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal Value As System.String)
        Setter("OrganizationId", Value)
      End Set
    End Property
#End Region

#Region "Arrays"

#End Region

#Region "Default Properties"

#End Region

#Region "Private Properties and Methods"
    ''' <summary>
    ''' Returns a property descriptor collection containing descriptors
    ''' for each property exposed on the business object class
    ''' </summary>
    ''' <returns>Populated collection of <see cref="PropertyDescriptor"></see></returns>
    ''' <remarks>
    ''' This method adds the <see cref="BindableAttribute"></see>(True) to the set
    ''' of attributes assigned to each returned property descriptor. When the returned
    ''' collection is complete, it is sorted in the order specified by the the 
    ''' column list in this method.
    ''' </remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim AddIns() As Attribute
      ' Declaring the array with an upper bound of 12 gives 13 slots, one for each scalar
      ' property. Details is not listed, so Sort places it after the named columns.
      Dim columns(12) As String
      ReDim AddIns(0)
      columns(0) = "FileFormatCode"
      columns(1) = "DelimiterCode"
      columns(2) = "EnclosedByCode"
      columns(3) = "FixedFieldLength"
      columns(4) = "DateFormatCode"
      columns(5) = "AddedBy"
      columns(6) = "AddedOn"
      columns(7) = "ChangedBy"
      columns(8) = "ChangedOn"
      columns(9) = "ConcurrencyId"
      columns(10) = "WarehouseId"
      columns(11) = "OrganizationUnitId"
      columns(12) = "OrganizationId"
      ' Each descriptor that is returned gets this attribute added, which marks it as bindable for
      ' data-bound controls.
      AddIns(0) = New System.ComponentModel.BindableAttribute(True)
      ' The descriptors come from the type that App registers for IINV610MappingMaster, which may
      ' be a derived class rather than this one.
      Dim pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IINV610MappingMaster)), AddIns)
      ' PropertyDescriptorCollection.Sort puts the named columns first, in array order, and sorts
      ' any other properties alphabetically after them.
      Return pdc.Sort(columns)
    End Function
#End Region

  End Class

End Namespace
