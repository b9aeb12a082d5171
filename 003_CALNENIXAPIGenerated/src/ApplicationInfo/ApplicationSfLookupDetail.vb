' Represents one detail row of a lookup as a business object with no fields of its own: every
' value is read and written by name through the base class Getter and Setter. The constructors
' pass straight through to Core.BusinessObject, and ContainerType ties each instance to the
' ApplicationSfLookupDetails collection. ApplicationSfLookupMasterId and the read-only Parent link
' the row to the master object, whose Details relationship joins on that same property name. The
' shared PropertyDescriptors gives data binding a fixed order for the eleven listed names.
Imports CALNENIX
Imports System
Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic

Namespace ApplicationInfo

    <Serializable(), Description("Application Sf Lookup Detail")>
    Public Class ApplicationSfLookupDetail
           Inherits Core.BusinessObject
           Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail

        ''' <summary>
        ''' Every constructor only forwards its arguments to the matching Core.BusinessObject
        ''' constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container as Core.IBusinessObjectCollection)
            ' Passing Nothing typed as DataRow makes this call bind to the base constructor that
            ' takes a container and a row.
            MyBase.New(Container, CType(Nothing, System.Data.DataRow))
        End Sub

        Public Sub New(Container as Core.IBusinessObjectCollection, Row as System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema as Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Names the collection type that holds these objects, the detail collection that
                ' the master's Details relationship targets by interface.
                Return GetType(ApplicationSfLookupDetails)
            End Get
        End Property


#Region "Properties"

        Public Overridable Property ApplicationSfLookupDetailId() as Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.ApplicationSfLookupDetailId
               Get
                   ' Each getter converts the untyped Getter result with CLng, CStr, CBool or
                   ' CDate, so a Nothing result becomes 0, Nothing, False or the minimum Date,
                   ' while a DBNull value would raise InvalidCastException; the stored value must
                   ' be convertible to the declared type.
                   Return CLng(Getter("ApplicationSfLookupDetailId"))
               End Get
               Set(Value As Long)
                   Setter("ApplicationSfLookupDetailId", Value)
               End Set
        End Property


        Public Overridable Property ApplicationSfLookupMasterId() as Long Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.ApplicationSfLookupMasterId
               Get
                   Return CLng(Getter("ApplicationSfLookupMasterId"))
               End Get
               Set(Value As Long)
                   Setter("ApplicationSfLookupMasterId", Value)
               End Set
        End Property


        Public Overridable Property PersonifyCode() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.PersonifyCode
               Get
                   Return CStr(Getter("PersonifyCode"))
               End Get
               Set(Value As String)
                   Setter("PersonifyCode", Value)
               End Set
        End Property


        Public Overridable Property SfDescription() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.SfDescription
               Get
                   Return CStr(Getter("SfDescription"))
               End Get
               Set(Value As String)
                   Setter("SfDescription", Value)
               End Set
        End Property


        Public Overridable Property ActiveFlag() as Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.ActiveFlag
               Get
                   Return CBool(Getter("ActiveFlag"))
               End Get
               Set(Value As Boolean)
                   Setter("ActiveFlag", Value)
               End Set
        End Property


        ''' <summary>
        ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId expose no setter, so through
        ''' this class they can only be read.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.AddedBy
               Get
                   Return CStr(Getter("AddedBy"))
               End Get
        End Property


        Public Overridable ReadOnly Property AddedOn() as Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.AddedOn
               Get
                   Return CDate(Getter("AddedOn"))
               End Get
        End Property


        Public Overridable ReadOnly Property ChangedBy() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.ChangedBy
               Get
                   Return CStr(Getter("ChangedBy"))
               End Get
        End Property


        Public Overridable ReadOnly Property ChangedOn() as Date Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.ChangedOn
               Get
                   Return CDate(Getter("ChangedOn"))
               End Get
        End Property


        Public Overridable ReadOnly Property ConcurrencyId() as String Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.ConcurrencyId
               Get
                   Return CStr(Getter("ConcurrencyId"))
               End Get
        End Property


        Public Overridable Property DefaultFlag() as Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.DefaultFlag
               Get
                   Return CBool(Getter("DefaultFlag"))
               End Get
               Set(Value As Boolean)
                   Setter("DefaultFlag", Value)
               End Set
        End Property


        Public Overridable ReadOnly Property Parent() as CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster Implements CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail.Parent
               Get
                   ' Parent is fetched by the name Parent and cast to the master interface; it is
                   ' not one of the names in the sort order below.
                   Return CType(Getter("Parent"), CALNENIX.API.ApplicationInfo.IApplicationSfLookupMaster)
               End Get
        End Property


#End Region

        Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' A one-element array carrying Bindable(True) is passed to App.TypeCache.GetProperties
            ' as the attribute filter for the API type mapped to the detail interface. Sort then
            ' returns a collection with the eleven named properties first, in array order, and any
            ' other returned property, such as Parent if included, after them in the default
            ' order.
            Dim attrs(0) As System.Attribute
            Dim descriptors As PropertyDescriptorCollection
            Dim sortOrder(10) As String
            sortOrder(0) = "ApplicationSfLookupDetailId"
            sortOrder(1) = "ApplicationSfLookupMasterId"
            sortOrder(2) = "PersonifyCode"
            sortOrder(3) = "SfDescription"
            sortOrder(4) = "ActiveFlag"
            sortOrder(5) = "AddedBy"
            sortOrder(6) = "AddedOn"
            sortOrder(7) = "ChangedBy"
            sortOrder(8) = "ChangedOn"
            sortOrder(9) = "ConcurrencyId"
            sortOrder(10) = "DefaultFlag"
            attrs(0) = New BindableAttribute(True)
            descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSfLookupDetail)), attrs)
            Return descriptors.Sort(sortOrder)
        End Function

    End Class

End Namespace
