Imports System.Runtime.Serialization

Namespace AwardInfo

''' <summary>
''' Serializable requires the constructor taking SerializationInfo and StreamingContext below, which
''' hands restoring state to the base class.
''' </summary>
<Serializable>
<System.ComponentModel.Description("Award Program Recognition")>
Public Class AwardProgramRecognition
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition

#Region " AwardProgramRecognition Initialization (New) "

  Public Sub New()
    ' Required for serialization.
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
    ' Nothing is passed as the row; use the overload taking a DataRow to build the object over
    ' existing data.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region " AwardProgramRecognition Object Container Type "
  Public Overrides ReadOnly Property ContainerType As System.Type
    Get
      ' The base class reads this to know that AwardProgramRecognitions is the collection type
      ' holding these objects.
      Return GetType(AwardProgramRecognitions)
    End Get
  End Property
#End Region

#Region " AwardProgramRecognition Object Property Getters and Setters "
  ''' <summary>
  ''' Gets or sets the System.String value of OrganizationId.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the OrganizationId.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.OrganizationId
    Get
      Return CType(Me.Getter("OrganizationId"), String)
    End Get
    Set(ByVal Value As String)
      ' The field name passed to Setter must match the one used in the getter and in
      ' PropertyDescriptors, or reads and writes go to different fields.
      Me.Setter("OrganizationId", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.String value of OrganizationUnitId.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the OrganizationUnitId.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.OrganizationUnitId
    Get
      Return CType(Me.Getter("OrganizationUnitId"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("OrganizationUnitId", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.Int64 value of AwardRecognitionId.
  ''' </summary>
  ''' <value>
  ''' A System.Int64 value that represents the AwardRecognitionId.
  ''' </value>
  ''' <returns>
  ''' Returns System.Int64 value.
  ''' </returns>
  Public Overridable Property AwardRecognitionId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.AwardRecognitionId
    Get
      ' If Getter returns Nothing, CType gives 0 here instead of throwing, so an empty field reads
      ' as 0.
      Return CType(Me.Getter("AwardRecognitionId"), Long)
    End Get
    Set(ByVal Value As Long)
      Me.Setter("AwardRecognitionId", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.Int64 value of AwardId.
  ''' </summary>
  ''' <value>
  ''' A System.Int64 value that represents the AwardId.
  ''' </value>
  ''' <returns>
  ''' Returns System.Int64 value.
  ''' </returns>
  Public Overridable Property AwardId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.AwardId
    Get
      Return CType(Me.Getter("AwardId"), Long)
    End Get
    Set(ByVal Value As Long)
      Me.Setter("AwardId", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the Core.ICode value of RecognitionLevelCode.
  ''' </summary>
  ''' <value>
  ''' A Core.ICode value that represents the RecognitionLevelCode.
  ''' </value>
  ''' <returns>
  ''' Returns Core.ICode value.
  ''' </returns>
  Public Overridable Property RecognitionLevelCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.RecognitionLevelCode
    Get
      Return CType(Me.Getter("RecognitionLevelCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Me.Setter("RecognitionLevelCode", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.String value of RecognitionLevelCodeString.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the RecognitionLevelCodeString.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Property RecognitionLevelCodeString() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.RecognitionLevelCodeString
    Get
      ' Passing True asks Getter for the string form of the same RecognitionLevelCode field, so
      ' this property has no storage of its own and always mirrors the code object.
      Return CType(Me.Getter("RecognitionLevelCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The string is resolved through the code list reached from the current RecognitionLevelCode
      ' value and stored as a code object, so setting this property also replaces
      ' RecognitionLevelCode.
      Me.RecognitionLevelCode = RecognitionLevelCode.List(Value).ToCodeObject
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.String value of Description.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the Description.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Overridable Property Description() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.Description
    Get
      Return CType(Me.Getter("Description"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("Description", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.Decimal value of AwardedAmount.
  ''' </summary>
  ''' <value>
  ''' A System.Decimal value that represents the AwardedAmount.
  ''' </value>
  ''' <returns>
  ''' Returns System.Decimal value.
  ''' </returns>
  Public Overridable Property AwardedAmount() As Decimal Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.AwardedAmount
    Get
      ' If Getter returns Nothing, CType gives 0D, so an unset amount reads as zero.
      Return CType(Me.Getter("AwardedAmount"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Me.Setter("AwardedAmount", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets the System.String value of AddedBy.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the AddedBy.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.AddedBy
    Get
      ' The audit fields AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter,
      ' so code using this class cannot assign them through these properties.
      Return CType(Me.Getter("AddedBy"), String)
    End Get
  End Property
  ''' <summary>
  ''' Gets the System.DateTime value of AddedOn.
  ''' </summary>
  ''' <value>
  ''' A System.DateTime value that represents the AddedOn.
  ''' </value>
  ''' <returns>
  ''' Returns System.DateTime value.
  ''' </returns>
  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.AddedOn
    Get
      ' If Getter returns Nothing, CType gives Date.MinValue here, not an error.
      Return CType(Me.Getter("AddedOn"), Date)
    End Get
  End Property
  ''' <summary>
  ''' Gets the System.String value of ChangedBy.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the ChangedBy.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.ChangedBy
    Get
      Return CType(Me.Getter("ChangedBy"), String)
    End Get
  End Property
  ''' <summary>
  ''' Gets the System.DateTime value of ChangedOn.
  ''' </summary>
  ''' <value>
  ''' A System.DateTime value that represents the ChangedOn.
  ''' </value>
  ''' <returns>
  ''' Returns System.DateTime value.
  ''' </returns>
  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.ChangedOn
    Get
      Return CType(Me.Getter("ChangedOn"), Date)
    End Get
  End Property
  ''' <summary>
  ''' Gets the System.Int64 value of ConcurrencyId.
  ''' </summary>
  ''' <value>
  ''' A System.Int64 value that represents the ConcurrencyId.
  ''' </value>
  ''' <returns>
  ''' Returns System.Int64 value.
  ''' </returns>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.ConcurrencyId
    Get
      Return CType(Me.Getter("ConcurrencyId"), Long)
    End Get
  End Property
  ''' <summary>
  ''' Gets or sets the System.String value of Comments.
  ''' </summary>
  ''' <value>
  ''' A System.String value that represents the Comments.
  ''' </value>
  ''' <returns>
  ''' Returns System.String value.
  ''' </returns>
  Public Overridable Property Comments() As String Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.Comments
    Get
      Return CType(Me.Getter("Comments"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("Comments", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.Int32 value of AwardQuantity.
  ''' </summary>
  ''' <value>
  ''' A System.Int32 value that represents the AwardQuantity.
  ''' </value>
  ''' <returns>
  ''' Returns System.Int32 value.
  ''' </returns>
  Public Overridable Property AwardQuantity() As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.AwardQuantity
    Get
      Return CType(Me.Getter("AwardQuantity"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("AwardQuantity", Value)
    End Set
  End Property
  ''' <summary>
  ''' Gets or sets the System.Int32 value of SortOrder.
  ''' </summary>
  ''' <value>
  ''' A System.Int32 value that represents the SortOrder.
  ''' </value>
  ''' <returns>
  ''' Returns System.Int32 value.
  ''' </returns>
  Public Overridable Property SortOrder() As Integer Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.SortOrder
    Get
      Return CType(Me.Getter("SortOrder"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Me.Setter("SortOrder", Value)
    End Set
  End Property
#End Region

#Region " AwardProgramRecognition Methods "

  ''' <summary>
  ''' This always throws NotImplementedException in this class; only an override can supply the
  ''' deletion.
  ''' </summary>
  Public Overridable Sub DeleteRecognitionLevel() Implements CALNENIX.API.AwardInfo.IAwardProgramRecognition.DeleteRecognitionLevel
    Throw New NotImplementedException(" DeleteRecognitionLevel is not implemeted in the generated layer.  Please use the base layer method.")
  End Sub

#End Region

#Region " AwardProgramRecognition Property Profile "

  Public Shared Function PropertyDescriptors() _
    As System.ComponentModel.PropertyDescriptorCollection
    ' Sorted in case we ever want to send to UI.
    Dim b As System.ComponentModel.PropertyDescriptorCollection
    ' The upper bound is 14, giving 15 slots; adding a property to the order means raising it, or
    ' the new assignment goes out of range.
    Dim c(14) As String
    Dim Attributes(0) As Attribute
    c(0) = "OrganizationId"
    c(1) = "OrganizationUnitId"
    c(2) = "AwardRecognitionId"
    c(3) = "AwardId"
    c(4) = "RecognitionLevelCode"
    c(5) = "Description"
    c(6) = "AwardedAmount"
    c(7) = "AddedBy"
    c(8) = "AddedOn"
    c(9) = "ChangedBy"
    c(10) = "ChangedOn"
    c(11) = "ConcurrencyId"
    c(12) = "Comments"
    c(13) = "AwardQuantity"
    c(14) = "SortOrder"
    Attributes(0) = New System.ComponentModel.BindableAttribute(True)
    ' Properties are read from the API type registered for the interface, which need not be this
    ' class, and only those marked Bindable(True) are kept.
    b = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.AwardInfo.IAwardProgramRecognition)), Attributes)
    ' Sort(c) puts the named properties first in this order and any other returned descriptors
    ' after them, so RecognitionLevelCodeString, which is not listed, cannot land among them.
    Return b.Sort(c)
  End Function

#End Region

End Class
End Namespace
