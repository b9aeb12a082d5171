' Disposable code value tied to a list of codes. Code and Description hold the value, while List
' and Parameters carry the code list and its parameters. IsValid, FillList and ResetCodeValue work
' on these, and ExecuteCodeRequest runs a QueryRequestCollection that may be flagged as a batch.
' The TypeConverter attribute routes binding and design-time conversions through CodeConverter.
Imports System.ComponentModel


Namespace API.Core

    <System.ComponentModel.TypeConverter(GetType(CodeConverter))> _
    Public Interface ICode : Inherits System.IDisposable

#Region " Properties "

        Property Code() As String
        Property Description() As String
        ReadOnly Property List() As CodeList
        Property ValidateCode() As Boolean
        Property DisplayAsCode() As Boolean
        ReadOnly Property Parameters() As CodeParameterList
        Property IsPrefetchAppCodes As Boolean
        ReadOnly Property CanPrefetch As Boolean
        Property BusinessObject As IBusinessObject
        ReadOnly Property BusinessContext As BusinessContext
        ''' <summary>
        ''' The code cache key of this code's list.
        ''' </summary>
        ReadOnly Property HashKey As String
#End Region

#Region " Methods "

        Function ToString() As String
        Function IsValid(Optional ByVal Value As String = "") As Boolean
        Sub ResetCodeValue()
        Sub FillList()

        ''' <summary>
        ''' Omitting IsBatchCodeRequests passes False.
        ''' </summary>
        Sub ExecuteCodeRequest(CodeRequests As CALNENIX.SQLObjects.QueryRequestCollection, Optional IsBatchCodeRequests As Boolean = False)
#End Region

    End Interface

End Namespace
