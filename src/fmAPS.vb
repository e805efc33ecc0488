''' <summary>
''' Declares the fmAPS class, whose body here adds no members or behavior.
''' </summary>
Public Class fmAPS

End Class
