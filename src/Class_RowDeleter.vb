' Removes the grid's current row after a yes/no confirmation; with no current row it shows a hint
' and returns.
Imports System.Windows.Forms
Public Class Class_RowDeleter
    Public Shared Sub DeleteSelectedRow(ByVal dgv As DataGridView)
        If dgv.CurrentRow Is Nothing Then
            MessageBox.Show("Bitte zuerst eine Zeile auswählen, die gelöscht werden soll.")
            Exit Sub
        End If

        Dim result = MessageBox.Show("Möchten Sie den ausgewählten Eintrag wirklich löschen?",
                                         "Eintrag löschen", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Any answer other than Yes leaves the grid unchanged.
        If result = DialogResult.Yes Then
            dgv.Rows.Remove(dgv.CurrentRow)
        End If
    End Sub
End Class
