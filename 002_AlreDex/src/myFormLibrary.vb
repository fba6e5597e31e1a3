''' <summary>
''' Keeps one Form in a shared field, usable program-wide and Nothing until assigned.
''' </summary>
Class myFormLibrary
    Public Shared Form1 As Form
End Class
