' Exposes one fund-raising moves plan task template record as a business object whose
' column-backed properties read and write through the base class Getter and Setter by column name,
' converting each value with CDec, CStr, CInt, CDate or CLng. The task type is held as a code
' object, and TaskTypeCodeString gives a string view of it that can also be assigned by looking
' the string up in the current code's list. The description and PreventRecursion values are kept
' in fields of the object rather than going through Getter. The shared PropertyDescriptors returns
' the bindable properties of the type mapped to the interface, in a fixed column order.
Imports System.ComponentModel

Namespace FundRaisingInfo
<Serializable()>
<Description("Fund Raising Moves Plan Task Template")>
Public Class FundRaisingMovesPlanTaskTemplate
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate

    #Region "Generated Code"

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Passes Nothing as the row, so the base object is tied to the collection without any
        ' DataRow.
        MyBase.new(Container,Nothing)
        
    End Sub
    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As DataRow)
        ' Binds the object to an existing DataRow so that Getter and Setter work on that row's
        ' columns.
        MyBase.new(Container, Row)
        
    End Sub
    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
        
    End Sub
    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        ' Serialization constructor, needed because the class is marked Serializable; the base
        ' class restores its state from info.
        MyBase.New(info,context)
       
    End Sub

    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Names FundRaisingMovesPlanTaskTemplates as the collection type that holds objects of
            ' this class.
            Return GetType(FundRaisingMovesPlanTaskTemplates)
        End Get
    End Property
    
    Public Overridable Property FundRaisingMovesPlanTemplateId As Decimal _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.FundRaisingMovesPlanTemplateId
        Get
            Return CDec(Getter("FundRaisingMovesPlanTemplateId"))
        End Get
        Set(Value As Decimal)
            Setter("FundRaisingMovesPlanTemplateId", Value)
        End Set
    End Property
    Public Overridable Property TaskName As String _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.TaskName
        Get
            Return CStr(Getter("TaskName"))
        End Get
        Set(Value As String)
            Setter("TaskName", Value)
        End Set
    End Property
    Public Overridable Property TaskSortOrder As Integer _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.TaskSortOrder
        Get
            ' TaskSortOrder is the value that MoveSortOrderUp and MoveSortOrderDown concern,
            ' though both throw in this class.
            Return CInt(Getter("TaskSortOrder"))
        End Get
        Set(Value As Integer)
            Setter("TaskSortOrder", Value)
        End Set
    End Property
    
    Public Overridable Property TaskTypeCode As CALNENIX.API.Core.ICode _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.TaskTypeCode
        Get
            Return CType(Getter("TaskTypeCode"), CALNENIX.API.Core.ICode)
        End Get
        Set(Value As CALNENIX.API.Core.ICode)
            Setter("TaskTypeCode", Value)
        End Set
    End Property
   Public Property TaskTypeCodeString As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.TaskTypeCodeString
        Get
            ' Reads the same TaskTypeCode column as TaskTypeCode, but passes True as the second
            ' Getter argument and converts the result with CStr instead of casting to ICode.
            Return CStr(Getter("TaskTypeCode", True))
        End Get
        Set(value As String)
            ' Looks the string up in the List of the code currently assigned, converts the found
            ' item with ToCodeObject, and writes it through TaskTypeCode so the column is only set
            ' by one path. TaskTypeCode must already hold a code, since its List is reached
            ' through it.
            Me.TaskTypeCode = Me.TaskTypeCode.List.Item(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property TaskDescription As String _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.TaskDescription
        Get
            Return CStr(Getter("TaskDescription"))
        End Get
        Set(Value As String)
            Setter("TaskDescription", Value)
        End Set
    End Property
    Public Overridable Property DurationInDays As Integer _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.DurationInDays
        Get
            Return CInt(Getter("DurationInDays"))
        End Get
        Set(Value As Integer)
            Setter("DurationInDays", Value)
        End Set
    End Property
    Public Overridable Property IfSuccessfulNextTaskName As String _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.IfSuccessfulNextTaskName
        Get
            ' The following task is referenced by its name as a String, not by an id, both here
            ' and in IfNotSuccessfulNextTaskName.
            Return CStr(Getter("IfSuccessfulNextTaskName"))
        End Get
        Set(Value As String)
            Setter("IfSuccessfulNextTaskName", Value)
        End Set
    End Property
    Public Overridable Property IfNotSuccessfulNextTaskName As String _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.IfNotSuccessfulNextTaskName
        Get
            Return CStr(Getter("IfNotSuccessfulNextTaskName"))
        End Get
        Set(Value As String)
            Setter("IfNotSuccessfulNextTaskName", Value)
        End Set
    End Property
    '''<Summary>
    '''When this data was created
    '''</Summary>
    Public Overridable ReadOnly Property AddedOn As Date _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    '''<Summary>
    '''The login name of the user who inserted this data
    '''</Summary>
    Public Overridable ReadOnly Property AddedBy As String _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    '''<Summary>
    '''When this data was last changed
    '''</Summary>
    Public Overridable ReadOnly Property ChangedOn As Date _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    '''<Summary>
    '''The login name of the last user who updated this data
    '''</Summary>
    Public Overridable ReadOnly Property ChangedBy As String _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long _
         Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.ConcurrencyId
        Get
            ' Read-only here like the audit columns; CLng keeps the stored value as a 64-bit
            ' integer.
            Return CLng(Getter("ConcurrencyId"))
        End Get
        

    End Property

    #End Region

 Public Overridable ReadOnly Property SuccessTaskDescription As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.SuccessTaskDescription
        Get
            ' Returns the field as it stands; it starts as an empty string and this class never
            ' assigns it.
            Return _SuccessTaskDescription
        End Get
    End Property
     Public Overridable ReadOnly Property UnSuccessfulDescription As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.UnSuccessfulDescription
        Get
            Return _UnSuccessfulDescription
        End Get
    End Property
     Public Overridable Property PreventRecursion As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.PreventRecursion
        Get
            Return _PreventRecursion
        End Get
        Set(value As Boolean)
            ' Stored only in the field, not through Setter, so the value is not written to the
            ' row; it starts as False.
            _PreventRecursion = value
        End Set
    End Property
     Public Overridable Sub MoveSortOrderDown() Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.MoveSortOrderDown
        ' Always throws; a derived class must override this method for a call to succeed.
        Throw New NotImplementedException(" MoveSortOrderDown is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub
    Public Overridable Sub MoveSortOrderUp() Implements CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate.MoveSortOrderUp
         Throw New NotImplementedException(" MoveSortOrderUp is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Friend, so code in the same assembly can set these values directly even though the
    ''' properties that expose them are read-only.
    ''' </summary>
    Friend _SuccessTaskDescription As String = String.Empty
    Friend _UnSuccessfulDescription As String =String.Empty
    Friend _PreventRecursion As Boolean

  

#Region "Generated Code"

    ''' <summary>
    ''' Shadows the base shared method, so a call made through this class gets this list of
    ''' descriptors.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Resolves the API type for the interface, takes its properties that carry
        ' BindableAttribute(True) from the type cache, and sorts them so the thirteen listed
        ' columns come first in this order. New String(12) gives indices 0 to 12, which is exactly
        ' thirteen slots for the thirteen names. Bindable properties that are not named here come
        ' after them.
        PropertyDescriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate)),
        New Attribute() {New BindableAttribute(True)}).Sort(New String(12) {"FundRaisingMovesPlanTemplateId", "TaskName", "TaskSortOrder", "TaskTypeCode", "TaskDescription", "DurationInDays", "IfSuccessfulNextTaskName", "IfNotSuccessfulNextTaskName", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId"})
    End Function

 
#End Region

End Class
End Namespace
