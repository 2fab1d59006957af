''' <summary>
''' Keeps Tab focus cycling inside whichever registered GroupBox was last clicked. MouseDown on a
''' registered box records it as active, and TrapTabKey, called from the form's KeyDown, wraps Tab
''' from its last selectable child to the first and Shift+Tab from the first to the last. Until a
''' box is clicked, Tab is left alone.
''' </summary>
Public Class TabManager
    Private _groupBoxes As New List(Of GroupBox)
    Private _activeGroupBox As GroupBox

    ''' <summary>
    ''' Registriert beliebig viele GroupBoxes um den Focus zu erfassen
    ''' </summary>
    Public Sub RegisterGroupBoxes(ParamArray boxes As GroupBox())
        _groupBoxes.AddRange(boxes)
        For Each gb In _groupBoxes
            AddHandler gb.MouseDown, AddressOf GroupBox_MouseDown
        Next
    End Sub

    Private Sub GroupBox_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        _activeGroupBox = DirectCast(sender, GroupBox)
    End Sub

    ''' <summary>
    ''' Kapselt die Tab-Trap-Logik. Aufrufen in Form.KeyDown
    ''' </summary>
    Public Sub TrapTabKey(ByVal e As KeyEventArgs, ByVal currentControl As Control)

        If _activeGroupBox Is Nothing OrElse e.KeyCode <> Keys.Tab Then Exit Sub

        ' Only direct children count, ordered by TabIndex, so controls nested in panels are
        ' skipped.
        Dim tabControls = _activeGroupBox.Controls.Cast(Of Control)().
                            Where(Function(c) c.TabStop AndAlso c.CanSelect).
                            OrderBy(Function(c) c.TabIndex).
                            ToList()

        If tabControls.Count = 0 Then Exit Sub

        ' A control outside the list gives -1, so neither branch wraps.
        Dim idx = tabControls.IndexOf(currentControl)

        If e.Shift Then
            If idx = 0 Then
                e.Handled = True
                tabControls.Last().Select()
            End If

        Else
            If idx = tabControls.Count - 1 Then
                e.Handled = True
                tabControls.First().Select()
            End If

        End If

    End Sub

End Class
