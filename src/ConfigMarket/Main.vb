Imports System.Management
Imports System.ServiceProcess
Module Main

   
    <STAThread()> _
    Public Sub Main(ByVal cmdArgs() As String)
        Try
            ' The count includes this process, so more than one match means another copy is
            ' already running. A failed lookup is ignored and startup continues.
            Dim ps As System.Diagnostics.Process() = System.Diagnostics.Process.GetProcessesByName("ConfigMarket")
            If ps.Length > 1 Then Return ' 防止重复运行
        Catch ex As Exception

        End Try
        ' The program exits silently unless there are at least two arguments and the first is /i.
        If cmdArgs.Length < 2 Then Return
        If cmdArgs(0).ToLower <> "/i" Then Return
        '查看帮助
        If cmdArgs(1).ToLower = "/?" Or cmdArgs(1).ToLower = "/help" Then
            Console.WriteLine("Copyrights (c) 2010 示例软件 www.sample-soft.example")
            Console.WriteLine(" **** Usage **** ")
            Console.WriteLine("All args start with ""/i""." & vbCrLf & _
                              "/del    uninstall" & vbCrLf & _
                              "/auto   auto config." & vbCrLf & _
                              "        /l      create config log" & vbCrLf & _
                              "        /s      start 'NetbarMarket' when finished config" & vbCrLf & _
                              "/m      ManualConfig")
            Console.WriteLine("Example:" & vbCrLf & _
                              "/auto /l /s   Auto config Market with creating log," & vbCrLf & _
                              "        and run NetbarMarket.exe when finished successfully.")
            Return
        End If
        '删除共享名
        If cmdArgs(1).ToLower = "/del" Then
            Dim delconfig As New ConfigMarket
            delconfig.DeleteSharedName()
            Return
        End If
        '手工配置
        If cmdArgs(1).ToLower = "/m" Then
            Dim mconfig As New ConfigMarket
            mconfig.ManualConfig()
            Return
        End If

        If cmdArgs(1).ToLower = "/auto" Then

            Dim autoconfig As New ConfigMarket
            ' The scan covers every argument, including /i and /auto, so /l and /s are recognised
            ' in any position. Both flags must be set before AutoConfig runs.
            For Each s As String In cmdArgs
                If s.ToLower = "/l" Then
                    autoconfig.createLog = True
                End If
                If s.ToLower = "/s" Then
                    autoconfig.runApp = True
                End If
            Next
            autoconfig.AutoConfig()
        End If
    End Sub
End Module
