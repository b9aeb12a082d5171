' Wraps one row of report-to-application link data as a business object, exposing each column as a
' typed property that is read and written by name through the base class Getter and Setter.
' ContainerType ties it to ReportingApplicationLinks, whose schema defines the names, keys and
' lookups used here. The view-permission flag is the only value kept in a field of this class. The
' shared PropertyDescriptors gives binding code a fixed property order.
Option Infer On
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API

Namespace ReportingInfo
<Serializable()> _
<System.ComponentModel.Description("Reporting Application Link")> _
Public Class ReportingApplicationLink
    Inherits BusinessObject
    Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink


    Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub


    ''' <summary>
    ''' Overload for an item built from an existing DataRow of its collection; the single-collection
    ''' overload above passes Nothing in place of the row.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Deserialization constructor that pairs with the Serializable attribute; restoring state is
    ''' left entirely to the base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' Reports ReportingApplicationLinks as the collection class for this item type; that class's
    ''' schema declares the names passed to Getter and Setter here.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(ReportingApplicationLinks)
      End Get
    End Property


	''' <summary>
	''' ReportId and Application are key positions 1 and 2 in the collection schema, so together
	''' they identify a link.
	''' </summary>
	Public Overridable Property ReportId as String Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ReportId
			Get
				Return CType(Getter("ReportId"), String)
			End Get
			Set(value as String)
				Setter("ReportId", Value)
			End Set
		End Property


	Public Overridable Property Application as String Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.Application
			Get
				Return CType(Getter("Application"), String)
			End Get
			Set(value as String)
				Setter("Application", Value)
			End Set
		End Property


	Public Overridable Property ActiveFlag as Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ActiveFlag
			Get
				Return CType(Getter("ActiveFlag"), Boolean)
			End Get
			Set(value as Boolean)
				Setter("ActiveFlag", Value)
			End Set
		End Property


	Public Overridable ReadOnly Property AddedBy as String Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property


	Public Overridable ReadOnly Property AddedOn as DateTime Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.AddedOn
			Get
				Return CType(Getter("AddedOn"), DateTime)
			End Get
		End Property


	Public Overridable ReadOnly Property ChangedBy as String Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property


	Public Overridable ReadOnly Property ChangedOn as DateTime Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), DateTime)
			End Get
		End Property


	Public Overridable ReadOnly Property ConcurrencyId as Long Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property


	Public Overridable Property ReportCategoryCode as ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ReportCategoryCode
			Get
				Return CType(Getter("ReportCategoryCode"), ICode)
			End Get
			Set(value as ICode)
				Setter("ReportCategoryCode", Value)
			End Set
		End Property

		''' <summary>
		''' The getter reads the category as text by passing True as a second argument to Getter.
		''' The setter looks the text up through List on the current ReportCategoryCode and assigns
		''' the ToCodeObject result, so the code-typed property above is what actually changes.
		''' </summary>
		Public Property ReportCategoryCodeString As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ReportCategoryCodeString
    Get
      Return CType(Getter("ReportCategoryCode",True),String)
    End Get
    Set(Value As String)
            ReportCategoryCode = ReportCategoryCode.List(Value).ToCodeObject()
    End Set
  End Property
	''' <summary>
	''' Read-only related records: the schema makes ReportingApplication and PSMApplication optional
	''' single-target links matched on ReportId and Application.
	''' </summary>
	Public Overridable ReadOnly Property ReportingApplication as CALNENIX.API.ReportingInfo.IReportingApplication Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ReportingApplication
			Get
				Return CType(Getter("ReportingApplication"), CALNENIX.API.ReportingInfo.IReportingApplication)
			End Get
		End Property


	Public Overridable Property ApplicationPersonify as String Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.ApplicationPersonify
			Get
				Return CType(Getter("ApplicationPersonify"), String)
			End Get
			Set(value as String)
				Setter("ApplicationPersonify", Value)
			End Set
		End Property


	Public Overridable ReadOnly Property PSMApplication as CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.PSMApplication
			Get
				Return CType(Getter("PSMApplication"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
			End Get
		End Property

		''' <summary>
		''' Backing field for HasViewPermission, which is the only property here not read through
		''' Getter. Being Friend, it can be set only from this assembly and stays False otherwise.
		''' </summary>
		Friend _HasViewPermission as Boolean

		Public Overridable ReadOnly Property HasViewPermission as Boolean Implements CALNENIX.API.ReportingInfo.IReportingApplicationLink.HasViewPermission
			Get
				Return _HasViewPermission
			End Get
		End Property



    ''' <summary>
    ''' Keeps the API type's properties marked Bindable(True) and orders them by the ten names
    ''' below, indexes 0 through 9. PropertyDescriptorCollection.Sort places any bindable properties
    ''' not named here after the listed ones.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim bindablestr(9) As String
        Dim bindableAttributes(0) As System.Attribute

        bindableStr(0) = "ReportId"
        bindableStr(1) = "Application"
        bindableStr(2) = "ActiveFlag"
        bindableStr(3) = "AddedBy"
        bindableStr(4) = "AddedOn"
        bindableStr(5) = "ChangedBy"
        bindableStr(6) = "ChangedOn"
        bindableStr(7) = "ConcurrencyId"
        bindableStr(8) = "ReportCategoryCode"
        bindableStr(9) = "ApplicationPersonify"

        bindableAttributes(0) = New System.ComponentModel.BindableAttribute(True)

        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationLink)), bindableAttributes).Sort(bindableStr)

      End Function


  End Class

End Namespace
