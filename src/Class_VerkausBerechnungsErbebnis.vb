''' <summary>
''' Holds five decimal results of a selling-price calculation, from net proceeds to the final price.
''' </summary>
Public Class Class_VerkausBerechnungsErbebnis
    Public Property Nettoerloes As Decimal
    Public Property MitSkontoZuschlag As Decimal
    Public Property MitRabattZuschlag As Decimal
    Public Property Verkaufspreis_exkl_MwSt As Decimal
    Public Property Verkaufspreis_inkl_MwSt As Decimal
End Class
