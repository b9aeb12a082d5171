' Represents one currency record whose values live in the base business object and are reached by
' property name through Getter and Setter. Each name string must match a Name defined in
' ApplicationCurrencies.InitializeSchema. Code, description, number, symbol, precision and CCP
' code are writable. The audit fields, the concurrency id and the three child lists are read-only.
' ContainerType ties the item back to its collection type, and PropertyDescriptors supplies a
' fixed order of bindable properties for display.
Option Explicit On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Exceptions

Namespace ApplicationInfo

    <Serializable(), Description("Application Currency")>
    Public Class ApplicationCurrency
        Inherits BusinessObject
        Implements CALNENIX.API.ApplicationInfo.IApplicationCurrency

#Region "  "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passing Nothing as the row gives an item attached to a container but with no data row
        ''' behind it.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Used when an item is built from an existing DataRow inside its container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds an item directly from a schema, without a container.
        ''' </summary>
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "  Business Methods  "

        ''' <summary>
        ''' Reports ApplicationCurrencies as the collection type that holds this item, matching the
        ''' collection's own schema and type setup.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(ApplicationCurrencies)
            End Get
        End Property

#End Region

#Region "  Property Access  "

        ''' <summary>
        ''' The string "CurrencyCode" must equal the schema property Name exactly; renaming one
        ''' without the other breaks the lookup for this property.
        ''' </summary>
        Public Overridable Property CurrencyCode() As String Implements IApplicationCurrency.CurrencyCode
            Get
                Return CType(Getter("CurrencyCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CurrencyCode", Value)
            End Set
        End Property

        Public Overridable Property Description() As String Implements IApplicationCurrency.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property CurrencyNumber() As String Implements IApplicationCurrency.CurrencyNumber
            Get
                Return CType(Getter("CurrencyNumber"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CurrencyNumber", Value)
            End Set
        End Property

        Public Overridable Property CurrencySymbol() As String Implements IApplicationCurrency.CurrencySymbol
            Get
                Return CType(Getter("CurrencySymbol"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CurrencySymbol", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties have no setter, so through this class their values are only read
        ''' via Getter.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IApplicationCurrency.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IApplicationCurrency.AddedOn
            Get
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IApplicationCurrency.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IApplicationCurrency.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        ''' <summary>
        ''' The concurrency id is read-only here; its 0 to 999,999,999,999 range is defined in the
        ''' collection's schema.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IApplicationCurrency.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' The child collection is fetched through Getter by its schema name; there is no setter,
        ''' so callers work with the returned collection rather than replace it.
        ''' </summary>
        Public Overridable ReadOnly Property Countries() As CALNENIX.API.ApplicationInfo.IApplicationCountries Implements CALNENIX.API.ApplicationInfo.IApplicationCurrency.Countries
            Get
                Return CType(Getter("Countries"), CALNENIX.API.ApplicationInfo.IApplicationCountries)
            End Get
        End Property

        ''' <summary>
        ''' Exchange rates are the child collection linked to this currency through BaseCurrencyCode
        ''' in the schema.
        ''' </summary>
        Public Overridable ReadOnly Property ExchangeRates() As CALNENIX.API.ApplicationInfo.IApplicationExchangeRates Implements CALNENIX.API.ApplicationInfo.IApplicationCurrency.ExchangeRates
            Get
                Return CType(Getter("ExchangeRates"), CALNENIX.API.ApplicationInfo.IApplicationExchangeRates)
            End Get
        End Property

        ''' <summary>
        ''' The schema limits this value to 0 through 2 with a default of 2; this property passes
        ''' values straight to Setter.
        ''' </summary>
        Public Overridable Property CurrencyPrecision() As Decimal Implements CALNENIX.API.ApplicationInfo.IApplicationCurrency.CurrencyPrecision
            Get
                Return CType(Getter("CurrencyPrecision"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("CurrencyPrecision", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property Organizations() As CALNENIX.API.ApplicationInfo.IApplicationOrganizations Implements CALNENIX.API.ApplicationInfo.IApplicationCurrency.Organizations
            Get
                Return CType(Getter("Organizations"), CALNENIX.API.ApplicationInfo.IApplicationOrganizations)
            End Get
        End Property

        Public Overridable Property CCPCurrencyCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationCurrency.CCPCurrencyCode
            Get
                Return CType(Getter("CCPCurrencyCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CCPCurrencyCode", Value)
            End Set
        End Property

#End Region

#Region "  Business Method Overloads  "

        ''' <summary>
        ''' Both overloads throw NotImplementedException at this level, so a call only succeeds on a
        ''' subclass that overrides them; both are declared Overridable.
        ''' </summary>
        Public Overridable Function GetCurrentExchangeRate(ByVal ReferenceCurrencyCode As String) As IApplicationExchangeRate Implements IApplicationCurrency.GetCurrentExchangeRate
            Throw New NotImplementedException(" GetCurrentExchangeRate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function GetCurrentExchangeRate(ByVal ReferenceCurrencyCode As String, ByVal ReferenceDate As Date) As IApplicationExchangeRate Implements IApplicationCurrency.GetCurrentExchangeRate
            Throw New NotImplementedException(" GetCurrentExchangeRate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

#End Region

#Region "  Schema  "

        ''' <summary>
        ''' Takes the properties carrying Bindable(True) from the application's type cache for the
        ''' resolved item type, then sorts them by the listed names. The order follows the schema's
        ''' value properties, and the three child lists are not named in it.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Return Global.CALNENIX.Global.App.TypeCache.GetProperties(Global.CALNENIX.Global.App.GetAPITypeForInterface(GetType(IApplicationCurrency)) _
                 , New Attribute() {New BindableAttribute(True)}).Sort(New String() {"CurrencyCode" _
                                 , "Description" _
                                 , "CurrencyNumber" _
                                 , "CurrencySymbol" _
                                 , "AddedBy" _
                                 , "AddedOn" _
                                 , "ChangedBy" _
                                 , "ChangedOn" _
                                 , "ConcurrencyId" _
                                 , "CurrencyPrecision" _
                                 , "CCPCurrencyCode"})

        End Function

#End Region

    End Class

End Namespace
