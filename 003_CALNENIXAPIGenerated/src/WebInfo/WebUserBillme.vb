' Represents one row of the WEB_USER_BILLME table as a business object. Each interface property
' reads or writes a named value through the inherited Getter and Setter, then converts it to the
' declared type with CStr, CInt, CBool, CDate, CLng or CType. The audit and concurrency values
' have no setters, so callers can assign only the key, flag and override-code values here.
' Instances are paired with the WebUserBillmes collection, whose schema defines the columns behind
' these property names. The shared PropertyDescriptors method gives data-binding code a fixed
' column order for the same names.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Shared

Namespace WebInfo


    <Serializable(),
     [Description]("Web User Billme")>
 Public Class WebUserBillme
         Inherits BusinessObject
         Implements IWebUserBillme

#Region "Constructors/Initializers"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object is linked to its container without a DataRow;
        ''' the three-argument form below supplies one.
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
        ''' Serialization constructor; it forwards info and context to the base, which restores the
        ''' object's state.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Pairs this item with WebUserBillmes, whose InitializeSchema declares the columns that
        ''' these properties read and write.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(WebUserBillmes)
            End Get
        End Property

#End Region

#Region "Interface Properties"

        Public Overridable Property UserId() As String Implements IWebUserBillme.UserId
            Get
                ' The value is fetched by property name, not column name; the collection schema
                ' maps UserId to USER_ID.
                Return CStr(Getter("UserId"))
            End Get
            Set(ByVal Value As String)
                Setter("UserId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationId() As String Implements IWebUserBillme.OrganizationId
            Get
                Return CStr(Getter("OrganizationId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId() As String Implements IWebUserBillme.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId() As String Implements IWebUserBillme.MasterCustomerId
            Get
                Return CStr(Getter("MasterCustomerId"))
            End Get
            Set(ByVal Value As String)
                Setter("MasterCustomerId", Value)
            End Set
        End Property

        Public Overridable Property SubCustomerId() As Integer Implements IWebUserBillme.SubCustomerId
            Get
                ' The schema limits this value to -999 through 999, so the CInt conversion always
                ' fits an Integer for values inside that range.
                Return CInt(Getter("SubCustomerId"))
            End Get
            Set(ByVal Value As Integer)
                Setter("SubCustomerId", Value)
            End Set
        End Property

        Public Overridable Property AllowBillmeFlag() As Boolean Implements IWebUserBillme.AllowBillmeFlag
            Get
                Return CBool(Getter("AllowBillmeFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("AllowBillmeFlag", Value)
            End Set
        End Property

        Public Overridable Property BillmeOverrideCode() As ICode Implements IWebUserBillme.BillmeOverrideCode
            Get
                Return CType(Getter("BillmeOverrideCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("BillmeOverrideCode", Value)
            End Set
        End Property

        Public Property BillmeOverrideCodeString As String Implements IWebUserBillme.BillmeOverrideCodeString
            Get
                ' Reads the same stored BillmeOverrideCode through the two-argument Getter
                ' overload and returns it as text, so callers need not handle ICode.
                Return CStr(Getter("BillmeOverrideCode", True))
            End Get
            Set(ByVal Value As String)
                ' Resolves the text through the List of the code object the property currently
                ' holds, then stores the result through the ICode property. This depends on
                ' BillmeOverrideCode already returning an object.
                BillmeOverrideCode = BillmeOverrideCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The audit properties have no setter here. Their values come from the stored row, with
        ''' defaults declared in the collection schema.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IWebUserBillme.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IWebUserBillme.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IWebUserBillme.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IWebUserBillme.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' Read-only here; the schema gives it a default of 0 and a range of plus or minus
        ''' 999999999999, which fits in a Long.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IWebUserBillme.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

#End Region

#Region "Interface Methods"

        ''' <summary>
        ''' Always throws in this class, so a derived type must override this Overridable method to
        ''' perform the update, as the message directs.
        ''' </summary>
        Public Overridable Sub UpdateAllowBillmeFlag() Implements IWebUserBillme.UpdateAllowBillmeFlag
            Throw New NotImplementedException(" UpdateAllowBillmeFlag is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

#End Region

#Region "Generated Generic Factory Method"

        ''' <summary>
        ''' Takes the Bindable(True) properties of the type that App maps to IWebUserBillme and
        ''' sorts them into a fixed column order for binding.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            ' OrderBy starts as an empty array and is replaced below; the one-element attribute
            ' array holds the single filter attribute.
            Dim OrderBy(-1) As String
            Dim Attributes(0) As System.Attribute

            ' Names listed here come first, in this order. PropertyDescriptorCollection.Sort
            ' places any other property, such as BillmeOverrideCodeString, after them in
            ' alphabetical order.
            OrderBy = New String() {"UserId",
                                    "OrganizationId",
                                    "OrganizationUnitId",
                                    "MasterCustomerId",
                                    "SubCustomerId",
                                    "AllowBillmeFlag",
                                    "BillmeOverrideCode",
                                    "AddedBy",
                                    "AddedOn",
                                    "ChangedBy",
                                    "ChangedOn",
                                    "ConcurrencyId"}

            ' Only properties marked Bindable(True) pass this filter.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)

            PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IWebUserBillme)), Attributes).Sort(OrderBy)

        End Function

#End Region

    End Class

End Namespace
