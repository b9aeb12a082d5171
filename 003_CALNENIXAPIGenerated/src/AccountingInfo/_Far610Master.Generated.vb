' Exposes one row of a Far610 master record as a typed business object, reading and writing each
' column by name through the base class's Getter and Setter. Each constructor passes its container
' collection, data row, schema or serialization data straight to BusinessObject. ContainerType
' ties each instance to the Far610Masters collection type. The audit and concurrency columns are
' read-only here, and Details returns the related IFar610Details through the same Getter.
' PropertyDescriptors supplies the bindable properties in a fixed order for data binding.
Option Explicit On
Option Strict On
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Namespace AccountingInfo

    <System.Serializable(),
    System.ComponentModel.Description("Far610 Master")>
    Public Class Far610Master
        Inherits BusinessObject
        Implements CALNENIX.API.AccountingInfo.IFar610Master


        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection but passes Nothing for the row, so no existing
        ''' DataRow backs it through this constructor.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow that belongs to the given container, so the property getters
        ''' read values already present in that row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor: forwards info and context to BusinessObject so a serialized
        ''' instance is rebuilt through the base class's handling.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names the collection type that holds these objects, so BusinessObject can tell
                ' which container class pairs with this item.
                Return GetType(Far610Masters)
            End Get
        End Property


        Public Overridable Property Far610MasterId() As Long Implements CALNENIX.API.AccountingInfo.IFar610Master.Far610MasterId
            Get
                ' The string key must match the column name exactly. If Getter returns Nothing,
                ' CType turns it into 0 for a Long rather than throwing.
                Return CType(Getter("Far610MasterId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("Far610MasterId", Value)
            End Set
        End Property

        Public Overridable Property ReportingJobId() As Long Implements CALNENIX.API.AccountingInfo.IFar610Master.ReportingJobId
            Get
                Return CType(Getter("ReportingJobId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("ReportingJobId", Value)
            End Set
        End Property

        Public Overridable Property BillMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IFar610Master.BillMasterCustomerId
            Get
                ' For a String, CType leaves Nothing as Nothing, so callers should expect a null
                ' customer id when the column has no value.
                Return CType(Getter("BillMasterCustomerId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("BillMasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property BillSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IFar610Master.BillSubCustomerId
            Get
                Return CType(Getter("BillSubCustomerId"), Integer)
            End Get
            Set(ByVal Value As Integer)
                Setter("BillSubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property BaseBalanceAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Master.BaseBalanceAmount
            Get
                Return CType(Getter("BaseBalanceAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseBalanceAmount", Value)
            End Set
        End Property

        Public Overridable Property BaseBalance1() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Master.BaseBalance1
            Get
                Return CType(Getter("BaseBalance1"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseBalance1", Value)
            End Set
        End Property

        Public Overridable Property BaseBalance2() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Master.BaseBalance2
            Get
                Return CType(Getter("BaseBalance2"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseBalance2", Value)
            End Set
        End Property

        Public Overridable Property BaseBalance3() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Master.BaseBalance3
            Get
                Return CType(Getter("BaseBalance3"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseBalance3", Value)
            End Set
        End Property

        Public Overridable Property BaseBalance4() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Master.BaseBalance4
            Get
                Return CType(Getter("BaseBalance4"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseBalance4", Value)
            End Set
        End Property

        Public Overridable Property BaseBalance5() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Master.BaseBalance5
            Get
                Return CType(Getter("BaseBalance5"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("BaseBalance5", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AccountingInfo.IFar610Master.AddedBy
            Get
                ' The audit properties have no Set accessor, so callers of this class cannot
                ' assign them through these properties.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AccountingInfo.IFar610Master.AddedOn
            Get
                ' If Getter returns Nothing, CType to Date yields Date.MinValue rather than
                ' raising an error.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AccountingInfo.IFar610Master.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AccountingInfo.IFar610Master.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AccountingInfo.IFar610Master.ConcurrencyId
            Get
                ' Read-only, so callers cannot change this value through the property, unlike the
                ' editable columns above.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        Public Overridable ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IFar610Details Implements CALNENIX.API.AccountingInfo.IFar610Master.Details
            Get
                ' Goes through the same Getter by name as the scalar columns, but returns a
                ' related IFar610Details rather than a column value.
                Return CType(Getter("Details"), CALNENIX.API.AccountingInfo.IFar610Details)
            End Get
        End Property


        ''' <summary>
        ''' Shared and declared with Overloads, so it is called on the type itself and stands beside
        ''' any PropertyDescriptors the base class declares.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' A VB array bound of 14 gives 15 slots, indexes 0 to 14, one for each name assigned
            ' below.
            Dim Names(14) As String
            ' A bound of 0 gives a single slot, which holds the Bindable filter set below.
            Dim Attributes(0) As Attribute

            Names(0) = "Far610MasterId"
            Names(1) = "ReportingJobId"
            Names(2) = "BillMasterCustomerId"
            Names(3) = "BillSubCustomerId"
            Names(4) = "BaseBalanceAmount"
            Names(5) = "BaseBalance1"
            Names(6) = "BaseBalance2"
            Names(7) = "BaseBalance3"
            Names(8) = "BaseBalance4"
            Names(9) = "BaseBalance5"
            Names(10) = "AddedBy"
            Names(11) = "AddedOn"
            Names(12) = "ChangedBy"
            Names(13) = "ChangedOn"
            Names(14) = "ConcurrencyId"


            ' Only properties marked Bindable(True) pass this filter, so properties without that
            ' attribute are left out of the result.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' Resolves the concrete API type for IFar610Master, fetches its filtered properties
            ' from the type cache, and orders them by Names. Details is not in Names, so if it
            ' passes the filter it is placed after the 15 listed properties.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IFar610Master)), Attributes).Sort(Names)
        End Function

    End Class

End Namespace
