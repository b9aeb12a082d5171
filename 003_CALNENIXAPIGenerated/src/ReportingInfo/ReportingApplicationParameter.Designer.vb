Imports CALNENIX.API.Core

Namespace ReportingInfo
    <Serializable(), System.ComponentModel.Description("Reporting Application Parameter")> _
    Public Class ReportingApplicationParameter
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        
        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
        
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(ReportingApplicationParameters)
            End Get
        End Property
        
        '''<summary>Reporting Application</summary>        
        <System.Xml.Serialization.XmlElementAttribute("RptApplication")>  _
        Public Overridable Property Application() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.Application
            Get
                Return CType(Getter("Application"),String)
            End Get
            Set
                Setter("Application",Value)
            End Set
        End Property
        
        '''<summary>Parameter Name</summary>        
        <System.Xml.Serialization.XmlElementAttribute("ParamName")>  _
        Public Overridable Property ParameterName() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ParameterName
            Get
                Return CType(Getter("ParameterName"),String)
            End Get
            Set
                Setter("ParameterName",Value)
            End Set
        End Property
        
        '''<summary>Parameter User Display Caption</summary>        
        Public Overridable Property ParamCaption() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ParamCaption
            Get
                Return CType(Getter("ParamCaption"),String)
            End Get
            Set
                Setter("ParamCaption",Value)
            End Set
        End Property
        
        '''<summary>Determines Parameter Display Order</summary>        
        <System.Xml.Serialization.XmlElementAttribute("DisplayOrder")>  _
        Public Overridable Property DisplayOrder() As Integer Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.DisplayOrder
            Get
                Return CType(Getter("DisplayOrder"),Integer)
            End Get
            Set
                Setter("DisplayOrder",Value)
            End Set
        End Property
        
        '''<summary>Help Text displayed to user</summary>        
        Public Overridable Property HelpText() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.HelpText
            Get
                Return CType(Getter("HelpText"),String)
            End Get
            Set
                Setter("HelpText",Value)
            End Set
        End Property
        
        '''<summary>Default Value Entry</summary>        
        <System.Xml.Serialization.XmlElementAttribute("DefaultEntry")>  _
        Public Overridable Property DefaultValue() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.DefaultValue
            Get
                Return CType(Getter("DefaultValue"),String)
            End Get
            Set
                Setter("DefaultValue",Value)
            End Set
        End Property
        
        '''<summary>Datatype of parameter</summary>        
        Public Overridable Property DatatypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.DatatypeCode
            Get
                Return CType(Getter("DatatypeCode"),CALNENIX.API.Core.ICode)
            End Get
            Set
                Setter("DatatypeCode",Value)
            End Set
        End Property
        
        Public Property DatatypeCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.DatatypeCodeString
            Get
                Return CType(Getter("DatatypeCode",True),String)
            End Get
            Set
                Me.DatatypeCode = Me.DatatypeCode.List(Value).ToCodeObject
            End Set
        End Property
        
        '''<summary>Length measured as Character or Byte</summary>        
        Public Overridable Property ParamSizeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ParamSizeCode
            Get
                Return CType(Getter("ParamSizeCode"),CALNENIX.API.Core.ICode)
            End Get
            Set
                Setter("ParamSizeCode",Value)
            End Set
        End Property
        
        Public Property ParamSizeCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ParamSizeCodeString
            Get
                Return CType(Getter("ParamSizeCode",True),String)
            End Get
            Set
                Me.ParamSizeCode = Me.ParamSizeCode.List(Value).ToCodeObject
            End Set
        End Property
        
        '''<summary>Length of parameter</summary>        
        Public Overridable Property ParamLength() As Integer Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ParamLength
            Get
                Return CType(Getter("ParamLength"),Integer)
            End Get
            Set
                Setter("ParamLength",Value)
            End Set
        End Property
        
        '''<summary>Control type used in designer</summary>        
        Public Overridable Property ControltypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ControltypeCode
            Get
                Return CType(Getter("ControltypeCode"),CALNENIX.API.Core.ICode)
            End Get
            Set
                Setter("ControltypeCode",Value)
            End Set
        End Property
        
        Public Property ControltypeCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ControltypeCodeString
            Get
                Return CType(Getter("ControltypeCode",True),String)
            End Get
            Set
                Me.ControltypeCode = Me.ControltypeCode.List(Value).ToCodeObject
            End Set
        End Property
        
        '''<summary>Upper or mixed case (upper is always upper) and unchanged (mixed case remains as entered by user)</summary>        
        Public Overridable Property ConvertCaseCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ConvertCaseCode
            Get
                Return CType(Getter("ConvertCaseCode"),CALNENIX.API.Core.ICode)
            End Get
            Set
                Setter("ConvertCaseCode",Value)
            End Set
        End Property
        
        Public Property ConvertCaseCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ConvertCaseCodeString
            Get
                Return CType(Getter("ConvertCaseCode",True),String)
            End Get
            Set
                Me.ConvertCaseCode = Me.ConvertCaseCode.List(Value).ToCodeObject
            End Set
        End Property
        
        ''' <summary>SQL statement for populating parameter values</summary>        
        Public Overridable Property ListSql() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ListSql
            Get
                Return CType(Getter("ListSql"),String)
            End Get
            Set
                Setter("ListSql",Value)
            End Set
        End Property
        
        '''<summary>Parameter is part of advanced parameters</summary>        
        Public Overridable Property AdvancedParamFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.AdvancedParamFlag
            Get
                Return CType(Getter("AdvancedParamFlag"),Boolean)
            End Get
            Set
                Setter("AdvancedParamFlag",Value)
            End Set
        End Property
        
        '''<summary>Flag for Spell Check option use</summary>        
        Public Overridable Property SpellCheckFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.SpellCheckFlag
            Get
                Return CType(Getter("SpellCheckFlag"),Boolean)
            End Get
            Set
                Setter("SpellCheckFlag",Value)
            End Set
        End Property
        
        '''<summary>Flag for Multi-select option use</summary>        
        Public Overridable Property MultiSelectFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.MultiSelectFlag
            Get
                Return CType(Getter("MultiSelectFlag"),Boolean)
            End Get
            Set
                Setter("MultiSelectFlag",Value)
            End Set
        End Property
        
        '''<summary>Datasource for the fields used on screen.  Can be used to prefill data ""</summary>        
        <System.Xml.Serialization.XmlElementAttribute("DataFieldName")>  _
        Public Overridable Property DatafieldName() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.DatafieldName
            Get
                Return CType(Getter("DatafieldName"),String)
            End Get
            Set
                Setter("DatafieldName",Value)
            End Set
        End Property
        
        '''<summary>User that added the row to the schema</summary>        
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.AddedBy
            Get
                Return CType(Getter("AddedBy"),String)
            End Get
        End Property
        
        '''<summary>Date the row was added to the schema</summary>        
        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.AddedOn
            Get
                Return CType(Getter("AddedOn"),Date)
            End Get
        End Property
        
        '''<summary>User that last changed the row in the schema</summary>        
        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ChangedBy
            Get
                Return CType(Getter("ChangedBy"),String)
            End Get
        End Property
        
        '''<summary>Date the row was last changed in the schema</summary>        
        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ChangedOn
            Get
                Return CType(Getter("ChangedOn"),Date)
            End Get
        End Property
        
        '''<summary>Flag that identified when the row was last changed - used for concurrency control</summary>        
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"),Long)
            End Get
        End Property
        
        '''<summary>Parameter is readonly</summary>        
        Public Overridable Property ReadOnlyFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.ReadOnlyFlag
            Get
                Return CType(Getter("ReadOnlyFlag"),Boolean)
            End Get
            Set
                Setter("ReadOnlyFlag",Value)
            End Set
        End Property
        
        '''<summary>Parameter is mandatory</summary>        
        Public Overridable Property RequiredFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.RequiredFlag
            Get
                Return CType(Getter("RequiredFlag"),Boolean)
            End Get
            Set
                Setter("RequiredFlag",Value)
            End Set
        End Property
        
        '''<summary>Property name of member in the request object of API class</summary>        
        Public Overridable Property APIPropertyName() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.APIPropertyName
            Get
                Return CType(Getter("APIPropertyName"),String)
            End Get
            Set
                Setter("APIPropertyName",Value)
            End Set
        End Property
        
        '''<summary>Input control in Web client type</summary>        
        <System.Xml.Serialization.XmlElementAttribute("WebClientControlType")>  _
        Public Overridable Property WebClientControlTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.WebClientControlTypeCode
            Get
                Return CType(Getter("WebClientControlTypeCode"),CALNENIX.API.Core.ICode)
            End Get
            Set
                Setter("WebClientControlTypeCode",Value)
            End Set
        End Property
        
        Public Property WebClientControlTypeCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationParameter.WebClientControlTypeCodeString
            Get
                Return CType(Getter("WebClientControlTypeCode",True),String)
            End Get
            Set
                Me.WebClientControlTypeCode = Me.WebClientControlTypeCode.List(Value).ToCodeObject
            End Set
        End Property
        
        Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim sortNames(24) As String
            Dim attr() As System.Attribute = New Attribute(0) {}
            Dim props As System.ComponentModel.PropertyDescriptorCollection
            sortNames(0) = "Application"
            sortNames(1) = "ParameterName"
            sortNames(2) = "ParamCaption"
            sortNames(3) = "DisplayOrder"
            sortNames(4) = "HelpText"
            sortNames(5) = "DefaultValue"
            sortNames(6) = "DatatypeCode"
            sortNames(7) = "ParamSizeCode"
            sortNames(8) = "ParamLength"
            sortNames(9) = "ControltypeCode"
            sortNames(10) = "ConvertCaseCode"
            sortNames(11) = "ListSql"
            sortNames(12) = "AdvancedParamFlag"
            sortNames(13) = "SpellCheckFlag"
            sortNames(14) = "MultiSelectFlag"
            sortNames(15) = "DatafieldName"
            sortNames(16) = "AddedBy"
            sortNames(17) = "AddedOn"
            sortNames(18) = "ChangedBy"
            sortNames(19) = "ChangedOn"
            sortNames(20) = "ConcurrencyId"
            sortNames(21) = "ReadOnlyFlag"
            sortNames(22) = "RequiredFlag"
            sortNames(23) = "APIPropertyName"
            sortNames(24) = "WebClientControlTypeCode"
            attr(0) = New System.ComponentModel.BindableAttribute(true)
            props = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationParameter)), attr)
            Return props.Sort(sortNames)
        End Function
        
    End Class
    
End Namespace
