Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports WeCantSpell.Hunspell

Namespace Spell_Checker

    ''' <summary>
    ''' The spell check dialog of the editor and the wizard. It is handed one field's text (and its
    ''' RTF for a rich text field), finds the words a Hunspell dictionary does not know and, word by
    ''' word, lets the user ignore or change them; "Ignore All" and "Change All" hold for every
    ''' later field of the same run (getIgnoreAllList, getChangeAllList). The dictionary is
    ''' en_US.dic with its .aff, taken from the program's Dictionaries folder or from Debian's
    ''' hunspell-en-us package (/usr/share/hunspell).
    ''' </summary>
    Public Class frmSpellChecker
        Inherits Form

        Private Const CLASSNAME As String = "frmSpellChecker"
        Private Shared mobjWordList As WordList

        ''' <summary>The error that stopped the check, or Nothing.</summary>
        Public ex As Exception
        ''' <summary>True when the field holds no unknown word.</summary>
        Public noSuggestions As Boolean
        ''' <summary>True once every unknown word of the field has been dealt with.</summary>
        Public sentenceFinished As Boolean
        Public isSentenceChanged As Boolean
        Public rectifiedSentence As String
        Public rectifiedSentenceRTF As String
        ''' <summary>True when the user cancelled the whole run.</summary>
        Public terminated As Boolean

        Private mstrIgnoreAll As New List(Of String)
        Private mcolChangeAll As New Collection
        Private mrtbWork As New RichTextBox
        Private mblnRtf As Boolean
        Private mintPosition As Integer
        Private mobjCurrent As Match

        Private WithEvents rtbSentence As New RichTextBox
        Private WithEvents txtChangeTo As New TextBox
        Private WithEvents lstSuggestions As New ListBox
        Private WithEvents btnIgnore As New Button
        Private WithEvents btnIgnoreAll As New Button
        Private WithEvents btnChange As New Button
        Private WithEvents btnChangeAll As New Button
        Private WithEvents btnCancel As New Button
        Private hlpSpell As New HelpProvider

        Public Sub New(ByVal pstrSentence As String, ByVal pstrHelpNamespace As String, ByVal pobjUtils As Object, _
                       ByVal parrIgnoreAll() As String, ByVal pcolChangeAll As Collection, ByVal pstrRTF As String)
            InitializeComponent()
            hlpSpell.HelpNamespace = pstrHelpNamespace
            If parrIgnoreAll IsNot Nothing Then mstrIgnoreAll.AddRange(parrIgnoreAll)
            If pcolChangeAll IsNot Nothing Then mcolChangeAll = pcolChangeAll
            restartSpellChecker(pstrSentence, pstrRTF)
        End Sub

        Private Sub InitializeComponent()
            Text = Utils.GetString("SpellCheckTitle")
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(460, 250)
            rtbSentence.SetBounds(10, 10, 330, 80)
            rtbSentence.ReadOnly = True
            txtChangeTo.SetBounds(10, 100, 330, 20)
            lstSuggestions.SetBounds(10, 130, 330, 110)
            Dim larrButtons() As Button = {btnIgnore, btnIgnoreAll, btnChange, btnChangeAll, btnCancel}
            Dim larrTexts() As String = {"Ignore", "Ignore All", "Change", "Change All", "Cancel"}
            For lintLoop As Integer = 0 To larrButtons.Length - 1
                larrButtons(lintLoop).SetBounds(350, 10 + lintLoop * 32, 100, 26)
                larrButtons(lintLoop).Text = larrTexts(lintLoop)
            Next
            Controls.AddRange(New Control() {rtbSentence, txtChangeTo, lstSuggestions})
            Controls.AddRange(larrButtons)
            CancelButton = btnCancel
        End Sub

        ''' <summary>
        ''' Starts on the next field: the words of "Change All" are replaced at once, and the first
        ''' unknown word is shown. The dialog need not be shown when noSuggestions or
        ''' sentenceFinished is set.
        ''' </summary>
        Public Sub restartSpellChecker(ByVal pstrSentence As String, ByVal pstrRTF As String)
            Try
                ex = Nothing
                noSuggestions = False
                sentenceFinished = False
                isSentenceChanged = False
                mblnRtf = Not String.IsNullOrEmpty(pstrRTF)
                If mblnRtf Then mrtbWork.Rtf = pstrRTF Else mrtbWork.Text = pstrSentence
                mintPosition = 0
                GetWordList()
                Dim lblnFound As Boolean = FindNextWord()
                If Not lblnFound Then
                    noSuggestions = Not isSentenceChanged
                    sentenceFinished = True
                End If
                UpdateResult()
            Catch lex As Exception
                ex = lex
                Utils.LogException(lex, CLASSNAME & ".restartSpellChecker")
            End Try
        End Sub

        ''' <summary>
        ''' Loads the dictionary once; without one the checker reports itself not installed.
        ''' </summary>
        Private Shared Sub GetWordList()
            If mobjWordList IsNot Nothing Then Exit Sub
            Dim larrPaths As New List(Of String)
            Try
                larrPaths.Add(IO.Path.Combine(Utils.GetRaptivityApplicationPath(), "Dictionaries", "en_US.dic"))
            Catch
            End Try
            larrPaths.Add("/usr/share/hunspell/en_US.dic")
            For Each lstrPath As String In larrPaths
                If IO.File.Exists(lstrPath) Then
                    mobjWordList = WordList.CreateFromFiles(lstrPath)
                    Exit Sub
                End If
            Next
            Throw New Exception("word not installed")
        End Sub

        ''' <summary>
        ''' Moves to the next word the dictionary does not know, applying "Change All" on the way.
        ''' Returns False at the end of the text.
        ''' </summary>
        Private Function FindNextWord() As Boolean
            Do
                mobjCurrent = Regex.Match(mrtbWork.Text.Substring(Math.Min(mintPosition, mrtbWork.TextLength)), "[A-Za-z]+('[A-Za-z]+)?")
                If Not mobjCurrent.Success Then Return False
                Dim lintStart As Integer = mintPosition + mobjCurrent.Index
                Dim lstrWord As String = mobjCurrent.Value
                If mcolChangeAll.Contains(lstrWord.ToLower) Then
                    ReplaceWord(lintStart, lstrWord, CStr(mcolChangeAll(lstrWord.ToLower)))
                ElseIf mstrIgnoreAll.Contains(lstrWord.ToLower) OrElse mobjWordList.Check(lstrWord) Then
                    mintPosition = lintStart + lstrWord.Length
                Else
                    mintPosition = lintStart
                    ShowWord(lstrWord)
                    Return True
                End If
            Loop
        End Function

        Private Sub ShowWord(ByVal pstrWord As String)
            rtbSentence.Text = mrtbWork.Text
            rtbSentence.Select(mintPosition, pstrWord.Length)
            rtbSentence.SelectionColor = Color.Red
            lstSuggestions.Items.Clear()
            For Each lstrSuggestion As String In mobjWordList.Suggest(pstrWord)
                lstSuggestions.Items.Add(lstrSuggestion)
            Next
            txtChangeTo.Text = IIf(lstSuggestions.Items.Count > 0, lstSuggestions.Items(0), pstrWord)
        End Sub

        ''' <summary>The unknown word now shown.</summary>
        Public ReadOnly Property CurrentWord() As String
            Get
                If mobjCurrent Is Nothing OrElse Not mobjCurrent.Success Then Return ""
                Return mobjCurrent.Value
            End Get
        End Property

        ''' <summary>The dictionary's suggestions for the word now shown.</summary>
        Public ReadOnly Property Suggestions() As String()
            Get
                Return lstSuggestions.Items.Cast(Of String).ToArray()
            End Get
        End Property

        Private Sub ReplaceWord(ByVal pintStart As Integer, ByVal pstrWord As String, ByVal pstrNew As String)
            mrtbWork.Select(pintStart, pstrWord.Length)
            mrtbWork.SelectedText = pstrNew
            mintPosition = pintStart + pstrNew.Length
            isSentenceChanged = True
        End Sub

        Private Sub UpdateResult()
            rectifiedSentence = mrtbWork.Text
            rectifiedSentenceRTF = IIf(mblnRtf, mrtbWork.Rtf, Nothing)
        End Sub

        ''' <summary>
        ''' After an answer: the next unknown word, or the end of the field closes the dialog.
        ''' </summary>
        Private Sub GoOn()
            UpdateResult()
            If Not FindNextWord() Then
                sentenceFinished = True
                UpdateResult()
                DialogResult = DialogResult.OK
                Close()
            End If
        End Sub

        Private Sub btnIgnore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIgnore.Click
            mintPosition += CurrentWord.Length
            GoOn()
        End Sub

        Private Sub btnIgnoreAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIgnoreAll.Click
            mstrIgnoreAll.Add(CurrentWord.ToLower)
            mintPosition += CurrentWord.Length
            GoOn()
        End Sub

        Private Sub btnChange_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChange.Click
            ReplaceWord(mintPosition, CurrentWord, txtChangeTo.Text)
            GoOn()
        End Sub

        Private Sub btnChangeAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnChangeAll.Click
            If Not mcolChangeAll.Contains(CurrentWord.ToLower) Then mcolChangeAll.Add(txtChangeTo.Text, CurrentWord.ToLower)
            ReplaceWord(mintPosition, CurrentWord, txtChangeTo.Text)
            GoOn()
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
            terminated = True
            DialogResult = DialogResult.Cancel
            Close()
        End Sub

        Private Sub lstSuggestions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstSuggestions.SelectedIndexChanged
            If lstSuggestions.SelectedItem IsNot Nothing Then txtChangeTo.Text = lstSuggestions.SelectedItem
        End Sub

        Private Sub frmSpellChecker_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.F1 AndAlso hlpSpell.HelpNamespace <> "" Then
                Help.ShowHelp(Me, hlpSpell.HelpNamespace)
            End If
        End Sub

        Public Function getIgnoreAllList() As String()
            Return mstrIgnoreAll.ToArray()
        End Function

        Public Function getChangeAllList() As Collection
            Return mcolChangeAll
        End Function

    End Class

End Namespace
