' Maps English captions to translations for the current language, using a shared dictionary filled
' on each Reset. Translate calls Reset on first use. Reset reads the language from
' [Global].App.Context and turns translation off for any language starting with "EN"; otherwise it
' loads the caption table from the server. A value with no translation, or any call made while
' translation is off, comes back unchanged.
Namespace API.Core
  ''' <summary>A <B>singleton</B> class that can be used for getting cached translated words.</summary>
  <Serializable> _
  Public Class Translator

#Region " Singleton Support "
    ''' <summary>
    ''' Protected so outside code cannot create instances; every member is Shared.
    ''' </summary>
    Protected Sub New()
      MyBase.New()
    End Sub
#End Region

#Region " Class Variables "
    Private Shared _Words As Collections.Specialized.StringDictionary
    Private Shared _ShouldTranslate As Boolean
#End Region

    ''' <summary>Reset the language translation mechanism (usually done on Idle)</summary>
    Public Shared Sub Reset()
      _Words = New Collections.Specialized.StringDictionary
      ' The prefix test ignores case, so "en", "EN-US" and "English" all turn translation off.
      If [Global].App.Context.Language.ToUpper.StartsWith("EN") Then
        _ShouldTranslate = False
      Else
        _ShouldTranslate = LoadWordList([Global].App.Context.Language)
      End If
    End Sub

    ''' <summary>Load the list of translated words or phrases for the specified Language into memory</summary>
    ''' <returns>True to Translate, False to not.</returns>
    Private Shared Function LoadWordList(ByVal Language As String) As Boolean
      Dim request As SqlObjects.ISelectRequest = Nothing
      Dim sel As SqlObjects.ISelectTable = Nothing
      Dim result As SqlObjects.IQueryResult = Nothing

      request = New SqlObjects.SelectRequest("Captions")
      With request
        .Tables.Add("App_Caption_Translation")
        sel = .Tables("App_Caption_Translation")
        sel.ResultColumns.Add("English_Caption")
        sel.ResultColumns.Add("Translated_Caption")
        sel = Nothing
        .Parameters.Add("App_Caption_Translations", "Language", "LanguageName", Language)
        .OrderByColumns.Add("English_Caption", "English_Caption", True)
      End With

      Try
        result = [Global].App.Execute(request)
        If Not result Is Nothing AndAlso result.Success _
          AndAlso Not result.DataSet Is Nothing AndAlso Not result.DataSet.Tables Is Nothing Then
          ' An empty caption table turns translation off, the same as a failed query.
          If result.DataSet.Tables("Captions").Rows.Count = 0 Then
            Return False
          End If

          For Each row As DataRow In result.DataSet.Tables("Captions").Rows
            ' StringDictionary ignores key case, so Translate matches "Save" and "SAVE" alike, and
            ' Add throws when two captions are equal ignoring case.
            _Words.Add(CType(row("English_Caption"), String), CType(row("Translated_Caption"), String))
          Next

          Return True
        End If

        Return False

      Finally
        If Not result Is Nothing AndAlso Not result.DataSet Is Nothing Then
          ' Runs on every exit, including exceptions, clearing the returned rows.
          result.DataSet.Clear()
        End If
        result = Nothing
        request = Nothing
      End Try

    End Function

    ''' <summary>Return the cached translated word or phrase for the given Value.</summary>
    Public Shared Function Translate(ByVal Value As String) As String
      If _Words Is Nothing Then Reset()
      If _ShouldTranslate Then
        If _Words.ContainsKey(Value) Then
          Return _Words(Value)
        End If
        Return Value
      End If
      Return Value
    End Function

  End Class
End Namespace
