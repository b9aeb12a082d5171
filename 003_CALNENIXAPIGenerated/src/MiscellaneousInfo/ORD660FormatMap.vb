' Represents one ORD660 format map row as a business object. Every stored value is read and
' written through the inherited Getter and Setter by property name, so these names must match the
' Name entries in the schema that ORD660FormatMaps builds. The audit and concurrency values are
' read-only. Each of the three lookup keys comes as an ICode property plus a String twin over the
' same field. SubsystemList returns a Friend field instead, and the shared PropertyDescriptors
' gives data binding the bindable properties in a fixed order.
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo

  <Serializable(),
  System.ComponentModel.Description("ORD660 Format Map")>
  Public Class ORD660FormatMap
    Inherits BusinessObject
    Implements IORD660FormatMap

#Region " Public Interface "

    ''' <summary>
    ''' Every constructor only forwards to BusinessObject; the Container overload passes Nothing as
    ''' the row, so an item made that way starts without a DataRow.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection type this item belongs in, which ties the item to ORD660FormatMaps and
    ''' the schema built there.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(ORD660FormatMaps)
      End Get
    End Property

#End Region

    Public Overridable ReadOnly Property AddedBy() As String Implements IORD660FormatMap.AddedBy
      Get
        Return CType(Getter("AddedBy"), System.String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IORD660FormatMap.AddedOn
      Get
        Return CType(Getter("AddedOn"), System.DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IORD660FormatMap.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), System.String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IORD660FormatMap.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), System.DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IORD660FormatMap.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), System.Int64)
      End Get
    End Property

    ''' <summary>
    ''' The getter and setter use the same field name, which must match the schema entry named
    ''' OrganizationID, key part 1 of the record.
    ''' </summary>
    Public Overridable Property OrganizationID() As ICode Implements IORD660FormatMap.OrganizationID
      Get
        Return CType(Getter("OrganizationID"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("OrganizationID", Value)
      End Set
    End Property

    ''' <summary>
    ''' Provides access to the value of the underlying lookup.
    ''' </summary>
    ''' <value>The string value for the `ICode` of `OrganizationID`</value>
    ''' <returns>String</returns>
    Public Property OrganizationIDString() As String Implements IORD660FormatMap.OrganizationIDString
      Get
        ' Reads the same OrganizationID field as the ICode property, but passes True as Getter's
        ' second argument and casts to String, so the two views never hold separate values.
        Return CType(Getter("OrganizationID", True), System.String)
      End Get
      Set(ByVal Value As String)
        ' Looks the text up in the List of the current OrganizationID code and assigns the result
        ' through the ICode setter, so a current code must be present to reach the list;
        ' OrganizationUnitIDString and OutputTypeString follow the same pattern.
        OrganizationID = OrganizationID.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property OrganizationUnitID() As ICode Implements IORD660FormatMap.OrganizationUnitID
      Get
        Return CType(Getter("OrganizationUnitID"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("OrganizationUnitID", Value)
      End Set
    End Property

    ''' <summary>
    ''' Provides access to the value of the underlying lookup.
    ''' </summary>
    ''' <value>The string value for the `ICode` of `OrganizationUnitID`</value>
    ''' <returns>String</returns>
    Public Property OrganizationUnitIDString() As String Implements IORD660FormatMap.OrganizationUnitIDString
      Get
        Return CType(Getter("OrganizationUnitID", True), System.String)
      End Get
      Set(ByVal Value As String)
        OrganizationUnitID = OrganizationUnitID.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property OutputType() As ICode Implements IORD660FormatMap.OutputType
      Get
        Return CType(Getter("OutputType"), CALNENIX.API.Core.ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("OutputType", Value)
      End Set
    End Property

    ''' <summary>
    ''' Provides access to the value of the underlying lookup.
    ''' </summary>
    ''' <value>The string value for the `ICode` of `OutputType`</value>
    ''' <returns>String</returns>
    Public Property OutputTypeString() As String Implements IORD660FormatMap.OutputTypeString
      Get
        Return CType(Getter("OutputType", True), System.String)
      End Get
      Set(ByVal Value As String)
        OutputType = OutputType.List(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property ReportDefinitionFile() As String Implements IORD660FormatMap.ReportDefinitionFile
      Get
        Return CType(Getter("ReportDefinitionFile"), System.String)
      End Get
      Set(ByVal Value As String)
        Setter("ReportDefinitionFile", Value)
      End Set
    End Property

    Public Overridable Property Subsystem() As String Implements IORD660FormatMap.Subsystem
      Get
        Return CType(Getter("Subsystem"), System.String)
      End Get
      Set(ByVal Value As String)
        Setter("Subsystem", Value)
      End Set
    End Property

    ''' <summary>
    ''' Backing field for SubsystemList, visible to the whole assembly; nothing in this class
    ''' assigns it, and unlike the other properties it is not read through Getter.
    ''' </summary>
    Friend _SubsystemList As ICodeList
    Public Overridable ReadOnly Property SubsystemList() As CALNENIX.API.Core.ICodeList Implements IORD660FormatMap.SubsystemList
      Get
        Return _SubsystemList
      End Get
    End Property

#Region " Property Descriptors "

    ''' <summary>
    ''' Builds the descriptor list used for binding from the properties that App.TypeCache reports
    ''' for the API type registered for IORD660FormatMap, then reorders them.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Ten slots, indices 0 to 9, one per property in display order; SubsystemList is not part of
      ' this fixed order.
      Dim propertyNames(9) As String
      Dim attributes(0) As System.Attribute
      propertyNames(0) = "AddedBy"
      propertyNames(1) = "AddedOn"
      propertyNames(2) = "ChangedBy"
      propertyNames(3) = "ChangedOn"
      propertyNames(4) = "ConcurrencyId"
      propertyNames(5) = "OrganizationID"
      propertyNames(6) = "OrganizationUnitID"
      propertyNames(7) = "OutputType"
      propertyNames(8) = "ReportDefinitionFile"
      propertyNames(9) = "Subsystem"
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' The single attribute filter keeps only properties marked Bindable(True), and the type is
      ' resolved through App.GetAPITypeForInterface, so it describes whichever type App maps to
      ' the interface.
      Dim Descriptors As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IORD660FormatMap)), attributes)
      ' Sort with a name array puts the named properties first in the order above, e.g. AddedBy at
      ' position 0 and Subsystem at 9, with any others after them.
      Return Descriptors.Sort(propertyNames)
    End Function

#End Region


  End Class

End Namespace
