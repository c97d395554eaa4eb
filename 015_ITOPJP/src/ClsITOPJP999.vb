''' <summary>
''' Dialog shown by ClsITOPJP099 for code 999 and for any unmapped code.
''' </summary>
Public Class ClsITOPJP999
End Class
