' Stand-in for the maker's Geral library, which ran over SQL Server: the one routine of its
' RotinasBase that the program calls.
Imports System.Globalization

Public Module RotinasBase

    ''' <summary>
    ''' The number that a digit field holds, e.g. "000133450" gives 133450; text that is no
    ''' number gives 0.
    ''' </summary>
    Public Function TransformaEmDouble(ByVal sValor As String) As Double
        Double.TryParse(sValor, NumberStyles.Float, CultureInfo.InvariantCulture, TransformaEmDouble)
    End Function

End Module
