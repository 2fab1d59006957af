''' <summary>
''' Puts the main window back to its start state, without saving.
''' </summary>
Public Class Class_AlleDatenAufStandardSetzen
    ''' <summary>
    ''' Empties both tables and their grids, the customer and labour fields, and lets LadeDaten
    ''' reset the material fields, the defaults of standardManager and all totals.
    ''' </summary>
    Public Shared Sub Zuruecksetzen(form As Form1, dtKalkulation As DataTable, dtAufwand As DataTable, standardManager As Class_StandardwerteManager)
        dtKalkulation.Rows.Clear()
        dtAufwand.Rows.Clear()
        form.DataGridView1_Einkaufskalkulation.DataSource = dtKalkulation.Clone()
        form.DataGridView1_Arbeitsaufwand.DataSource = dtAufwand.Clone()

        For Each txt In {form.txt_Name, form.txt_Objekt, form.txtStd, form.txtAnzahl, form.txtStd_zweitarbeiter}
            txt.Text = ""
        Next
        form.ComboBox1_zweiteArbeitskraft.Text = ""
        form.ComboBox1_Fahrzeuge_Spesen.Text = ""
        form.txtTotalStd.Text = 0D.ToString("N2")

        form.LadeDaten()
    End Sub
End Class
