''' <summary>INI file and stored-password cipher.</summary>
Public Class HelperTests
    <Fact>
    Public Sub IniRoundTrip()
        Dim file As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(file, "[Application]" & vbLf & "Language=en" & vbLf & "[Database]" & vbLf & "Port=3306" & vbLf)
        INI_Write("application", "language", "de", file)
        INI_Write("Database", "Server", "localhost", file)
        INI_Write("New", "Flag", "1", file)
        Dim s As String = Nothing, port As Integer, flag As Boolean
        Assert.True(IniRead("Application", "Language", file, s))
        Assert.Equal("de", s)
        Assert.True(IniRead("Database", "Server", file, s))
        Assert.Equal("localhost", s)
        Assert.True(IniRead("Database", "Port", file, port))
        Assert.Equal(3306, port)
        Assert.True(IniRead("New", "Flag", file, flag))
        Assert.True(flag)
        s = Nothing
        Assert.False(IniRead("Database", "Missing", file, s))
        Assert.Equal("", s)
        Assert.Equal(7, IO.File.ReadAllLines(file).Length)
    End Sub

    <Fact>
    Public Sub CipherRoundTrip()
        Dim c As String = encodeCipher("geheim", "<CIPHER_KEY>")
        Assert.NotEqual("geheim", c)
        Assert.Equal("geheim", decodeCipher(c, "<CIPHER_KEY>"))
        Assert.Equal("", decodeCipher(c, "another key"))
        Assert.Equal("", decodeCipher("", "<CIPHER_KEY>"))
    End Sub
End Class
