''' <summary>
''' Sums the labour costs of dtAufwand and adds them to the material net proceeds, giving the net
''' selling price of the whole job.
''' </summary>
Public Class Class1_GesammtVerkaufsPreis_Berechnen
    Public ReadOnly Property NettoErloes As Decimal
    Public ReadOnly Property ArbeitskostenTotal As Decimal

    Public Sub New(nettoErloes As Decimal, dtAufwand As DataTable)
        Me.NettoErloes = nettoErloes
        ' Deleted rows and empty costs add nothing. After a Word import Kosten holds text, which
        ' Convert.ToDecimal reads with the current culture.
        For Each row As DataRow In dtAufwand.Rows
            If row.RowState <> DataRowState.Deleted AndAlso Not row.IsNull("Kosten") AndAlso row("Kosten").ToString() <> "" Then
                ArbeitskostenTotal += Convert.ToDecimal(row("Kosten"))
            End If
        Next
    End Sub

    Public Function BerechneNettoVerkaufswert() As Decimal
        Return NettoErloes + ArbeitskostenTotal
    End Function
End Class
