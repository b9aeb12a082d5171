Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports System
Imports System.Collections

Namespace API.Core

    ''' <summary>
    ''' Code lists are kept by string key with the Hashtable's default comparer, so keys are matched
    ''' case-sensitively.
    ''' </summary>
    <Serializable()> Public Class CodeCache
        Implements IDisposable

        Private _hash As Hashtable

        Public Sub New()
            _hash = Hashtable.Synchronized(New Hashtable)
        End Sub

        ' Adds/replaces an ICodeList keyed with a provided string.
        Public Sub Store(ByVal Key As String, ByVal List As ICodeList)
            ' The key is checked again inside the lock, so two callers storing the same new key
            ' cannot both reach Add, which throws on a duplicate key.
            If Not _hash.Contains(Key) Then
                SyncLock _hash
                    If Not _hash.Contains(Key) Then _hash.Add((Key), List)
                End SyncLock
            Else
                ' For an existing key the indexer replaces the entry, so the latest Store wins.
                _hash((Key)) = List
            End If
        End Sub

        ' Fetch a codelist from cache with its Key.
        Public Function Fetch(ByVal Key As String) As ICodeList

            ' A missing key never returns Nothing. It returns a new empty CodeList, and that list
            ' is not cached.
            If (_hash.Contains(Key)) Then
                ' retrieve the codelist
                Return CType(_hash(Key), ICodeList)
            End If

            ' We return a blank (or empty) codelist if no such codelist cached with the matching key
            Return New CodeList
        End Function

        ' Returns if a codelist with the Key is already cached.
        Public Function Contains(ByVal Key As String) As Boolean
            Return _hash.Contains(Key)
        End Function

        ' Clears all cached codelists.
        Public Sub Clear()
            _hash.Clear()
        End Sub

        ' Returns the total count of codelists cached.
        Public Function Count() As Integer
            Return _hash.Count
        End Function

        ' Clears any key matching the given Pattern, eg., ^Orders\..*
        Public Sub Clear(ByVal KeyPattern As String)
            ' KeyPattern is a regular expression, not a prefix. For example, ^Orders\. removes
            ' Orders.Status but not MyOrders.Status. An invalid pattern throws before anything is
            ' removed.
            Dim tmpCache As Regex = New Regex(KeyPattern)
            ' Matching keys are collected first because removing entries while enumerating Keys
            ' would throw.
            ' Another thread's Store would break the enumeration, so both run under the table's lock.
            Dim keys2clear As New ArrayList
            SyncLock _hash.SyncRoot
                For Each k As String In _hash.Keys
                    If tmpCache.IsMatch(k) Then keys2clear.Add(k)
                Next

                For Each s As String In keys2clear
                    _hash.Remove(s)
                Next
            End SyncLock

        End Sub

        'Clear references
        Protected Overridable Sub Dispose()
            ' Only the table reference is dropped. The cached lists themselves are not disposed.
            _hash = Nothing
        End Sub

#Region " IDisposable Support "
        Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
            Me.Dispose()
        End Sub

#End Region

    End Class
End Namespace
