' Exposes one metadata form record as typed properties over the base business object's named value
' store. Each property reads through Getter and writes through Setter using the same string key,
' and CType converts the stored value to the declared type. The audit fields, ConcurrencyId and
' the Events child list have getters only, so callers cannot assign them here. ContainerType pairs
' each item with the MetadataForms collection, and PropertyDescriptors supplies the bindable
' properties in a fixed display order.
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports System.Reflection
Imports CALNENIX.API.MetaDataInfo

Namespace MetaDataInfo
  <Serializable(), System.ComponentModel.Description("Metadata Form")> _
  Partial Public Class MetadataForm
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.MetaDataInfo.IMetadataForm

#Region "Constructors"
    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing for the row argument, so this overload differs from the next one only in
      ' supplying no DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection,
				   ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                    ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Deserialization constructor for the Serializable attribute; info and context go straight
      ' to the base class.
      MyBase.New(info, context)
    End Sub

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Names the collection type that holds this item, tying MetadataForm to MetadataForms.
			Return GetType(MetadataForms)
		End Get
	End Property
#End Region

#Region " Implementation of IMetadataForm "

    ' Form Name 
    Public Overridable Property FormName() As System.String Implements IMetadataForm.FormName
      Get
        ' Each key string must match a property Name in MetadataForms.InitializeSchema. If the
        ' store returns Nothing, CType yields Nothing for String, False for Boolean, 0 for numbers
        ' and the default Date for DateTime.
        Return CType(Getter("FormName"), System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("FormName", Value)
      End Set
    End Property

    ' Form Caption 
    Public Overridable Property FormCaption() As System.String Implements IMetadataForm.FormCaption
      Get
        Return CType(Getter("FormCaption"), System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("FormCaption", Value)
      End Set
    End Property

    ' System Level
    Public Overridable Property SystemFlag() As System.Boolean Implements IMetadataForm.SystemFlag
      Get
        Return CType(Getter("SystemFlag"), System.Boolean)
      End Get
      Set(ByVal Value As System.Boolean)
        Setter("SystemFlag", Value)
      End Set
    End Property

    ' Table Name 
    Public Overridable Property TableName() As System.String Implements IMetadataForm.TableName
      Get
        Return CType(Getter("TableName"), System.String)
      End Get
      Set(ByVal Value As System.String)
        Setter("TableName", Value)
      End Set
    End Property

    ' Form Width
    Public Overridable Property FormWidth() As System.Int32 Implements IMetadataForm.FormWidth
      Get
        Return CType(Getter("FormWidth"), System.Int32)
      End Get
      Set(ByVal Value As System.Int32)
        Setter("FormWidth", Value)
      End Set
    End Property

    ' Form Height
    Public Overridable Property FormHeight() As System.Int32 Implements IMetadataForm.FormHeight
      Get
        Return CType(Getter("FormHeight"), System.Int32)
      End Get
      Set(ByVal Value As System.Int32)
        Setter("FormHeight", Value)
      End Set
    End Property

    ' Added by 
    Public Overridable ReadOnly Property AddedBy() As System.String Implements IMetadataForm.AddedBy
      Get
        Return CType(Getter("AddedBy"), System.String)
      End Get
    End Property

    ' Added on 
    Public Overridable ReadOnly Property AddedOn() As System.DateTime Implements IMetadataForm.AddedOn
      Get
        Return CType(Getter("AddedOn"), System.DateTime)
      End Get
    End Property

    ' Modified by 
    Public Overridable ReadOnly Property ChangedBy() As System.String Implements IMetadataForm.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), System.String)
      End Get
    End Property

    ' Modified on 
    Public Overridable ReadOnly Property ChangedOn() As System.DateTime Implements IMetadataForm.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), System.DateTime)
      End Get
    End Property

    ' Concurrency ID
    Public Overridable ReadOnly Property ConcurrencyId() As System.Int64 Implements IMetadataForm.ConcurrencyId
      Get
        ' This property has no setter here. The schema bounds the value to 0 through 999999999999.
        Return CType(Getter("ConcurrencyId"), System.Int64)
      End Get
    End Property

    ' Submitted
    Public Overridable Property SubmittedFlag() As System.Boolean Implements IMetadataForm.SubmittedFlag
      Get
        Return CType(Getter("SubmittedFlag"), System.Boolean)
      End Get
      Set(ByVal Value As System.Boolean)
        Setter("SubmittedFlag", Value)
      End Set
    End Property

    ' Form Modified
    Public Overridable Property FormModifiedFlag() As System.Boolean Implements IMetadataForm.FormModifiedFlag
      Get
        Return CType(Getter("FormModifiedFlag"), System.Boolean)
      End Get
      Set(ByVal Value As System.Boolean)
        Setter("FormModifiedFlag", Value)
      End Set
    End Property

    ' Events
    Public Overridable ReadOnly Property Events() As IMetadataFormEvents Implements IMetadataForm.Events
      Get
        ' Reads the value stored under the Events key, which the schema declares as a child
        ' collection linked by FormName and SubmittedFlag.
        Return CType(Getter("Events"), IMetadataFormEvents)
      End Get
    End Property

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' An upper bound of 12 gives 13 slots, one for each data property. Events is left out of the
      ' ordering.
      Dim properties(12) As String
      Dim attributes(0) As Attribute
      properties(0) = "FormName"
      properties(1) = "FormCaption"
      properties(2) = "SystemFlag"
      properties(3) = "TableName"
      properties(4) = "FormWidth"
      properties(5) = "FormHeight"
      properties(6) = "AddedBy"
      properties(7) = "AddedOn"
      properties(8) = "ChangedBy"
      properties(9) = "ChangedOn"
      properties(10) = "ConcurrencyId"
      properties(11) = "SubmittedFlag"
      properties(12) = "FormModifiedFlag"
      ' Passed to the lookup as a filter so that it matches properties carrying Bindable(True).
      attributes(0) = New BindableAttribute(True)
      ' Resolves the concrete API type for IMetadataForm and gets its descriptors, then Sort
      ' orders them by the names array. For example, FormName comes first and FormModifiedFlag
      ' comes last.
      Return [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IMetadataForm)), attributes).Sort(properties)
    End Function
#End Region

  End Class
End Namespace
