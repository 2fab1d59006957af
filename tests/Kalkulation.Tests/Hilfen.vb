Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Helpers of the tests: the main window as Program.Main shows it, and a user's answers to the
''' dialogs that the program opens.
''' </summary>
Public Module Hilfen

    Private ReadOnly offeneAntworten As New List(Of Timer)

    Public Function StandardwertePfad() As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Zenlelin_Software_Entwicklung\Kalkulation", "Standardwerte.txt")
    End Function

    ''' <summary>
    ''' The tests keep their defaults file in a folder of their own; each main window starts as at
    ''' the first start of the program, unless the defaults file is kept.
    ''' </summary>
    Public Function NeuesHauptfenster(Optional standardwerteBehalten As Boolean = False) As Form1
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(Path.GetTempPath(), "Kalkulation.Tests"))
        If Not standardwerteBehalten AndAlso File.Exists(StandardwertePfad()) Then File.Delete(StandardwertePfad())
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Clicks a grid row, as the mouse would.
    ''' </summary>
    Public Sub KlickeZeile(dgv As DataGridView, zeile As Integer)
        dgv.CurrentCell = dgv.Rows(zeile).Cells(0)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dgv, {New DataGridViewCellEventArgs(0, zeile)})
    End Sub

    ''' <summary>
    ''' Answers the next modal dialog (message box or file dialog): types dateiname into its file
    ''' name box, if given, and clicks the button with the given text. Returns the texts the
    ''' dialogs showed.
    ''' </summary>
    Public Function Antworte(knopf As String, Optional dateiname As String = Nothing) As List(Of String)
        Dim gesehen As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                    Dim alle = AlleControls(dialog)
                    Dim bt = alle.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = knopf)
                    If bt Is Nothing Then Continue For
                    timer.Stop()
                    gesehen.Add(dialog.Text & ": " & String.Join(" ", alle.Select(Function(c) c.Text)))
                    If dateiname IsNot Nothing Then
                        alle.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = dateiname
                    End If
                    bt.PerformClick()
                    Return
                Next
            End Sub
        timer.Start()
        offeneAntworten.Add(timer)
        Return gesehen
    End Function

    ''' <summary>
    ''' Withdraws the answers that no dialog took, where a test expects no dialog.
    ''' </summary>
    Public Sub AntwortenBeenden()
        offeneAntworten.ForEach(Sub(t) t.Stop())
        offeneAntworten.Clear()
    End Sub

    Private Function AlleControls(c As Control) As List(Of Control)
        Dim liste As New List(Of Control) From {c}
        For Each kind As Control In c.Controls
            liste.AddRange(AlleControls(kind))
        Next
        Return liste
    End Function
End Module
