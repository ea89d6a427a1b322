' Provides a user control for editing a regular-expression pattern in a text box, with a button
' that opens a context menu of syntax elements. Choosing a menu item inserts that element at the
' caret, or wraps the current selection in brackets or parentheses, then returns focus to the text
' box. A Valid flag paints the box red when false, and any text change resets it to true. So a
' caller must set Valid to False after the edit it has checked, not before.
Imports PWUtil5
Imports PWUtil5.ButtonLibrary

Public Class ctrlRegExEditor
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    ''' <summary>
    ''' Sets every menu caption through the language object. Each lookup passes this control's type
    ''' name, the item's own name as key, and a German caption as the third argument.
    ''' </summary>
    Public Sub SetLanguage(ByVal mlanguage As clsLanguage)
        Dim formName As String = TypeName(Me)
        mnRegExAnySingleChar.Text = mlanguage.GetString(formName, "mnRegExAnySingleChar", ".  Ein beliebiges einzelnes Zeichen")
        mnRegExZeroOrMore.Text = mlanguage.GetString(formName, "mnRegExZeroOrMore", "*  Grösser oder gleich Null")
        mnRegExOneOrMore.Text = mlanguage.GetString(formName, "mnRegExOneOrMore", "+  Grösser oder gleich Eins")
        mnRegExLineBegin.Text = mlanguage.GetString(formName, "mnRegExLineBegin", "^  Zeilenanfang")
        mnRegExLineEnd.Text = mlanguage.GetString(formName, "mnRegExLineEnd", "$  Zeilenende")
        mnRegExWordBegin.Text = mlanguage.GetString(formName, "mnRegExWordBegin", "<  Wortanfang")
        mnRegExWordEnd.Text = mlanguage.GetString(formName, "mnRegExWordEnd", ">  Wortende")
        mnRegExLineBreak.Text = mlanguage.GetString(formName, "mnRegExLineBreak", "\n  Zeilenumbruch")
        mnRegExAnyCharInSet.Text = mlanguage.GetString(formName, "mnRegExAnyCharInSet", "[ ]  Ein beliebiges Zeichen im Zeichensatz")
        mnRegExAnyCharNotInSet.Text = mlanguage.GetString(formName, "mnRegExAnyCharNotInSet", "[^ ]  Ein beliebiges Zeichen, das nicht im Zeichensatz ist")
        mnRegExOr.Text = mlanguage.GetString(formName, "mnRegExOr", "|  Oder")
        mnRegExEscapeSpecChar.Text = mlanguage.GetString(formName, "mnRegExEscapeSpecChar", "\  Escape-Sonderzeichen")
        mnRegExTagExpr.Text = mlanguage.GetString(formName, "mnRegExTagExpr", "{ }  Tagausdruck")
        mnRegExCIdentifier.Text = mlanguage.GetString(formName, "mnRegExCIdentifier", ":i  C/C++-Bezeichner")
        mnRegExQuotStr.Text = mlanguage.GetString(formName, "mnRegExQuotStr", ":q  Zeichenfolge mit Anführungszeichen")
        mnRegExSpaceTab.Text = mlanguage.GetString(formName, "mnRegExSpaceTab", ":b  Leerstelle oder Tabstopp")
        mnRegExInteger.Text = mlanguage.GetString(formName, "mnRegExInteger", ":z  Ganze Zahl")
    End Sub

    ''' <summary>
    ''' Starts true, matching the text box's default window background.
    ''' </summary>
    Private m_bValid As Boolean = True
    ''' <summary>
    ''' Reads and writes the inner text box, so the pattern is the control's Text.
    ''' </summary>
    Public Overloads Overrides Property Text() As String
        Get
            Return txtRegEx.Text
        End Get
        Set(ByVal Value As String)
            txtRegEx.Text = Value
        End Set
    End Property
    Public Property Valid() As Boolean
        Get
            Return m_bValid
        End Get
        Set(ByVal Value As Boolean)
            ' Only the back colour reflects the flag. The text itself is never checked here.
            m_bValid = Value
            If m_bValid Then
                txtRegEx.BackColor = SystemColors.Window
            Else
                txtRegEx.BackColor = Color.Red
            End If
        End Set
    End Property

    Private Sub btRegEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRegEx.Click
        ' Opens the menu at the button's right edge, level with its top, beside the button rather
        ' than over it.
        RegExContextMenu.Show(btRegEx, New Point(btRegEx.Width, 0))
    End Sub

    Private Sub mnRegEx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnRegExAnySingleChar.Click, mnRegExZeroOrMore.Click, mnRegExOneOrMore.Click, mnRegExLineBegin.Click, mnRegExLineEnd.Click, mnRegExWordBegin.Click, mnRegExWordEnd.Click, mnRegExLineBreak.Click, _
    mnRegExAnyCharInSet.Click, mnRegExAnyCharNotInSet.Click, mnRegExOr.Click, mnRegExEscapeSpecChar.Click, mnRegExTagExpr.Click, mnRegExCIdentifier.Click, mnRegExQuotStr.Click, mnRegExSpaceTab.Click, mnRegExInteger.Click
        ' The selection length is captured before any edit, because the inserts below collapse the
        ' selection and it is needed later to skip over the original text.
        Dim selLen As Integer = txtRegEx.SelectionLength

        If sender Is mnRegExAnySingleChar Then
            txtRegEx.SelectedText = "."
        ElseIf sender Is mnRegExZeroOrMore Then
            If selLen > 0 Then
                ' Collapses to the selection start so "(" goes in front of the text rather than
                ' replacing it. With "abc" selected at 0, this yields "(abc" then "(abc)", and the
                ' "*" below gives "(abc)*". With no selection, only "*" is inserted.
                txtRegEx.Select(txtRegEx.SelectionStart, 0)
                txtRegEx.SelectedText = "("
                txtRegEx.Select(txtRegEx.SelectionStart + selLen, 0)
                txtRegEx.SelectedText = ")"
            End If
            txtRegEx.SelectedText = "*"
        ElseIf sender Is mnRegExOneOrMore Then
            If selLen > 0 Then
                txtRegEx.Select(txtRegEx.SelectionStart, 0)
                txtRegEx.SelectedText = "("
                txtRegEx.Select(txtRegEx.SelectionStart + selLen, 0)
                txtRegEx.SelectedText = ")"
            End If
            txtRegEx.SelectedText = "+"
        ElseIf sender Is mnRegExLineBegin Then
            txtRegEx.SelectedText = "^"
        ElseIf sender Is mnRegExLineEnd Then
            txtRegEx.SelectedText = "$"
        ElseIf sender Is mnRegExWordBegin Then
            txtRegEx.SelectedText = "<"
        ElseIf sender Is mnRegExWordEnd Then
            txtRegEx.SelectedText = ">"
        ElseIf sender Is mnRegExLineBreak Then
            txtRegEx.SelectedText = "\n"
        ElseIf sender Is mnRegExAnyCharInSet Then
            txtRegEx.Select(txtRegEx.SelectionStart, 0)
            txtRegEx.SelectedText = "["
            txtRegEx.Select(txtRegEx.SelectionStart + selLen, 0)
            txtRegEx.SelectedText = "]"
            ' Steps back over the enclosed text and the "]". For "abc" selected at 0, the caret
            ' goes from 5 to 1, just after "["; with no selection it lands between "[]".
            txtRegEx.Select(txtRegEx.SelectionStart - selLen - 1, 0)
        ElseIf sender Is mnRegExAnyCharNotInSet Then
            txtRegEx.Select(txtRegEx.SelectionStart, 0)
            txtRegEx.SelectedText = "[^"
            txtRegEx.Select(txtRegEx.SelectionStart + selLen, 0)
            txtRegEx.SelectedText = "]"
            ' Steps back only over "]", so the caret ends before the closing bracket. For "[^abc]"
            ' that is position 5; with no selection it sits between "^" and "]".
            txtRegEx.Select(txtRegEx.SelectionStart - 1, 0)
        ElseIf sender Is mnRegExOr Then
            txtRegEx.SelectedText = "|"
        ElseIf sender Is mnRegExEscapeSpecChar Then
            txtRegEx.SelectedText = "\"
        ElseIf sender Is mnRegExTagExpr Then
            txtRegEx.Select(txtRegEx.SelectionStart, 0)
            txtRegEx.SelectedText = "{"
            txtRegEx.Select(txtRegEx.SelectionStart + selLen, 0)
            txtRegEx.SelectedText = "}"
            ' Same arithmetic as the character-set case: the caret ends just after "{".
            txtRegEx.Select(txtRegEx.SelectionStart - selLen - 1, 0)
        ElseIf sender Is mnRegExCIdentifier Then
            txtRegEx.SelectedText = ":i"
        ElseIf sender Is mnRegExQuotStr Then
            txtRegEx.SelectedText = ":q"
        ElseIf sender Is mnRegExSpaceTab Then
            txtRegEx.SelectedText = ":b"
        ElseIf sender Is mnRegExInteger Then
            txtRegEx.SelectedText = ":z"
        End If
        ' Collapses any remaining selection to its end, so the next typing does not overwrite
        ' inserted text.
        txtRegEx.Select(txtRegEx.SelectionStart + txtRegEx.SelectionLength, 0)
        txtRegEx.Focus()
    End Sub

    Private Sub txtRegEx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRegEx.TextChanged
        ' Any edit, including programmatic ones through Text, clears the red invalid marking.
        Me.Valid = True
    End Sub

End Class
