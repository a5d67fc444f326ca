Public Module encripta

    ''' <summary>
    ''' The text with each line break replaced by reemplazo, so that it fits in a query string.
    ''' </summary>
    Public Function QuitarCambioDeLinea(ByVal texto As String, ByVal reemplazo As String) As String
        Return texto.Replace(vbCrLf, reemplazo).Replace(vbCr, reemplazo).Replace(vbLf, reemplazo)
    End Function

End Module
