' Represents one row of the fund raising event registrants view as a business object. Each
' column-backed property reads and writes through the base Getter and Setter. The key it uses is
' the property name that FundRaisingEventRegistrantsViewList gives it in its schema, so the names
' in both files must stay in step. CreditAmount is the exception and lives in a plain field.
' ContainerType ties the item to that list class. The shared PropertyDescriptors supplies the
' bindable properties in a fixed order, and the list's own PropertyDescriptors picks it up by
' reflection.
#Region "Imports"

Imports CALNENIX.Enumerations.TypeCache
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization


#End Region

Namespace FundRaisingInfo

#Region " Fund Raising Event Registrants View "

    ''' <summary>
    ''' Fund Raising Event Registrants View
    ''' </summary>
    <Serializable(), ComponentModel.Description("Fund Raising Event Registrants View")> _
    Public Class FundRaisingEventRegistrantsView
        Inherits BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView

        ''' <summary>
        ''' Backing store for CreditAmount. It never passes through Getter or Setter, and the list
        ''' schema gives CreditAmount no column name. Friend lets other code in the assembly set it
        ''' directly.
        ''' </summary>
        Friend _CreditAmount As Decimal

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            ' Passes Nothing as the row, whereas the next overload hands a DataRow to the base.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, needed so the Serializable object can be rebuilt from
        ''' SerializationInfo; it hands the stream data to the base.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Override the base class to declare the type of the collection class that will contain the derived class.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' The base uses this to learn which collection class holds items of this type, so
                ' it must name the list class for this view.
                Return GetType(FundRaisingEventRegistrantsViewList)
            End Get
        End Property

#Region " Properties Implementation "

        Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.MasterCustomerId
            Get
                ' CStr converts the stored value. The key "MasterCustomerId" matches the schema
                ' Name, not the column name MASTER_CUSTOMER_ID.
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal value As String)
                Setter("MasterCustomerId", value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.SubCustomerId
            Get
                ' The schema for this key limits the value to -999 through 999.
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal value As Integer)
                Setter("SubCustomerId", value)
            End Set
        End Property

        Public Overridable Property LabelName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.LabelName
            Get
                Return CStr(Getter("LabelName"))
            End Get
            Set(ByVal value As String)
                Setter("LabelName", value)
            End Set
        End Property

        Public Overridable Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.FundRaisingEventDetailId
            Get
                Return CLng(Getter("FundRaisingEventDetailId"))
            End Get
            Set(ByVal value As Long)
                Setter("FundRaisingEventDetailId", value)
            End Set
        End Property

        Public Overridable Property EventName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.EventName
            Get
                Return CStr(Getter("EventName"))
            End Get
            Set(ByVal value As String)
                Setter("EventName", value)
            End Set
        End Property

        Public Overridable Property CreditAmount() As Decimal Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.CreditAmount
            Get
                ' Returns the field rather than a stored column value, so a change here never goes
                ' through Setter.
                Return _CreditAmount
            End Get
            Set(ByVal value As Decimal)
                _CreditAmount = value
            End Set
        End Property

        Public Overridable Property FundRaisingEventRegistrantId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.FundRaisingEventRegistrantId
            Get
                Return CLng(Getter("FundRaisingEventRegistrantId"))
            End Get
            Set(ByVal value As Long)
                Setter("FundRaisingEventRegistrantId", value)
            End Set
        End Property

        Public Overridable ReadOnly Property WalkerTransactions() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView.WalkerTransactions
            Get
                ' Read-only. The child list comes from Getter under the WalkerTransactions entry,
                ' which the list schema defines as a one-to-many relationship on registrant id.
                Return CType(Getter("WalkerTransactions"), CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList)
            End Get
        End Property


#End Region

#Region " Define any custom property descriptors here in separate partial class "

        ''' <summary>
        ''' Define the "Default" property descriptor collection for this object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            'Declare Variables
            Dim attr(0) As System.Attribute
            ' Upper bound 5 gives six slots, indexes 0 through 5, so adding a name means raising
            ' this bound.
            Dim propertyNames(5) As String

            'Initialize Attributes
            attr(0) = New ComponentModel.BindableAttribute(True)

            'Define properties that are Bindable
            propertyNames(0) = "MasterCustomerId"
            propertyNames(1) = "SubCustomerId"
            propertyNames(2) = "LabelName"
            propertyNames(3) = "FundRaisingEventDetailId"
            propertyNames(4) = "EventName"
            ' CreditAmount and WalkerTransactions are not named here, so if they are in the
            ' bindable set they sort after these six.
            propertyNames(5) = "FundRaisingEventRegistrantId"

            'Get the Type Definition for the object
            Dim typeDef As System.ComponentModel.PropertyDescriptorCollection = _
                [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsView)), attr)

            ' PropertyDescriptorCollection.Sort places the named properties first, in array order,
            ' and orders any others by the default sort, usually alphabetical. It returns a new
            ' collection.
            Return typeDef.Sort(propertyNames)

        End Function

#End Region

    End Class

#End Region

End Namespace
