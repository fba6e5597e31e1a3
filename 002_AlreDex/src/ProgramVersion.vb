''' <summary>
''' Reads the executing assembly's version once, when constructed, and exposes it as a read-only
''' string.
''' </summary>
Public Class ProgramVersion
    Private strVers As String

    Public Sub New()
        strVers = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString()
    End Sub

#Region " Properties "

    Public ReadOnly Property Version() As String
        Get
            Return strVers
        End Get
    End Property

#End Region

End Class
