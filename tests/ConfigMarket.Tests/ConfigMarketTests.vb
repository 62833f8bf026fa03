''' <summary>
''' ConfigMarket.exe's commands, run through its Main as from the command line, with the WMI
''' stand-in keeping the shares in Win32_Share.txt beside the program.
''' </summary>
Public Class ConfigMarketTests
    Private ReadOnly programFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly sharesFile As String = Path.Combine(programFolder, "Win32_Share.txt")
    Private ReadOnly shareFolder As String = Path.Combine(programFolder, "DralatiaShare")

    Public Sub New()
        ' xUnit creates a new instance for every test, so each test starts with no recorded
        ' shares, no setup log and no default share folder, as a first run would.
        File.Delete(sharesFile)
        File.Delete(Path.Combine(programFolder, "SystemLog", "setupLog"))
        If Directory.Exists(shareFolder) Then Directory.Delete(shareFolder, True)
    End Sub

    Private Function Run(ByVal input As String, ParamArray args As String()) As String
        Dim output As New StringWriter()
        ' Redirection lets the input string answer the prompts and captures everything WriteStep
        ' prints; only the output stream is restored afterwards.
        Console.SetOut(output)
        Console.SetIn(New StringReader(input))
        Global.ConfigMarket.Main.Main(args)
        Console.SetOut(New StreamWriter(Console.OpenStandardOutput()) With {.AutoFlush = True})
        Return output.ToString()
    End Function

    Private Function Shares() As String
        ' A missing shares file means no shares and is returned as an empty string.
        Return If(File.Exists(sharesFile), File.ReadAllText(sharesFile), "")
    End Function

    <Fact>
    Public Sub HelpPrintsTheUsage()
        Assert.Contains("/auto /l /s", Run("", "/i", "/?"))
        ' Without /i in the arguments, the test expects nothing at all to be printed.
        Assert.Equal("", Run("", "/auto"))
    End Sub

    <Fact>
    Public Sub AutoSharesTheFolderOnceWithItsLogAndDeleteRemovesTheShare()
        Run("", "/i", "/auto", "/l")
        Assert.True(Directory.Exists(shareFolder))
        Assert.Contains("DralatiaShare|" & shareFolder, Shares())
        Dim log As String = File.ReadAllText(Path.Combine(programFolder, "SystemLog", "setupLog"))
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d开始自动配置。", log)
        Assert.Contains("共享名 DralatiaShare。", log)

        ' A second automatic run finds the share already present and reports it as existing rather
        ' than failing.
        Assert.Contains("共享名 DralatiaShare 已存在。", Run("", "/i", "/auto"))
        Assert.Contains("已删除共享 DralatiaShare。", Run("", "/i", "/del"))
        Assert.Equal("", Shares().Trim())
        ' Deleting a share that was already removed is expected to report a non-zero error code
        ' through the failure message.
        Assert.Contains("错误码 25", Run("", "/i", "/del"))
    End Sub

    <Fact>
    Public Sub ManualSharesWhatIsTyped()
        Dim folder As String = Path.Combine(programFolder, "手工共享")
        ' Each line answers one Ask prompt in order: first the folder, then the share name.
        Run(folder & vbLf & "MarketShare" & vbLf, "/i", "/m")
        Assert.True(Directory.Exists(folder))
        Assert.Contains("MarketShare|" & folder, Shares())
        ' Without /l, createLog stays False and no setup log file is written.
        Assert.False(File.Exists(Path.Combine(programFolder, "SystemLog", "setupLog")))
        Directory.Delete(folder)
    End Sub

    <Fact>
    Public Sub HelpersRoundTrip()
        Dim des As New Global.ConfigMarket.TripleDES()
        Dim secret As String = des.Encrypt("网吧 text")
        ' Encrypt returns Base64 text, which is decoded to bytes before Decrypt; the UTF-8 result
        ' must match the original, Chinese characters included.
        Assert.Equal("网吧 text", Encoding.UTF8.GetString(des.Decrypt(Convert.FromBase64String(secret))))

        Dim hidden As String = Global.ConfigMarket.CryptoHelper.EncryptString("DralatiaShare")
        Assert.Equal("DralatiaShare", Global.ConfigMarket.CryptoHelper.DecryptString(hidden))
        ' The test expects a string that EncryptString did not produce to decrypt to an empty
        ' string instead of throwing.
        Assert.Equal("", Global.ConfigMarket.CryptoHelper.DecryptString("abc"))
    End Sub
End Class
