Option Strict On
Option Explicit On
Option Infer On

Namespace ApplicationInfo
<Serializable(), System.ComponentModel.Description("Application Product Question")>
Public Class ApplicationProductQuestion
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion

	Public Sub New()
		MyBase.New()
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

	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(CALNENIX.API.Generated.ApplicationInfo.ApplicationProductQuestions)
		End Get
	End Property

#Region "ApplicationProductQuestion Properties"
	Public Overridable Property ApplicationQuestionId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ApplicationQuestionId
		Get
			Return CType(Getter("ApplicationQuestionId"), Long)
		End Get
		Set(ByVal value As Long)
			Setter("ApplicationQuestionId", value)
		End Set
	End Property

	Public Overridable Property ProductId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ProductId
		Get
			Return CType(Getter("ProductId"), Long)
		End Get
		Set(ByVal value As Long)
			Setter("ProductId", value)
		End Set
	End Property

	Public Overridable Property QuestionCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.QuestionCategoryCode
		Get
			Return CType(Getter("QuestionCategoryCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("QuestionCategoryCode", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property QuestionCategoryCodeString() As String
		Get
			 Return CType(Getter("QuestionCategoryCode", True),String)
		End Get
		Set(ByVal value As String)
			QuestionCategoryCode = QuestionCategoryCode.List(value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property QuestionText() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.QuestionText
		Get
			Return CType(Getter("QuestionText"), String)
		End Get
		Set(ByVal value As String)
			Setter("QuestionText", value)
		End Set
	End Property

	Public Overridable Property SortOrder() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.SortOrder
		Get
			Return CType(Getter("SortOrder"), Long)
		End Get
		Set(ByVal value As Long)
			Setter("SortOrder", value)
		End Set
	End Property

	Public Overridable Property AnswerRequiredFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AnswerRequiredFlag
		Get
			Return CType(Getter("AnswerRequiredFlag"), Boolean)
		End Get
		Set(ByVal value As Boolean)
			Setter("AnswerRequiredFlag", value)
		End Set
	End Property

#End Region

#Region "BusinessObject Properties"
	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AddedBy
		Get
			Return CType(Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AddedOn
		Get
			Return CType(Getter("AddedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ChangedBy
		Get
			Return CType(Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ChangedOn
		Get
			Return CType(Getter("ChangedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"), String)
		End Get
	End Property

#End Region

#Region "ApplicationActivityRecord Properties"
	Public Overridable Property Subsystem() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.Subsystem
		Get
			Return CType(Getter("Subsystem"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("Subsystem", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property SubsystemString() As String
		Get
			 Return CType(Getter("Subsystem", True),String)
		End Get
		Set(ByVal value As String)
			Subsystem = Subsystem.List(value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property StartDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.StartDate
		Get
			Return CType(Getter("StartDate"), Date)
		End Get
		Set(ByVal value As Date)
			Setter("StartDate", value)
		End Set
	End Property

	Public Overridable Property EndDate() As Date Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.EndDate
		Get
			Return CType(Getter("EndDate"), Date)
		End Get
		Set(ByVal value As Date)
			Setter("EndDate", value)
		End Set
	End Property

	Public Overridable Property AllowMultipleAnswersFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AllowMultipleAnswersFlag
		Get
			Return CType(Getter("AllowMultipleAnswersFlag"), Boolean)
		End Get
		Set(ByVal value As Boolean)
			Setter("AllowMultipleAnswersFlag", value)
		End Set
	End Property

	Public Overridable ReadOnly Property ActiveFlag() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ActiveFlag
		Get
			Return CType(Getter("ActiveFlag"), Boolean)
		End Get
	End Property

	Public Overridable Property AnswerTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AnswerTypeCode
		Get
			Return CType(Getter("AnswerTypeCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("AnswerTypeCode", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property AnswerTypeCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AnswerTypeCodeString
		Get
			 Return CType(Getter("AnswerTypeCode", True),String)
		End Get
		Set(ByVal value As String)
			AnswerTypeCode = AnswerTypeCode.List(value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property AnswerValidationCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AnswerValidationCode
		Get
			Return CType(Getter("AnswerValidationCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("AnswerValidationCode", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property AnswerValidationCodeString() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.AnswerValidationCodeString
		Get
			 Return CType(Getter("AnswerValidationCode", True),String)
		End Get
		Set(ByVal value As String)
			AnswerValidationCode = AnswerValidationCode.List(value).ToCodeObject()
		End Set
	End Property
	Public Overridable Property DefaultAnswerSubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.DefaultAnswerSubcode
		Get
			Return CType(Getter("DefaultAnswerSubcode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("DefaultAnswerSubcode", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property DefaultAnswerSubcodeString() As String
		Get
			 Return CType(Getter("DefaultAnswerSubcode", True),String)
		End Get
		Set(ByVal value As String)
			DefaultAnswerSubcode = DefaultAnswerSubcode.List(value).ToCodeObject()
		End Set
	End Property
	Public Overridable ReadOnly Property QuestionInfo() As CALNENIX.API.ApplicationInfo.IApplicationQuestion Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.QuestionInfo
		Get
			Return CType(Getter("QuestionInfo"), CALNENIX.API.ApplicationInfo.IApplicationQuestion)
		End Get
	End Property

	Public Overridable Property ApplicationProductQuestionId() As Long Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ApplicationProductQuestionId
		Get
			Return CType(Getter("ApplicationProductQuestionId"), Long)
		End Get
		Set(ByVal value As Long)
			Setter("ApplicationProductQuestionId", value)
		End Set
	End Property

	Public Overridable Property ApplicationQuestionCode() As String Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ApplicationQuestionCode
		Get
			Return CType(Getter("ApplicationQuestionCode"), String)
		End Get
		Set(ByVal value As String)
			Setter("ApplicationQuestionCode", value)
		End Set
	End Property

	Public Overridable Property PresentationCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.PresentationCode
		Get
			Return CType(Getter("PresentationCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("PresentationCode", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property PresentationCodeString() As String
		Get
			 Return CType(Getter("PresentationCode", True),String)
		End Get
		Set(ByVal value As String)
			PresentationCode = PresentationCode.List(value).ToCodeObject()
		End Set
	End Property
	Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.ProductInfo
		Get
			Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
		End Get
	End Property

	Friend _IsValidationCodesRequired As Boolean
	Public Overridable ReadOnly Property IsValidationCodesRequired() As Boolean Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.IsValidationCodesRequired
		Get
			Return _IsValidationCodesRequired
		End Get
	End Property

	Public Overridable Property RateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ApplicationInfo.IApplicationProductQuestion.RateStructure
		Get
			Return CType(Getter("RateStructure"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			Setter("RateStructure", value)
		End Set
	End Property

	<System.ComponentModel.Browsable(False), System.ComponentModel.ReadOnly(True)>
	Public Property RateStructureString() As String
		Get
			 Return CType(Getter("RateStructure", True),String)
		End Get
		Set(ByVal value As String)
			RateStructure = RateStructure.List(value).ToCodeObject()
		End Set
	End Property

#End Region

Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			Dim properties() As String = New String(22) {}
			Dim attributes(0) As Attribute
			                    properties(0) = "ApplicationQuestionId"
			                    properties(1) = "ProductId"
			                    properties(2) = "QuestionCategoryCode"
			                    properties(3) = "QuestionText"
			                    properties(4) = "SortOrder"
			                    properties(5) = "AnswerRequiredFlag"
			                    properties(6) = "AddedBy"
			                    properties(7) = "AddedOn"
			                    properties(8) = "ChangedBy"
			                    properties(9) = "ChangedOn"
			                    properties(10) = "ConcurrencyId"
			                    properties(11) = "Subsystem"
			                    properties(12) = "StartDate"
			                    properties(13) = "EndDate"
			                    properties(14) = "AllowMultipleAnswersFlag"
			                    properties(15) = "ActiveFlag"
			                    properties(16) = "AnswerTypeCode"
			                    properties(17) = "AnswerValidationCode"
			                    properties(18) = "DefaultAnswerSubcode"
			                    properties(19) = "ApplicationProductQuestionId"
			                    properties(20) = "ApplicationQuestionCode"
			                    properties(21) = "PresentationCode"
			                    properties(22) = "RateStructure"
			            
			attributes(0) = New System.ComponentModel.BindableAttribute(True)
			Dim coll As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationProductQuestion)), attributes)
			Return coll.Sort(properties)
		End Function
End Class
End Namespace
