Imports System.IO
Imports System.Windows.Forms
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application
Imports DWGSeparate.DWGSeparate
Imports Xunit

Public Class UpdateTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own random temp folder, and Dispose deletes it recursively,
    ''' including the source subfolder and any copied updater.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' An add-in folder at version 4.0.1.20131226 whose update source publishes the given version,
    ''' or publishes none when it is Nothing.
    ''' </summary>
    Private Function AddInFolder(ByVal published As String) As String
        ' Every call reuses the same folder, so a later call overwrites both version files; the
        ' tests rely on this to change the published version partway through.
        Directory.CreateDirectory(Path.Combine(dir, "source"))
        File.WriteAllText(Path.Combine(dir, "BRAVETIXVersion.xml"), "<BRAVETIXVersion><Version>4.0.1.20131226</Version><UpdateSource>source</UpdateSource></BRAVETIXVersion>")
        If published IsNot Nothing Then
            File.WriteAllText(Path.Combine(dir, "source", "BRAVETIXVersion.xml"), "<BRAVETIXVersion><Version>" & published & "</Version></BRAVETIXVersion>")
        End If
        Return dir
    End Function

    <Fact>
    Public Sub UpdateAsksOnlyForANewerVersion()
        Dim folder As String = AddInFolder("4.0.1.20131226")
        ' The published version equals the local 4.0.1.20131226, so the check shows no dialog and
        ' the collected texts are empty.
        Assert.Empty(CloseDialogs(Sub() CheckVersionFunc.CheckVersionForUpdate(folder, "BRAVETIXVersion.xml", "\BRAVETIXAutoUpdate.exe", "更新", "有新版本")))
        AddInFolder("4.0.2.20140101")
        ' Closing the question answers other than Yes, so the updater does not start.
        Assert.Equal({"有新版本"}, CloseDialogs(Sub() CheckVersionFunc.CheckVersionForUpdate(folder, "BRAVETIXVersion.xml", "\BRAVETIXAutoUpdate.exe", "更新", "有新版本")))
    End Sub

    <Fact>
    Public Sub YesStartsTheUpdaterAndQuitsTheHostInsteadOfKillingIt()
        ' Counts BeginQuit events; the handler is removed in Finally so later tests see no stray
        ' counter.
        Dim quits As Integer = 0
        Dim onQuit As EventHandler = Sub() quits += 1
        AddHandler Acad.BeginQuit, onQuit
        Try
            ' Both entry points run with the same expectations, and each pass rewrites the local
            ' file back to the older version.
            For Each check As Action(Of String, String, String, String, String) In New Action(Of String, String, String, String, String)() {AddressOf CheckVersionFunc.CheckVersionForUpdate, AddressOf CheckVersionFunc.CheckVersionForAppRoleUpdate}
                Dim folder As String = AddInFolder("4.0.2.20140101")
                File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BRAVETIXAutoUpdate.exe"), Path.Combine(folder, "BRAVETIXAutoUpdate.exe"), True)
                Assert.Equal({"有新版本"}, CloseDialogs(Sub() check(folder, "BRAVETIXVersion.xml", "\BRAVETIXAutoUpdate.exe", "更新", "有新版本"), answer:=DialogResult.Yes))
                ' The updater installs the source's version file into the add-in folder.
                Dim waited As Integer = 0
                ' Polls every 100 ms for about 30 seconds, because the updater finishes on its own
                ' after the check returns.
                Do Until File.ReadAllText(Path.Combine(folder, "BRAVETIXVersion.xml")).Contains("4.0.2") OrElse waited > 300
                    Threading.Thread.Sleep(100)
                    waited += 1
                Loop
                Assert.DoesNotContain("<UpdateSource>", File.ReadAllText(Path.Combine(folder, "BRAVETIXVersion.xml")))
            Next
        Finally
            RemoveHandler Acad.BeginQuit, onQuit
        End Try
        ' One quit per entry point.
        Assert.Equal(2, quits)
    End Sub

    <Fact>
    Public Sub ManualCheckReportsAnUnreachableSourceAndACurrentVersion()
        ' With no published file, the manual check reports a failure instead of a version result.
        Dim folder As String = AddInFolder(Nothing)
        Assert.Equal({"网络访问失败，请重新尝试!"}, CloseDialogs(Sub() CheckVersionFunc.CheckVersionForAppRoleUpdate(folder, "BRAVETIXVersion.xml", "\BRAVETIXAutoUpdate.exe", "更新", "有新版本")))
        AddInFolder("4.0.0.1")
        Assert.Equal({"当前已经是最新版本!"}, CloseDialogs(Sub() CheckVersionFunc.CheckVersionForAppRoleUpdate(folder, "BRAVETIXVersion.xml", "\BRAVETIXAutoUpdate.exe", "更新", "有新版本")))
    End Sub
End Class
