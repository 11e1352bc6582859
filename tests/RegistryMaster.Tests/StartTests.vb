''' <summary>
''' Job 1 (start) and job 2 (register), and the key check under them. No key used here verifies.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartAsksToRegisterAndShowsUnregistered()
        Dim main As RegMasterForm = OpenMain()
        Assert.Equal("Registry Master 2.0.1 (UNREGISTERED: http://www.dalterel.example)", main.Text)
        main.Close()
    End Sub

End Class
