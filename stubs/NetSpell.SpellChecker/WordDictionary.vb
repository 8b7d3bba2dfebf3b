' Stand-in for NetSpell.SpellChecker.Dictionary.WordDictionary, the word list of the spelling
' library that no registry serves: it reads the en_US Hunspell dictionary from DictionaryFolder
' through WeCantSpell.Hunspell and adds the words of the user file.
Imports System.IO
Imports WeCantSpell.Hunspell

Namespace NetSpell.SpellChecker.Dictionary

    ''' <summary>The en_US dictionary of DictionaryFolder plus the user's own words.</summary>
    Public Class WordDictionary
        Private _dictionaryFolder As String = ""
        Private _enableUserFile As Boolean
        Private _userFile As String = "user.dic"
        Private _words As WordList

        ''' <summary>Folder of en_US.dic, en_US.aff and the user file; relative to the program's folder unless rooted.</summary>
        Public Property DictionaryFolder As String
            Get
                Return _dictionaryFolder
            End Get
            Set(value As String)
                _dictionaryFolder = value
                _words = Nothing
            End Set
        End Property

        ''' <summary>Whether the words of UserFile count as correct and added words are kept there.</summary>
        Public Property EnableUserFile As Boolean
            Get
                Return _enableUserFile
            End Get
            Set(value As Boolean)
                _enableUserFile = value
                _words = Nothing
            End Set
        End Property

        ''' <summary>Name of the user file (one word a line) in DictionaryFolder.</summary>
        Public Property UserFile As String
            Get
                Return _userFile
            End Get
            Set(value As String)
                _userFile = value
                _words = Nothing
            End Set
        End Property

        Private Function FolderFile(name As String) As String
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _dictionaryFolder, name)
        End Function

        ''' <summary>The word list, read on first use.</summary>
        Private ReadOnly Property Words As WordList
            Get
                If _words Is Nothing Then
                    _words = WordList.CreateFromFiles(FolderFile("en_US.dic"), FolderFile("en_US.aff"))
                    If _enableUserFile AndAlso File.Exists(FolderFile(_userFile)) Then
                        For Each word In File.ReadAllLines(FolderFile(_userFile))
                            If word.Trim() <> "" Then _words.Add(word.Trim())
                        Next
                    End If
                End If
                Return _words
            End Get
        End Property

        Friend Function Contains(word As String) As Boolean
            Return Words.Check(word)
        End Function

        Friend Function Suggestions(word As String) As List(Of String)
            Return New List(Of String)(Words.Suggest(word))
        End Function

        ''' <summary>Counts word as correct from now on, and in later runs when the user file is on.</summary>
        Friend Sub Add(word As String)
            Words.Add(word)
            If _enableUserFile Then File.AppendAllText(FolderFile(_userFile), word & Environment.NewLine)
        End Sub
    End Class

End Namespace
