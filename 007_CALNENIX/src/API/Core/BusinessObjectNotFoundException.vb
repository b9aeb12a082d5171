' Signals a failed business object lookup and carries the ListDictionary of predicates that were
' searched on, under a fixed message. GetObjectData writes the predicates under the key
' "Predicates", and the serialization constructor reads them back under the same key, so the two
' names must match.
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization
Imports System.Collections.Specialized

Namespace API.Core

<Serializable()> _
Public Class BusinessObjectNotFoundException
  Inherits System.ApplicationException

  Private val_Predicates As ListDictionary

  Public Sub New(ByVal predicates As ListDictionary)
    MyBase.New("Business object could not be found.")
    val_Predicates = predicates
  End Sub

  ''' <summary>
  ''' This constructor sets no predicates, so Predicates returns Nothing.
  ''' </summary>
  Public Sub New(ByVal message As String, ByVal inner As Exception)
    MyBase.New(message, inner)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
    val_Predicates = CType(info.GetValue("Predicates", GetType(ListDictionary)), ListDictionary)
  End Sub

  Public Overrides Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, _
    ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.GetObjectData(info, context)
    info.AddValue("Predicates", val_Predicates, GetType(ListDictionary))
  End Sub

  Public ReadOnly Property Predicates() As ListDictionary
    Get
      Return val_Predicates
    End Get
  End Property
End Class

End Namespace
