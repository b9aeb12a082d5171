' Extends the generated customer audit-default record so that changing any of six classification
' codes also stamps its paired date with the server's current date. Each code setter first stores
' the value through the base class. It then calls UpdateProperty with the name of the matching
' date property, for example IndustryCode with IndustryDate. Each stamped date property is left
' read-only afterwards.
Imports System
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo

    <Serializable()> _
    Partial Public Class CustomerAuditDefault
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerAuditDefault

#Region "Constructors"

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary> 
        ''' Public constructor that uses a container to create the object 
        ''' </summary> 
        ''' <param name="Container">Containing object collection</param> 
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, _
                       ByVal Row As DataRow)

            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

#Region "Overrides"

#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Only the date part of App.ServerDateTime is stored, so the time of day is dropped. The
        ''' write happens while the schema insert and update flags and the instance flag are all
        ''' cleared. All three are set back to read-only afterwards, whatever they were before the
        ''' call.
        ''' </summary>
        Private Sub UpdateProperty(ByVal strPropertyName As String)
            'Update the Cust_DEFAULT table - DP#239373
            'make property readonly=false in order to set the value (from be) 
            'then make property readonly=true in order to prevent UI setting the value
            Me.Schema.PropertyInfoList(strPropertyName).IsReadOnly.OnInsert = False
            Me.Schema.PropertyInfoList(strPropertyName).IsReadOnly.OnUpdate = False
            Me.ReadOnly(strPropertyName) = False
            Me.SetPropertyValue(Me.Schema.PropertyInfoList(strPropertyName), App.ServerDateTime.Date)
            Me.Schema.PropertyInfoList(strPropertyName).IsReadOnly.OnInsert = True
            Me.Schema.PropertyInfoList(strPropertyName).IsReadOnly.OnUpdate = True
            Me.ReadOnly(strPropertyName) = True
        End Sub

#End Region

#Region "Property"

        Public Overrides Property QualificationMethodCode() As ICode
            Get
                Return MyBase.QualificationMethodCode
            End Get
            Set(ByVal value As ICode)
                MyBase.QualificationMethodCode = value
                ' The date is stamped on every assignment, even when the same code is assigned
                ' again, since no comparison with the previous value is made.
                UpdateProperty("QualificationDate")
            End Set
        End Property

        Public Overrides Property IndustryCode() As ICode
            Get
                Return MyBase.IndustryCode
            End Get
            Set(ByVal value As ICode)
                MyBase.IndustryCode = value
                UpdateProperty("IndustryDate")
            End Set
        End Property
        Public Overrides Property CompanySizeCode() As ICode
            Get
                Return MyBase.CompanySizeCode
            End Get
            Set(ByVal value As ICode)
                MyBase.CompanySizeCode = value
                ' The stamp follows the base setter, so the new code is stored before its date
                ' changes.
                UpdateProperty("CompanySizeDate")
            End Set
        End Property

        Public Overrides Property JobFunctionCode() As ICode
            Get
                Return MyBase.JobFunctionCode
            End Get
            Set(ByVal value As ICode)
                MyBase.JobFunctionCode = value
                UpdateProperty("JobFunctionDate")
            End Set
        End Property

        Public Overrides Property JobTitleCode() As ICode
            Get
                Return MyBase.JobTitleCode
            End Get
            Set(ByVal value As ICode)
                MyBase.JobTitleCode = value
                UpdateProperty("JobTitleDate")
            End Set
        End Property

        Public Overrides Property SicCode() As ICode
            Get
                Return MyBase.SicCode
            End Get
            Set(ByVal value As ICode)
                MyBase.SicCode = value
                ' SicCode pairs with SicCodeDate and follows the same stamping rule as the other
                ' five code setters.
                UpdateProperty("SicCodeDate")
            End Set
        End Property

#End Region
    End Class

End Namespace
