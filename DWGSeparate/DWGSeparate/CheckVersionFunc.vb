' Asks an external version checker whether an update is due and, if the user agrees, frees memory,
' starts the updater program from the given folder and quits the host. Both public routines follow
' this path through FlushMemory. CheckVersionForAppRoleUpdate also tells the user when no update
' is started, and treats a -99 result differently from other non-positive results.
Imports System.Runtime.InteropServices
Imports Autodesk.AutoCAD.ApplicationServices
Imports System.Diagnostics
Namespace DWGSeparate
    Public Class CheckVersionFunc
        Public Shared Sub CheckVersionForUpdate(ByVal strPath As String, ByVal strXmlFileName As String, ByVal strStartUpdateFile As String, ByVal strMsgTitle As String, ByVal strMsgContext As String)
            Dim obj As New AUTOCHECK.AppCheck()
            ' Only a positive result counts as an update. Zero and negative results end this
            ' routine without any message.
            Dim IsNeedUpdate As Integer = obj.CheckVersionForAppRole(strPath, strXmlFileName)
            If IsNeedUpdate > 0 Then
                If MsgBox(strMsgContext, MsgBoxStyle.YesNo, strMsgTitle) = MsgBoxResult.Yes Then

                    FlushMemory()
                    Dim info As New System.Diagnostics.ProcessStartInfo()
                    ' Plain concatenation, so strPath must already end with a separator: "D:\App\"
                    ' plus "Update.exe" gives "D:\App\Update.exe".
                    info.FileName = strPath + strStartUpdateFile
                    info.WindowStyle = ProcessWindowStyle.Normal

                    ' Process.Start does not wait, so the updater runs alongside the host while
                    ' the host closes.
                    Process.Start(info)
                    ' Quit shuts the host down, asking to save each drawing with unsaved changes,
                    ' so the updater can replace the add-in's files.
                    Application.Quit()


                End If

            End If

        End Sub

        Public Shared Sub CheckVersionForAppRoleUpdate(ByVal strPath As String, ByVal strXmlFileName As String, ByVal strStartUpdateFile As String, ByVal strMsgTitle As String, ByVal strMsgContext As String)
            Dim obj As New AUTOCHECK.AppCheck()
            Dim IsNeedUpdate As Integer = obj.CheckVersionForAppRole(strPath, strXmlFileName)
            If IsNeedUpdate > 0 Then
                If MsgBox(strMsgContext, MsgBoxStyle.YesNo, strMsgTitle) = MsgBoxResult.Yes Then

                    FlushMemory()
                    Dim info As New System.Diagnostics.ProcessStartInfo()
                    info.FileName = strPath + strStartUpdateFile
                    info.WindowStyle = ProcessWindowStyle.Normal

                    Process.Start(info)
                    Application.Quit()


                End If
            Else

                ' A result of -99 gets the network-failure message. Zero and any other
                ' non-positive result is reported as already up to date.
                If IsNeedUpdate = -99 Then
                    MsgBox("网络访问失败，请重新尝试!", MsgBoxStyle.OkOnly, "自动更新")
                    Return
                Else
                    MsgBox("当前已经是最新版本!", MsgBoxStyle.OkOnly, "自动更新")
                    Return
                End If

            End If


        End Sub

        ''' <summary>
        ''' Forces a full collection and runs pending finalizers. On NT-family Windows it then
        ''' passes -1 for both sizes, which asks the OS to trim the process's working set before the
        ''' updater starts.
        ''' </summary>
        Private Shared Sub FlushMemory()
            GC.Collect()
            GC.WaitForPendingFinalizers()

            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                SetProcessWorkingSetSize(System.Diagnostics.Process.GetCurrentProcess().Handle, -1, -1)
            End If

        End Sub

        <System.Runtime.InteropServices.DllImport("kernel32.dll", EntryPoint:="SetProcessWorkingSetSize")> _
        Private Shared Function SetProcessWorkingSetSize(ByVal process As IntPtr, _
         ByVal minSize As Integer, ByVal maxSize As Integer) As Boolean
        End Function


    End Class

End Namespace
