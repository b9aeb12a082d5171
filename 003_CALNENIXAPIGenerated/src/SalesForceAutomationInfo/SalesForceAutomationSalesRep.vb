' Defines a sales rep business object that keeps no fields of its own: every property reads and
' writes through the inherited Getter and Setter, keyed by a string. The constructors pass a
' container, a data row, a schema or serialization data straight to BusinessObject, and
' ContainerType names the collection class that holds these objects. Scalar and code properties
' can be edited, while audit values, the concurrency value and related collections are read-only.
' The String variants of the code properties turn text into code objects, and PropertyDescriptors
' lists the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.SalesForceAutomationInfo
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, which hands the
    ''' deserialized state to the base class.
    ''' </summary>
    <Serializable> _
    <Description("Sales Force Automation Sales Rep")> _
    Public Class SalesForceAutomationSalesRep
        Inherits BusinessObject
        Implements ISalesForceAutomationSalesRep

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As IBusinessObjectCollection)
            ' Passes Nothing as the row to the same base constructor that the next overload calls
            ' with a real DataRow.
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection,
                        Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As SerializationInfo,
                        context As StreamingContext)
            ' Used during deserialization, so that BusinessObject can rebuild the stored values.
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type Implements ISalesForceAutomationSalesRep.ContainerType
            Get
                ' Points to the plural collection class, the type that holds instances of this
                ' class.
                Return GetType(SalesForceAutomationSalesReps)
            End Get
        End Property

#End Region

#Region "Primary Keys"

        Public Overridable Property SalesForceAutomationSalesRepId As Int64 Implements ISalesForceAutomationSalesRep.SalesForceAutomationSalesRepId
            Get
                ' The key string must match the stored column name exactly, so renaming the
                ' property must leave the key as it is. If Getter returns Nothing, CType turns it
                ' into 0.
                Return CType(Getter("SalesForceAutomationSalesRepId"), Int64)
            End Get
            Set(value As Int64)
                ' All writes go through Setter and never touch a local field, so any tracking the
                ' base class does covers this value.
                Setter("SalesForceAutomationSalesRepId", value)
            End Set
        End Property

#End Region

#Region "Attributes"

        Public Overridable Property OrganizationId As String Implements ISalesForceAutomationSalesRep.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationId", value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements ISalesForceAutomationSalesRep.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(value As String)
                Setter("OrganizationUnitId", value)
            End Set
        End Property

        Public Overridable Property MasterCustomerId As String Implements ISalesForceAutomationSalesRep.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), String)
            End Get
            Set(value As String)
                Setter("MasterCustomerId", value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the String identifiers around it, this value is an Int32, so a Nothing from
        ''' Getter reads back as 0.
        ''' </summary>
        Public Overridable Property SubCustomerId As Int32 Implements ISalesForceAutomationSalesRep.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Int32)
            End Get
            Set(value As Int32)
                Setter("SubCustomerId", value)
            End Set
        End Property

        Public Overridable Property SalesRepClassCode As ICode Implements ISalesForceAutomationSalesRep.SalesRepClassCode
            Get
                ' The code is returned as an ICode object. The String property below reads the
                ' same key in text form.
                Return CType(Getter("SalesRepClassCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("SalesRepClassCode", value)
            End Set
        End Property

        Public Property SalesRepClassCodeString As String
            Get
                ' Reads the same SalesRepClassCode key as the ICode property, but the extra True
                ' argument asks Getter for the text form, which the cast expects to be a String.
                Return CType(Getter("SalesRepClassCode", True), String)
            End Get
            Set(value As String)
                ' Looks the text up in the List of the current code object, converts the match
                ' with ToCodeObject and assigns it through the ICode property, so the write still
                ' reaches Setter. SalesRepClassCode must be non-Nothing before this runs, or the
                ' member call fails.
                Me.SalesRepClassCode = Me.SalesRepClassCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SalesRepRoleCode As ICode Implements ISalesForceAutomationSalesRep.SalesRepRoleCode
            Get
                Return CType(Getter("SalesRepRoleCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("SalesRepRoleCode", value)
            End Set
        End Property

        Public Property SalesRepRoleCodeString As String
            Get
                Return CType(Getter("SalesRepRoleCode", True), String)
            End Get
            Set(value As String)
                ' Works the same way as the class code setter, and it needs a non-Nothing
                ' SalesRepRoleCode to reach its List.
                Me.SalesRepRoleCode = Me.SalesRepRoleCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SalesRepStatusCode As ICode Implements ISalesForceAutomationSalesRep.SalesRepStatusCode
            Get
                Return CType(Getter("SalesRepStatusCode"), ICode)
            End Get
            Set(value As ICode)
                Setter("SalesRepStatusCode", value)
            End Set
        End Property

        ''' <summary>
        ''' Of the three String code properties, only this one implements an interface member. The
        ''' other two can be reached only through the class type.
        ''' </summary>
        Public Property SalesRepStatusCodeString As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRep.SalesRepStatusCodeString
            Get
                Return CType(Getter("SalesRepStatusCode", True), String)
            End Get
            Set(value As String)
                ' Needs a non-Nothing SalesRepStatusCode, because the lookup runs through the List
                ' of the current code object.
                Me.SalesRepStatusCode = Me.SalesRepStatusCode.List(value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property SalesRepStatusDate As DateTime Implements ISalesForceAutomationSalesRep.SalesRepStatusDate
            Get
                ' A Nothing from Getter becomes DateTime.MinValue through the cast.
                Return CType(Getter("SalesRepStatusDate"), DateTime)
            End Get
            Set(value As DateTime)
                Setter("SalesRepStatusDate", value)
            End Set
        End Property

        Public Overridable Property UserId As String Implements ISalesForceAutomationSalesRep.UserId
            Get
                Return CType(Getter("UserId"), String)
            End Get
            Set(value As String)
                Setter("UserId", value)
            End Set
        End Property

        ''' <summary>
        ''' The audit values have no setters here, so they can change only through whatever fills
        ''' the underlying data.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements ISalesForceAutomationSalesRep.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As DateTime Implements ISalesForceAutomationSalesRep.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements ISalesForceAutomationSalesRep.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime Implements ISalesForceAutomationSalesRep.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        ''' <summary>
        ''' Read-only, like the audit values, so callers cannot change this value through this
        ''' class.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements ISalesForceAutomationSalesRep.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property

#End Region

#Region "Relationships"

        ''' <summary>
        ''' Related collections come from Getter under their own keys and are exposed read-only.
        ''' Callers change them through the returned collection objects.
        ''' </summary>
        Public Overridable ReadOnly Property SalesRepSubsystems As ISalesForceAutomationSalesRepSubsystems Implements ISalesForceAutomationSalesRep.SalesRepSubsystems
            Get
                Return CType(Getter("SalesRepSubsystems"), ISalesForceAutomationSalesRepSubsystems)
            End Get
        End Property

        Public Overridable ReadOnly Property SalesRepGoals As ISalesForceAutomationSalesRepGoals Implements ISalesForceAutomationSalesRep.SalesRepGoals
            Get
                Return CType(Getter("SalesRepGoals"), ISalesForceAutomationSalesRepGoals)
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerInfo As ICustomer Implements ISalesForceAutomationSalesRep.CustomerInfo
            Get
                Return CType(Getter("CustomerInfo"), ICustomer)
            End Get
        End Property

        Public Overridable ReadOnly Property SalesTerritories As ISalesForceAutomationSalesTerritorySalesReps Implements ISalesForceAutomationSalesRep.SalesTerritories
            Get
                Return CType(Getter("SalesTerritories"), ISalesForceAutomationSalesTerritorySalesReps)
            End Get
        End Property

#End Region

#Region "Property Descriptors"

        ''' <summary>
        ''' This is a Shared function that Shadows the base member of the same name, so calls made
        ''' through the BusinessObject type do not reach this one.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' In VB, Attrs(0) declares an array with upper bound 0, so it holds one element: the
            ' Bindable filter set below.
            Dim Attrs(0) As Attribute
            ' This list fixes the display order. It leaves out the relationship properties and the
            ' String code variants.
            Dim Props() As String = {
                "SalesForceAutomationSalesRepId",
                "OrganizationId",
                "OrganizationUnitId",
                "MasterCustomerId",
                "SubCustomerId",
                "SalesRepClassCode",
                "SalesRepRoleCode",
                "SalesRepStatusCode",
                "SalesRepStatusDate",
                "UserId",
                "AddedBy",
                "AddedOn",
                "ChangedBy",
                "ChangedOn",
                "ConcurrencyId"
            }
            Attrs(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the concrete API type registered for the interface, then keeps only the
            ' properties marked Bindable(True).
            Dim P As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISalesForceAutomationSalesRep)), Attrs)
            ' PropertyDescriptorCollection.Sort places the named properties first, in the order of
            ' Props. Any other descriptors follow them.
            Return P.Sort(Props)
        End Function

#End Region

    End Class

End Namespace
