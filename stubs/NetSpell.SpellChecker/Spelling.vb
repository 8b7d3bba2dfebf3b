' Stand-in for NetSpell.SpellChecker.Spelling and its event arguments, the spell checker of the
' spelling library that no registry serves: it walks a text word by word, checks each word
' against a WordDictionary and, with ShowDialog on, asks the user in its own dialog.
Imports System.Linq
Imports System.Text.RegularExpressions
Imports NetSpell.SpellChecker.Dictionary

Namespace NetSpell.SpellChecker

    ''' <summary>A word of the text and its place: TextIndex is its character index in Text as it stands.</summary>
    Public Class SpellingEventArgs
        Inherits EventArgs
        Private _word As String
        Private _textIndex As Integer

        Public Sub New(word As String, textIndex As Integer)
            _word = word
            _textIndex = textIndex
        End Sub

        ''' <summary>The word; for DeletedWord, exactly the characters removed (the word and a space beside it).</summary>
        Public ReadOnly Property Word As String
            Get
                Return _word
            End Get
        End Property

        Public ReadOnly Property TextIndex As Integer
            Get
                Return _textIndex
            End Get
        End Property
    End Class

    ''' <summary>A word replaced at TextIndex by ReplacementWord.</summary>
    Public Class ReplaceWordEventArgs
        Inherits SpellingEventArgs
        Private _replacementWord As String

        Public Sub New(word As String, textIndex As Integer, replacementWord As String)
            MyBase.New(word, textIndex)
            _replacementWord = replacementWord
        End Sub

        Public ReadOnly Property ReplacementWord As String
            Get
                Return _replacementWord
            End Get
        End Property
    End Class

    ''' <summary>Checks Text against Dictionary, raising an event for each misspelled or doubled word and each change.</summary>
    Public Class Spelling
        Private Shared ReadOnly WordPattern As New Regex("[\p{L}\p{N}]+(?:'[\p{L}\p{N}]+)*")
        Private Shared ReadOnly PreviousWord As New Regex("([\p{L}\p{N}']+)\s+$", RegexOptions.RightToLeft)
        Private Shared ReadOnly SpaceBefore As New Regex("[ \t]+$", RegexOptions.RightToLeft)
        Private Shared ReadOnly SpaceAfter As New Regex("\G[ \t]*")
        Private _text As String = ""

        Public Event MisspelledWord As EventHandler(Of SpellingEventArgs)
        Public Event DoubledWord As EventHandler(Of SpellingEventArgs)
        Public Event ReplacedWord As EventHandler(Of ReplaceWordEventArgs)
        Public Event DeletedWord As EventHandler(Of SpellingEventArgs)
        Public Event EndOfText As EventHandler

        Public Property Dictionary As WordDictionary

        ''' <summary>Whether SpellCheck asks the user about each misspelled or doubled word.</summary>
        Public Property ShowDialog As Boolean

        ''' <summary>The text to check; SpellCheck applies the user's changes to it.</summary>
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
            End Set
        End Property

        ''' <summary>Walks Text from the start; Cancel in the dialog stops the walk without EndOfText.</summary>
        Public Sub SpellCheck()
            Dim ignoreAll As New HashSet(Of String)
            Dim replaceAll As New System.Collections.Generic.Dictionary(Of String, String)
            Dim position = 0
            Do
                Dim match = WordPattern.Match(_text, position)
                If Not match.Success Then Exit Do
                Dim word = match.Value
                Dim index = match.Index
                position = index + word.Length
                If word.Any(AddressOf Char.IsDigit) Then Continue Do

                Dim previous = PreviousWord.Match(_text, 0, index)
                Dim doubled = previous.Success AndAlso String.Equals(previous.Groups(1).Value, word, StringComparison.OrdinalIgnoreCase)
                Dim choice = "Ignore"
                Dim replacement = ""
                If doubled Then
                    RaiseEvent DoubledWord(Me, New SpellingEventArgs(word, index))
                    If ShowDialog Then choice = SpellingForm.Ask(_text, index, word, True, Nothing, replacement)
                ElseIf replaceAll.ContainsKey(word) Then
                    choice = "Replace"
                    replacement = replaceAll(word)
                ElseIf Not ignoreAll.Contains(word) AndAlso Not Dictionary.Contains(word) Then
                    RaiseEvent MisspelledWord(Me, New SpellingEventArgs(word, index))
                    If ShowDialog Then choice = SpellingForm.Ask(_text, index, word, False, Dictionary.Suggestions(word), replacement)
                End If

                Select Case choice
                    Case "Cancel"
                        Return
                    Case "Ignore All"
                        ignoreAll.Add(word)
                    Case "Add"
                        Dictionary.Add(word)
                    Case "Replace", "Replace All"
                        If choice = "Replace All" Then replaceAll(word) = replacement
                        _text = _text.Remove(index, word.Length).Insert(index, replacement)
                        position = index + replacement.Length
                        RaiseEvent ReplacedWord(Me, New ReplaceWordEventArgs(word, index, replacement))
                    Case "Delete"
                        ' The word goes with the spaces before it (or, at a line's start, after it).
                        Dim space = SpaceBefore.Match(_text, 0, index)
                        Dim start = If(space.Success, space.Index, index)
                        Dim length = index + word.Length - start
                        If Not space.Success Then length += SpaceAfter.Match(_text, position).Length
                        Dim removed = _text.Substring(start, length)
                        _text = _text.Remove(start, length)
                        position = start
                        RaiseEvent DeletedWord(Me, New SpellingEventArgs(removed, start))
                End Select
            Loop
            RaiseEvent EndOfText(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
