''' <summary>
''' Holds the program's Main procedure, which runs no statements and returns at once.
''' </summary>
Module Inicio


    Sub Main()



    End Sub


End Module
