' Defines one reporting user parameter record as a business object. Each value property reads and
' writes a named field through the base class's Getter and Setter, so the class keeps no fields of
' its own. The constructors only forward to the base: empty, bound to an owning collection, bound
' to a collection plus a DataRow, bound to a schema, or rebuilt from serialized state. Audit and
' concurrency values are exposed read-only. The shared PropertyDescriptors method returns the
' bindable properties in a fixed order. Option Strict Off lets one Getter serve String, ICode,
' Boolean, Date and Long properties through implicit conversion.
Option Strict Off

Namespace ReportingInfo
<System.Serializable(), _
System.ComponentModel.Description("Reporting User Parameter Base")> _
Public Class ReportingUserParameterBase
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Binds the new object both to its owning collection and to a DataRow supplied by the caller.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor for the Serializable type; the stored state goes straight to the
    ''' base class, so nothing is restored in this class itself.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)

    End Sub

    Public overrides ReadOnly Property ContainerType() as system.Type
        Get
            ' Reports ReportingUserParameterBases as the container type; because the property is
            ' an override, a derived class can replace it again.
            Return GetType(ReportingUserParameterBases)
        End Get
    End Property

#Region " Property "

	''' <summary>
    ''' This value property displays the reporting application.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the reporting application."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable Property Application() As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.Application
		  Get
			  ' The field key matches the Name given to this property in the
			  ' ReportingUserParameters schema, so keep the two in step when renaming either one.
			  Return Getter("Application")
		  End Get
		  Set(Value As String)
			  Setter("Application", Value)
		  End Set
    End Property
    ''' <summary>
    ''' This value property displays the set up code.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the set up code."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable Property SetupCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.SetupCode
		  Get
			  ' Returns the setup code as an ICode object; SetupCodeString below reads the same
			  ' SetupCode field as text.
			  Return Getter("SetupCode")
		  End Get
		  Set(Value As CALNENIX.API.Core.ICode)
			  Setter("SetupCode", Value)
		  End Set
    End Property
    ''' <summary>
    ''' Gives string access to the same SetupCode field. The getter passes True as a second argument
    ''' to Getter, which no other read in this class does, while the setter stores the string under
    ''' the same key the ICode setter uses.
    ''' </summary>
    Public Property SetupCodeString() As String 
      Get
        Return Getter("SetupCode", True)
      End Get
      Set(Value As String)
        Setter("SetupCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' This value property displays the parameter name.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the parameter name."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable Property ParameterName() As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.ParameterName
		  Get
			  Return Getter("ParameterName")
		  End Get
		  Set(Value As String)
			  Setter("ParameterName", Value)
		  End Set
    End Property
    ''' <summary>
    ''' This value property displays the default value.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the default value."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable Property DefaultValue() As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.DefaultValue
		  Get
			  Return Getter("DefaultValue")
		  End Get
		  Set(Value As String)
			  Setter("DefaultValue", Value)
		  End Set
    End Property
    ''' <summary>
    ''' This value property displays the help text.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the help text."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable Property HelpText() As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.HelpText
		  Get
			  Return Getter("HelpText")
		  End Get
		  Set(Value As String)
			  Setter("HelpText", Value)
		  End Set
    End Property
    ''' <summary>
    ''' This value property allows for the setting of the reporting prompt flag.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property allows for the setting of the reporting prompt flag."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable Property PromptFlag() As Boolean Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.PromptFlag
		  Get
			  ' Under Option Strict Off the stored value is converted to Boolean on return, so a
			  ' value that cannot convert fails at run time rather than at compile time.
			  Return Getter("PromptFlag")
		  End Get
		  Set(Value As Boolean)
			  Setter("PromptFlag", Value)
		  End Set
    End Property
    
#End Region

#Region " Audit "

    ''' <summary>
    ''' This value property displays the name of the person who added the record.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the name of the person who added the record."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.AddedBy
		  Get
			  ' The audit properties have no setter, so callers of this class can read these
			  ' values but cannot assign them.
			  Return Getter("AddedBy")
		  End Get
    End Property
    ''' <summary>
    ''' This value property displays the date the record was added.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the date the record was added."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.AddedOn
		  Get
			  Return Getter("AddedOn")
		  End Get
    End Property
    ''' <summary>
    ''' This value property displays the name of the person who last modified the record.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the name of the person who last modified the record."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.ChangedBy
		  Get
			  Return Getter("ChangedBy")
		  End Get
    End Property
    ''' <summary>
    ''' This value property displays the date the record was last modified.
    ''' </summary>  		 
    <System.ComponentModel.Description("This value property displays the date the record was last modified."), _
    System.ComponentModel.Bindable(True)> _
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.ChangedOn
		  Get
			  Return Getter("ChangedOn")
		  End Get
    End Property
	''' <summary>
    ''' This property displays the optimistic concurrency token for this object.
    ''' </summary>
   <System.ComponentModel.Browsable(False),
    System.ComponentModel.Bindable(True),
    System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ReportingInfo.IReportingUserParameterBase.ConcurrencyId
      Get
        ' Read-only token whose schema range is 0 to 999999999999, a span wider than Integer
        ' allows, hence the Long type.
        Return Getter("ConcurrencyId")
      End Get
    End Property 
#End Region

    ''' <summary>
    ''' This method returns a PropertyDescriptorCollection of the properties and
    ''' relationships for the object.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' A single attribute, Bindable(True), which is passed to the type cache as the attribute
      ' filter for the properties returned.
      Dim attributes(0) As System.Attribute
      ' Upper bound 10 gives eleven slots, one for each Bindable property declared above;
      ' SetupCodeString carries no attributes and is not listed.
      Dim sort(10) As String

      sort(0) = "Application"
      sort(1) = "SetupCode"
      sort(2) = "ParameterName"
      sort(3) = "DefaultValue"
      sort(4) = "HelpText"
      sort(5) = "PromptFlag"
      sort(6) = "AddedBy"
      sort(7) = "AddedOn"
      sort(8) = "ChangedBy"
      sort(9) = "ChangedOn"
      sort(10) = "ConcurrencyId"


      attributes(0) = New System.ComponentModel.BindableAttribute(True)

      ' The interface is first resolved to whatever concrete API type the application maps it to,
      ' which need not be this class. PropertyDescriptorCollection.Sort then puts the named
      ' properties first, in array order, and any remaining ones after them in the collection's
      ' default order.
      PropertyDescriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingUserParameterBase)), attributes).Sort(sort)

    End Function

End Class
End Namespace
