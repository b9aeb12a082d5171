Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization

Namespace TranscriptInfo
  <Serializable, Description("Transcript Exam Detail")> Public Class TranscriptExamDetail
    Inherits BusinessObject
    Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail

#Region "  Constructors  "
    '
    ' constructors
    '
    Public Sub New()
      ' necessary for serialization
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.new(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' necessary for serialization
      MyBase.New(info, context)
    End Sub

#End Region

#Region "  Public Operations  "
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        Return GetType(TranscriptExamDetails)
      End Get
    End Property

#End Region

#Region "  ValueProperties "
    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property Description() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
      Set(value As String)
        Setter("Description", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As DateTime Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Property TestCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.TestCode
      Get
        Return CType(Getter("TestCode"), String)
      End Get
      Set(value As String)
        Setter("TestCode", Value)
      End Set
    End Property

    Public Overridable Property ExamCode() As String Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.ExamCode
      Get
        Return CType(Getter("ExamCode"), String)
      End Get
      Set(value As String)
        Setter("ExamCode", Value)
      End Set
    End Property

#End Region

#Region "  ListProperties "
    Public Overridable ReadOnly Property TranscriptProgramInfo() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms Implements CALNENIX.API.TranscriptInfo.ITranscriptExamDetail.TranscriptProgramInfo
      Get
        Dim ret As CALNENIX.API.TranscriptInfo.ITranscriptPrograms
        ret = CType(Getter("TranscriptProgramInfo"), CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
        Return ret
      End Get
    End Property

#End Region

#Region "  Property Definitions Overrides "
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim pdList As PropertyDescriptorCollection
      Dim propertyOrder(9) As String
      Dim attributes(0) As Attribute

      propertyOrder(0) = "OrganizationId"
      propertyOrder(1) = "OrganizationUnitId"
      propertyOrder(2) = "Description"
      propertyOrder(3) = "AddedBy"
      propertyOrder(4) = "AddedOn"
      propertyOrder(5) = "ChangedBy"
      propertyOrder(6) = "ChangedOn"
      propertyOrder(7) = "ConcurrencyId"
      propertyOrder(8) = "TestCode"
      propertyOrder(9) = "ExamCode"

      ' Establishes the Bindable Attribute = True for All Properties
      attributes(0) = New BindableAttribute(True)

      ' Get the Default Properties for this Type ...
      pdList = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface( _
                                              GetType(CALNENIX.API.TranscriptInfo.ITranscriptExamDetail)), attributes)

      ' Then Sort 'em!
      pdList = pdList.Sort(propertyOrder)
      Return pdList

    End Function

#End Region

  End Class
End Namespace
