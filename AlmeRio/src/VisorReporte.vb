''' <summary>
''' Declares the VisorReporte class, which gets no members of its own here.
''' </summary>
Public Class VisorReporte

End Class
