''' <summary>The pattern editor beside each pattern field of the settings dialog.</summary>
Public Class RegExEditorTests

    <Theory>
    <InlineData("mnRegExZeroOrMore", "x(ab)*y")>
    <InlineData("mnRegExOneOrMore", "x(ab)+y")>
    <InlineData("mnRegExAnyCharInSet", "x[ab]y")>
    <InlineData("mnRegExAnyCharNotInSet", "x[^ab]y")>
    <InlineData("mnRegExTagExpr", "x{ab}y")>
    <InlineData("mnRegExAnySingleChar", "x.y")>
    Public Sub MenuInsertsTokenAtCaretWrappingSelection(ByVal item As String, ByVal expected As String)
        ' Builds the settings form directly on the UI thread. The whole check runs in one call,
        ' and disposing closes the form.
        Dim text As String = OnUi(Function()
                                      Using settings As New PWMonitor.frmMonitorSettings()
                                          settings.Show()
                                          Dim editor As PWMonitor.ctrlRegExEditor = settings.regexRecSource
                                          editor.Text = "xaby"
                                          ' Valid starts false, so the assertion shows that the
                                          ' menu action validates again.
                                          editor.Valid = False
                                          ' Selects ab in xaby. Each menu item wraps the selection
                                          ' in its token, for example ZeroOrMore gives (ab)*.
                                          editor.txtRegEx.Select(1, 2)
                                          ' The menu items are non-public, so they are read by
                                          ' reflection.
                                          CType(editor.GetType().GetProperty(item, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(editor), MenuItem).PerformClick()
                                          Assert.True(editor.Valid)
                                          Return editor.Text
                                      End Using
                                  End Function)
        Assert.Equal(expected, text)
    End Sub

End Class
