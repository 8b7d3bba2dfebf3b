' Stand-in for the spelling dialog of NetSpell.SpellChecker, the spelling library that no
' registry serves: a plain form, built in code, that shows a word in its context with the
' dictionary's suggestions and returns the caption of the button the user pressed.
Namespace NetSpell.SpellChecker

    ''' <summary>The "Spell Check" dialog that Spelling shows for a misspelled or doubled word.</summary>
    Friend Class SpellingForm
        Inherits Form
        Private _choice As String = "Cancel"
        Friend ReadOnly txtContext As New RichTextBox With {.Name = "txtContext", .ReadOnly = True, .Bounds = New Rectangle(12, 30, 320, 60)}
        Friend ReadOnly txtReplacement As New TextBox With {.Name = "txtReplacement", .Bounds = New Rectangle(12, 118, 320, 22)}
        Friend ReadOnly lstSuggestions As New ListBox With {.Name = "lstSuggestions", .Bounds = New Rectangle(12, 168, 320, 120)}

        Private Sub New(text As String, index As Integer, word As String, doubled As Boolean, suggestions As List(Of String))
            Me.Text = "Spell Check"
            FormBorderStyle = FormBorderStyle.FixedDialog
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(452, 300)
            Controls.Add(New Label With {.Text = If(doubled, "Doubled Word:", "Not in Dictionary:"), .Bounds = New Rectangle(12, 10, 320, 18)})
            Controls.Add(New Label With {.Text = "Change To:", .Bounds = New Rectangle(12, 98, 320, 18)})
            Controls.Add(New Label With {.Text = "Suggestions:", .Bounds = New Rectangle(12, 148, 320, 18)})
            Controls.AddRange(New Control() {txtContext, txtReplacement, lstSuggestions})

            ' The word with up to 40 characters on either side, the word in red.
            Dim start = Math.Max(0, index - 40)
            Dim after = Math.Min(text.Length, index + word.Length + 40)
            txtContext.Text = text.Substring(start, after - start).Replace(vbCr, " ").Replace(vbLf, " ")
            AddHandler Shown, Sub()
                                  txtContext.Select(index - start, word.Length)
                                  txtContext.SelectionColor = Color.Red
                                  txtContext.Select(0, 0)
                              End Sub

            If suggestions IsNot Nothing Then lstSuggestions.Items.AddRange(suggestions.ToArray())
            If lstSuggestions.Items.Count > 0 Then txtReplacement.Text = suggestions(0)
            AddHandler lstSuggestions.SelectedIndexChanged, Sub() If lstSuggestions.SelectedItem IsNot Nothing Then txtReplacement.Text = lstSuggestions.SelectedItem.ToString()
            AddHandler lstSuggestions.DoubleClick, Sub() Choose("Replace")

            Dim top = 10
            For Each caption In {"Ignore", "Ignore All", "Replace", "Replace All", "Add", "Delete", "Cancel"}
                Dim button As New Button With {.Text = caption, .Name = "btn" & caption.Replace(" ", ""), .Bounds = New Rectangle(344, top, 96, 26)}
                button.Enabled = Not doubled OrElse caption = "Ignore" OrElse caption = "Delete" OrElse caption = "Cancel"
                AddHandler button.Click, Sub(sender, e) Choose(CType(sender, Button).Text)
                Controls.Add(button)
                If caption = "Cancel" Then CancelButton = button
                If caption = If(doubled, "Delete", "Replace") Then AcceptButton = button
                top += 32
            Next
            txtReplacement.Enabled = Not doubled
            lstSuggestions.Enabled = Not doubled
        End Sub

        Private Sub Choose(choice As String)
            _choice = choice
            Close()
        End Sub

        ''' <summary>Shows the dialog for word at index in text; returns the caption chosen ("Cancel" when closed) and the Change To text.</summary>
        Friend Shared Function Ask(text As String, index As Integer, word As String, doubled As Boolean, suggestions As List(Of String), ByRef replacement As String) As String
            Using form As New SpellingForm(text, index, word, doubled, suggestions)
                form.ShowDialog()
                replacement = form.txtReplacement.Text
                Return form._choice
            End Using
        End Function
    End Class

End Namespace
