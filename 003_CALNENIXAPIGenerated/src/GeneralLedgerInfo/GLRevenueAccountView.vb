' Exposes one general-ledger revenue account view record as a business object whose values are
' held by the base class and read by column name through Getter. Nine string properties are
' read-only, and only ActiveFlag can be written, through Setter. Every constructor just forwards
' its arguments to the base class. ContainerType ties the record to its list type, and
' PropertyDescriptors gives data binding a fixed column order.
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace GeneralLedgerInfo
    <Serializable()>
    <Description("GL Revenue Account View")>
    Public Class GLRevenueAccountView
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView

#Region " Class Implementation "

Public Sub New()
  MyBase.New
End Sub


Public Sub New(ByVal Container As IBusinessObjectCollection)
  ' Casting Nothing to DataRow picks the base constructor that takes a container and a row,
  ' passing no row.
  MyBase.New(Container, CType(Nothing, DataRow))
End Sub


Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
  MyBase.New(Container, Row)
End Sub


Public Sub New(ByVal Schema As ISchema)
  MyBase.New(Schema)
End Sub


''' <summary>
''' Deserialization constructor; the base class rebuilds the record from info and context.
''' </summary>
Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
  MyBase.New(info, context)
End Sub


Public Overrides ReadOnly Property ContainerType As Type
  Get
    ' Reports GLRevenueAccountViewList as the collection type for records of this class.
    Return GetType(GLRevenueAccountViewList)
  End Get
End Property


''' <summary>
''' Each property passes its own name to Getter as the column name, the same names
''' PropertyDescriptors orders by.
''' </summary>
Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.OrganizationId
  Get
    Return CStr(Getter("OrganizationId"))
  End Get
End Property


Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.OrganizationUnitId
  Get
    Return CStr(Getter("OrganizationUnitId"))
  End Get
End Property


Public Overridable ReadOnly Property Subsystem As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.Subsystem
  Get
    Return CStr(Getter("Subsystem"))
  End Get
End Property


Public Overridable ReadOnly Property RevenueAccount As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.RevenueAccount
  Get
    Return CStr(Getter("RevenueAccount"))
  End Get
End Property


Public Overridable ReadOnly Property RevAccountDescription As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.RevAccountDescription
  Get
    Return CStr(Getter("RevAccountDescription"))
  End Get
End Property


Public Overridable ReadOnly Property RevCompanyNumber As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.RevCompanyNumber
  Get
    Return CStr(Getter("RevCompanyNumber"))
  End Get
End Property


Public Overridable ReadOnly Property DeferredAccount As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.DeferredAccount
  Get
    Return CStr(Getter("DeferredAccount"))
  End Get
End Property


Public Overridable ReadOnly Property DefinitionAccountDescription As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.DefinitionAccountDescription
  Get
    Return CStr(Getter("DefinitionAccountDescription"))
  End Get
End Property


Public Overridable ReadOnly Property DefinitionCompanyNumber As String Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.DefinitionCompanyNumber
  Get
    Return CStr(Getter("DefinitionCompanyNumber"))
  End Get
End Property


''' <summary>
''' ActiveFlag reads and writes the same column name, so a value given to Setter is what Getter
''' later returns.
''' </summary>
Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView.ActiveFlag
  Get
    Return CBool(Getter("ActiveFlag"))
  End Get
  Set(ByVal Value As Boolean)
    Setter("ActiveFlag", Value)
  End Set
End Property


Public Shared Function PropertyDescriptors() as System.ComponentModel.PropertyDescriptorCollection
  ' An upper bound of 9 gives ten slots, one per name listed below.
  Dim column(9) as string
  Dim att(0) as System.Attribute
column(0)="OrganizationId"
column(1)="OrganizationUnitId"
column(2)="Subsystem"
column(3)="RevenueAccount"
column(4)="RevAccountDescription"
column(5)="RevCompanyNumber"
column(6)="DeferredAccount"
column(7)="DefinitionAccountDescription"
column(8)="DefinitionCompanyNumber"
column(9)="ActiveFlag"
att(0)= new BindableAttribute(true)
' Resolves the API type for the interface and asks TypeCache for its properties with a
' BindableAttribute(true) attribute. Sort then places the listed names first in array order, so
' OrganizationId comes first and ActiveFlag tenth.
Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountView)), att).Sort(column)
End Function

#End Region

    End Class
End Namespace
