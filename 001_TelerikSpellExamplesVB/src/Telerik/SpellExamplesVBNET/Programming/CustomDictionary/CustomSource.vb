Imports Telerik.SpellExamplesVB
Imports System
Imports System.Collections
Imports System.Web
Imports Telerik.WebControls

Namespace Global.Telerik.SpellExamplesVBNET.Programming.CustomDictionary
    ''' <summary>
    ''' Supplies custom words from one ArrayList shared through the application cache under the key
    ''' "words". Each instance keeps its own read position.
    ''' </summary>
    Public Class CustomSource
        Implements ICustomDictionarySource
        ' the position of the next word to read
        Private position As Int32

        Public Sub New()
            position = 0
        End Sub

        ''' <summary>
        ''' The list is created on first use or after the cache has dropped it, and any words added
        ''' before that are gone. It is created under a lock and synchronized, as requests share it.
        ''' </summary>
        Private ReadOnly Property WordsList() As ArrayList
            Get
                SyncLock GetType(CustomSource)
                    ' check if the list is null (empty cache)
                    If HttpContext.Current.Cache("words") Is Nothing Then
                        HttpContext.Current.Cache("words") = ArrayList.Synchronized(New ArrayList)
                    End If
                    Return CType(HttpContext.Current.Cache("words"), ArrayList)
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Path, language and appendix are ignored. The words come only from the cache.
        ''' </summary>
        Public Property DictionaryPath() As String Implements ICustomDictionarySource.DictionaryPath
            Get
                Return String.Empty
            End Get
            Set(ByVal Value As String)
                ' not used
            End Set
        End Property

        Public Property Language() As String Implements ICustomDictionarySource.Language
            Get
                Return String.Empty
            End Get
            Set(ByVal Value As String)
                ' not used
            End Set
        End Property

        Public Property CustomAppendix() As String Implements ICustomDictionarySource.CustomAppendix
            Get
                Return String.Empty
            End Get
            Set(ByVal Value As String)
                ' not used
            End Set
        End Property

        ''' <summary>
        ''' Returns the words in order, then Nothing once all are read. Example: with 3 words, calls
        ''' 1 to 3 return them and the fourth returns Nothing.
        ''' </summary>
        Public Function ReadWord() As String Implements ICustomDictionarySource.ReadWord
            If position >= WordsList.Count Then
                Return Nothing
            Else
                ' get the record at position
                Dim res As String = CStr(WordsList(position))
                position += 1
                Return res
            End If
        End Function

        Public Sub AddWord(ByVal word As String) Implements ICustomDictionarySource.AddWord
            ' Words go to the shared cached list, so every instance and request sees them.
            WordsList.Add(word)
        End Sub
    End Class
End Namespace
