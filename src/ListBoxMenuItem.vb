''' <summary>
''' Carries a subkey name and displays it with every ampersand stripped.
''' </summary>
Public Class ListBoxMenuItem
    Public Property RegistryName As String

    Public Overrides Function ToString() As String
        Return RegistryName.Replace("&", String.Empty)
    End Function
End Class
