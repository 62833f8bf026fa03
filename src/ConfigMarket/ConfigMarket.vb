''' <summary>
''' 配置服务端的共享目录：程序目录下的DralatiaShare，客户机从这里读取商品数据
''' </summary>
Public Class ConfigMarket
    ''' <summary>
    ''' 记录配置日志(/l)
    ''' </summary>
    Public createLog As Boolean = False
    ''' <summary>
    ''' 配置完成后启动NetbarMarket(/s)
    ''' </summary>
    Public runApp As Boolean = False

    ''' <summary>
    ''' Serves as both the default folder name under the program directory and the share name, so
    ''' AutoConfig, the ManualConfig defaults and DeleteSharedName all refer to the same share.
    ''' </summary>
    Private Const DefaultShareName As String = "DralatiaShare"
    ''' <summary>
    ''' The program's base directory, not the current working directory, anchors the default share
    ''' folder and the SystemLog folder.
    ''' </summary>
    Private ReadOnly appPath As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' 自动配置：共享程序目录下的DralatiaShare
    ''' </summary>
    Public Sub AutoConfig()
        WriteStep("开始自动配置。")
        ' AndAlso short-circuits, so NetbarMarket starts only when runApp is set and CreateShare
        ' returned True, which also covers a share name that already exists.
        If CreateShare(Path.Combine(appPath, DefaultShareName), DefaultShareName) AndAlso runApp Then
            WriteStep("启动 NetbarMarket。")
            Process.Start(Path.Combine(appPath, "NetbarMarket.exe"))
        End If
    End Sub

    ''' <summary>
    ''' 手工配置：输入要共享的目录和共享名，直接回车使用默认值
    ''' </summary>
    Public Sub ManualConfig()
        Dim folder As String = Ask("共享目录", Path.Combine(appPath, DefaultShareName))
        Dim name As String = Ask("共享名", DefaultShareName)
        CreateShare(folder, name)
    End Sub

    ''' <summary>
    ''' 删除共享名DralatiaShare
    ''' </summary>
    Public Sub DeleteSharedName()
        ' Binds to the existing share instance by its key; a non-zero ReturnValue from Delete, not
        ' an exception, reports that the delete did not happen.
        Dim share As New Management.ManagementObject("Win32_Share.Name='" & DefaultShareName & "'")
        Dim result As Integer = CInt(share.InvokeMethod("Delete", Nothing, Nothing)("ReturnValue"))
        If result = 0 Then
            WriteStep("已删除共享 " & DefaultShareName & "。")
        Else
            WriteStep("删除共享 " & DefaultShareName & " 失败，错误码 " & result & "。")
        End If
    End Sub

    Private Function Ask(ByVal prompt As String, ByVal defaultValue As String) As String
        Console.Write(prompt & " [" & defaultValue & "]：")
        Dim answer As String = Console.ReadLine()
        ' Empty input, whitespace-only input and end of input (ReadLine returning Nothing) all
        ' fall back to the default, so an empty input stream accepts both defaults.
        If answer Is Nothing OrElse answer.Trim() = "" Then Return defaultValue
        Return answer.Trim()
    End Function

    ''' <summary>
    ''' 目录不存在时先创建，再通过Win32_Share共享给客户机读取；共享已存在也算成功
    ''' </summary>
    Private Function CreateShare(ByVal folder As String, ByVal name As String) As Boolean
        Try
            ' The folder is created only when missing, so the "created" step is logged only on the
            ' run that actually creates it.
            If Not Directory.Exists(folder) Then
                Directory.CreateDirectory(folder)
                WriteStep("已创建目录 " & folder & "。")
            End If
            Dim shareClass As New Management.ManagementClass("Win32_Share")
            Dim inParams As Management.ManagementBaseObject = shareClass.GetMethodParameters("Create")
            inParams("Path") = folder
            inParams("Name") = name
            ' Type 0 asks Win32_Share for an ordinary disk-drive share.
            inParams("Type") = 0
            inParams("Description") = "网吧便利店客户端数据"
            Dim result As Integer = CInt(shareClass.InvokeMethod("Create", inParams, Nothing)("ReturnValue"))
            Select Case result
                Case 0
                    WriteStep("已共享 " & folder & "，共享名 " & name & "。")
                    Return True
                ' 22 counts as success, so rerunning automatic configuration still returns True
                ' and still allows the /s launch.
                Case 22
                    WriteStep("共享名 " & name & " 已存在。")
                    Return True
                Case Else
                    WriteStep("共享 " & folder & " 失败，错误码 " & result & "。")
                    Return False
            End Select
        Catch ex As Exception
            WriteStep("配置共享目录时出错：" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 显示一步，/l时也写入SystemLog\setupLog(格式同服务端：时间后接内容)
    ''' </summary>
    Private Sub WriteStep(ByVal text As String)
        Console.WriteLine(text)
        ' Every step always goes to the console; only the file copy depends on createLog.
        If Not createLog Then Return
        Dim logPath As String = Path.Combine(appPath, "SystemLog")
        Directory.CreateDirectory(logPath)
        ' The timestamp is followed directly by the text with no separator, and each step is
        ' appended as one line, so the file accumulates across runs.
        File.AppendAllText(Path.Combine(logPath, "setupLog"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & text & Environment.NewLine)
    End Sub
End Class
