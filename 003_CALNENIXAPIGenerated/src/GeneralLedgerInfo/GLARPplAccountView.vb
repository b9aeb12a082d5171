' Exposes one row of a general ledger view that pairs an AR account with a Ppl account as a
' data-bound business object. Every field is read by name through the base class Getter, and only
' ActiveFlag can be written back, through Setter. Instances start empty, attached to a collection
' with or without a DataRow, built from a schema, or restored from serialized state.
' PropertyDescriptors supplies the bindable properties in a fixed column order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports System.Data
Imports System.ComponentModel

Namespace GeneralLedgerInfo

<Serializable(), _
	Description("GL AR Ppl Account View")> _
Public Class GLARPplAccountView
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.GeneralLedgerInfo.IGLARPplAccountView

	Public Sub New()


	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

		' Nothing is passed for the row, so only the owning container is supplied to the base
		' class.
		MyBase.New(Container, Nothing)

	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)

		MyBase.New(Container, Row)

	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

		MyBase.New(Schema)

	End Sub

	''' <summary>
	''' Deserialization path; the stored state goes to the base class unchanged.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

		MyBase.New(info, context)

	End Sub

	Public Overrides ReadOnly Property ContainerType() As Type
		Get

			' Tells the base class which collection type holds objects of this class.
			Return GetType(GLARPplAccountViewList)

		End Get
	End Property

	Public Overridable ReadOnly Property [OrganizationId]() As String Implements IGLARPplAccountView.OrganizationId
		Get

			Return CType(Getter("OrganizationId"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [OrganizationUnitId]() As String Implements IGLARPplAccountView.OrganizationUnitId
		Get

			Return CType(Getter("OrganizationUnitId"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [Subsystem]() As String Implements IGLARPplAccountView.Subsystem
		Get

			Return CType(Getter("Subsystem"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [ARAccount]() As String Implements IGLARPplAccountView.ARAccount
		Get

			Return CType(Getter("ARAccount"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [ARAccountDescription]() As String Implements IGLARPplAccountView.ARAccountDescription
		Get

			Return CType(Getter("ARAccountDescription"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [ARCompanyNumber]() As String Implements IGLARPplAccountView.ARCompanyNumber
		Get

			Return CType(Getter("ARCompanyNumber"), String)

		End Get
	End Property

  Public Overridable ReadOnly Property [AccountClassCode]() As CALNENIX.API.Core.ICode Implements IGLARPplAccountView.AccountClassCode
    Get

      Return CType(Getter("AccountClassCode"), CALNENIX.API.Core.ICode)

    End Get
  End Property

  ''' <summary>
  ''' Not Overridable and not part of the interface, so it is only reachable through this class.
  ''' </summary>
  Public ReadOnly Property [AccountClassCodeString]() As String
    Get

      ' Reads the same AccountClassCode field as AccountClassCode, but passes True to Getter and
      ' casts the result to String instead of ICode.
      Return CType(Getter("AccountClassCode", True), String)

    End Get
  End Property

  Public Overridable ReadOnly Property [ARAccountClassDescription]() As String Implements IGLARPplAccountView.ARAccountClassDescription
		Get

			Return CType(Getter("ARAccountClassDescription"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [PplAccount]() As String Implements IGLARPplAccountView.PplAccount
		Get

			Return CType(Getter("PplAccount"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [PplAccountDescription]() As String Implements IGLARPplAccountView.PplAccountDescription
		Get

			Return CType(Getter("PplAccountDescription"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [PplCompanyNumber]() As String Implements IGLARPplAccountView.PplCompanyNumber
		Get

			Return CType(Getter("PplCompanyNumber"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [PplAccountClass]() As String Implements IGLARPplAccountView.PplAccountClass
		Get

			Return CType(Getter("PplAccountClass"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [PplAccountClassDescription]() As String Implements IGLARPplAccountView.PplAccountClassDescription
		Get

			Return CType(Getter("PplAccountClassDescription"), String)

		End Get
	End Property

	Public Overridable ReadOnly Property [Purpose]() As String Implements IGLARPplAccountView.Purpose
		Get

			Return CType(Getter("Purpose"), String)

		End Get
	End Property

	''' <summary>
	''' ActiveFlag is the only property with a setter and the only one marked bindable here.
	''' </summary>
	<BindingBehavior(BindingBehavior.Bindable)> _
	Public Overridable Property [ActiveFlag]() As Boolean Implements IGLARPplAccountView.ActiveFlag
		Get

			' If Getter returns Nothing, CType yields False.
			Return CType(Getter("ActiveFlag"), Boolean)

		End Get
		Set(ByVal Value As Boolean)

			Setter("ActiveFlag", Value)

		End Set
	End Property

	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

		' These names set the column order used by Sort below. Each name must match a property
		' name exactly, or that property is not placed by this list.
		Dim Properties() As String = {"OrganizationId", "OrganizationUnitId", "Subsystem", "ARAccount", "ARAccountDescription", "ARCompanyNumber", "AccountClassCode", "ARAccountClassDescription", "PplAccount", "PplAccountDescription", "PplCompanyNumber", "PplAccountClass", "PplAccountClassDescription", "Purpose", "ActiveFlag"}
		Dim Attributes(0) As Attribute
		Dim s As PropertyDescriptorCollection

		Attributes(0) = New BindableAttribute(True)
		' Reflects over the concrete API type that App maps to the interface, keeping only
		' properties that carry BindableAttribute(True).
		s = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IGLARPplAccountView)), Attributes)
		' Sort returns a new collection. The listed names come first in array order, and any
		' property not listed follows alphabetically.
		Return s.Sort(Properties)

	End Function

End Class

End Namespace
