' Defines a strongly typed business object for one review-process email record, holding ids,
' organization fields, role codes, notification details, comments and audit stamps. Each property
' reads and writes a named value through the inherited Getter and Setter rather than a backing
' field, so the base class owns the state. The constructors forward to the base class, which can
' fill the object from a data row, a schema or serialized data. PropertyDescriptors exposes the
' bindable properties to data binding in a fixed order.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports System.Data.SqlClient
Imports System.Reflection

Namespace AbstractInfo
''' <summary>
''' This class provides the base class for a strongly-typed object
''' </summary>
<System.Serializable(), System.ComponentModel.Description("Abstract Review Process Email Base")> _
Public Class AbstractReviewProcessEmailBase
   Inherits BusinessObject
   Implements IAbstractReviewProcessEmailBase

#Region " Declarations "

#End Region

#Region "Constructors"
   ''' <summary>
   ''' Constructor for the normal object creation.
   ''' </summary>
   Public Sub New()
      ' Creates a standalone object that belongs to no collection and has no values loaded from a
      ' row.
      MyBase.New()
   End Sub

   ''' <summary>
   ''' Constructor that adds itself to an Business Object Collection.
   ''' </summary>
   Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Joins the given collection but passes Nothing as the row, so no property values are copied
      ' in at creation time.
      MyBase.New(Container, Nothing)
   End Sub

   ''' <summary>
   ''' Constructor that adds itself to an Business Object Collection.
   ''' In addition it will set the values of all of its properties
   ''' from the provided Data Row.
   ''' </summary>
   Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      ' Joins the given collection and hands the row to the base class, which loads the property
      ' values from it.
      MyBase.New(Container, Row)
   End Sub

   ''' <summary>
   ''' Constructor that uses the provided Schema.
   ''' </summary>
   Public Sub New(ByVal Schema As ISchema)
      ' Passes the schema straight to the base class, which decides how it shapes the stored
      ' values.
      MyBase.New(Schema)
   End Sub

   ''' <summary>
   ''' Constructor that loads the object from the Serialization Streams.
   ''' </summary>
   Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' Supplies the constructor signature used during deserialization and forwards the stream
      ' data to the base class to restore state.
      MyBase.New(info, context)
   End Sub

#End Region

#Region " Base Methods "
   ''' <summary>
   ''' Reports AbstractReviewProcessEmailBases as the collection type that holds objects of this
   ''' class.
   ''' </summary>
   Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
         Return GetType(AbstractReviewProcessEmailBases)
      End Get
   End Property

#End Region

#Region " Base Properties "
   Public Overridable Property AbstractReviewProcessEmailBaseId() As Long Implements IAbstractReviewProcessEmailBase.AbstractReviewProcessEmailBaseId
      Get
         ' The string key must match the name the base class stores the value under. With Option
         ' Strict, CType turns a Nothing value into 0.
         Return CType(Getter("AbstractReviewProcessEmailBaseId"), Long)
      End Get
      Set(ByVal Value As Long)
         Setter("AbstractReviewProcessEmailBaseId", Value)
      End Set
   End Property

   Public Overridable Property AbstractReviewProcessBaseId() As Long Implements IAbstractReviewProcessEmailBase.AbstractReviewProcessBaseId
      Get
         Return CType(Getter("AbstractReviewProcessBaseId"), Long)
      End Get
      Set(ByVal Value As Long)
         Setter("AbstractReviewProcessBaseId", Value)
      End Set
   End Property

   Public Overridable Property OrganizationId() As String Implements IAbstractReviewProcessEmailBase.OrganizationId
      Get
         ' A Nothing stored value comes back as Nothing, not as an empty string.
         Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
         Setter("OrganizationId", Value)
      End Set
   End Property

   Public Overridable Property OrganizationUnitId() As String Implements IAbstractReviewProcessEmailBase.OrganizationUnitId
      Get
         Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
         Setter("OrganizationUnitId", Value)
      End Set
   End Property

   ''' <summary>
   ''' Holds a code object rather than a raw value. The matching StaffOrReviewerCodeString property
   ''' reads and writes the same stored key in text form.
   ''' </summary>
   Public Overridable Property StaffOrReviewerCode() As ICode Implements IAbstractReviewProcessEmailBase.StaffOrReviewerCode
      Get
         Return CType(Getter("StaffOrReviewerCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
         Setter("StaffOrReviewerCode", Value)
      End Set
   End Property

   Public Property StaffOrReviewerCodeString() As String Implements IAbstractReviewProcessEmailBase.StaffOrReviewerCodeString
      Get
         ' Passing True to Getter reads the same "StaffOrReviewerCode" entry but returns it as a
         ' string, so it needs no separate stored field.
         Return CType(Getter("StaffOrReviewerCode", True), String)
      End Get
      Set(ByVal Value As String)
         ' Finds the new code by calling List on the code object already held, so a code object
         ' must be set before this setter is used. The matched entry becomes a code object and is
         ' assigned through StaffOrReviewerCode, which means it goes through that property's
         ' Setter path.
         Me.StaffOrReviewerCode = Me.StaffOrReviewerCode.List(Value).ToCodeObject
      End Set
   End Property

   Public Overridable Property ReviewerRoleCode() As ICode Implements IAbstractReviewProcessEmailBase.ReviewerRoleCode
      Get
         Return CType(Getter("ReviewerRoleCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
         Setter("ReviewerRoleCode", Value)
      End Set
   End Property

   Public Property ReviewerRoleCodeString() As String Implements IAbstractReviewProcessEmailBase.ReviewerRoleCodeString
      Get
         Return CType(Getter("ReviewerRoleCode", True), String)
      End Get
      Set(ByVal Value As String)
         ' Works like the other string-to-code setters: it looks up the text in the current
         ' ReviewerRoleCode's list and converts the result to a code object.
         Me.ReviewerRoleCode = Me.ReviewerRoleCode.List(Value).ToCodeObject
      End Set
   End Property

   Public Overridable Property NotificationServiceNotificationId() As Long Implements IAbstractReviewProcessEmailBase.NotificationServiceNotificationId
      Get
         Return CType(Getter("NotificationServiceNotificationId"), Long)
      End Get
      Set(ByVal Value As Long)
         Setter("NotificationServiceNotificationId", Value)
      End Set
   End Property

   Public Overridable Property NotificationEmailBody() As String Implements IAbstractReviewProcessEmailBase.NotificationEmailBody
      Get
         Return CType(Getter("NotificationEmailBody"), String)
      End Get
      Set(ByVal Value As String)
         Setter("NotificationEmailBody", Value)
      End Set
   End Property

   Public Overridable Property Comments() As String Implements IAbstractReviewProcessEmailBase.Comments
      Get
         Return CType(Getter("Comments"), String)
      End Get
      Set(ByVal Value As String)
         Setter("Comments", Value)
      End Set
   End Property

   ''' <summary>
   ''' This audit stamp has no setter, so its value only comes through the base class, for example
   ''' from a loaded row or deserialization. If the value is Nothing, CType returns Date's default
   ''' value.
   ''' </summary>
   Public Overridable ReadOnly Property AddedOn() As Date Implements IAbstractReviewProcessEmailBase.AddedOn
      Get
         Return CType(Getter("AddedOn"), Date)
      End Get
   End Property

   Public Overridable ReadOnly Property AddedBy() As String Implements IAbstractReviewProcessEmailBase.AddedBy
      Get
         Return CType(Getter("AddedBy"), String)
      End Get
   End Property

   Public Overridable ReadOnly Property ChangedOn() As Date Implements IAbstractReviewProcessEmailBase.ChangedOn
      Get
         Return CType(Getter("ChangedOn"), Date)
      End Get
   End Property

   Public Overridable ReadOnly Property ChangedBy() As String Implements IAbstractReviewProcessEmailBase.ChangedBy
      Get
         Return CType(Getter("ChangedBy"), String)
      End Get
   End Property

   ''' <summary>
   ''' Read-only, so calling code cannot change it directly. Only the base class's loaded state
   ''' supplies it.
   ''' </summary>
   Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAbstractReviewProcessEmailBase.ConcurrencyId
      Get
         Return CType(Getter("ConcurrencyId"), Long)
      End Get
   End Property

   Public Overridable Property StaffRoleCode() As ICode Implements IAbstractReviewProcessEmailBase.StaffRoleCode
      Get
         Return CType(Getter("StaffRoleCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
         Setter("StaffRoleCode", Value)
      End Set
   End Property

   Public Property StaffRoleCodeString() As String Implements IAbstractReviewProcessEmailBase.StaffRoleCodeString
      Get
         Return CType(Getter("StaffRoleCode", True), String)
      End Get
      Set(ByVal Value As String)
         ' StaffRoleCodeString is not in the PropertyDescriptors sort list. Names not in that list
         ' are placed after the listed ones, in alphabetical order.
         Me.StaffRoleCode = Me.StaffRoleCode.List(Value).ToCodeObject
      End Set
   End Property

#End Region

#Region " Dynamic Property Descriptors "
   ''' <summary>
   ''' Use the property descriptors to dynamically access values on the object.
   ''' </summary>
   Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

      ' Pass in the classes properties to sort them.
      ' Annotate with BindableAttribute to allow the class to be used in the Data Binding Process.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAbstractReviewProcessEmailBase)), New System.Attribute() {New BindableAttribute(True)}).Sort(New String() {"AbstractReviewProcessEmailBaseId", "AbstractReviewProcessBaseId", "OrganizationId", "OrganizationUnitId", "StaffOrReviewerCode", "ReviewerRoleCode", "NotificationServiceNotificationId", "NotificationEmailBody", "Comments", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId", "StaffRoleCode"})

   End Function

#End Region

End Class
End Namespace
