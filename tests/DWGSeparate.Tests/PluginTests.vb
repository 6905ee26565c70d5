Imports System.IO
Imports System.Reflection
Imports Autodesk.AutoCAD.Interop
Imports GeoAPI.Geometries
Imports DWGSeparate.DWGSeparate
Imports Xunit
Imports Acad = Autodesk.AutoCAD.ApplicationServices.Application

Public Class PluginTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test writes into its own empty folder,
    ''' which Dispose removes with its contents.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>
    ''' Each item becomes one line of the file. The exported files later compare line by line with
    ''' these items, so one line is one entity.
    ''' </summary>
    Private Function Drawing(ByVal name As String, ByVal ParamArray items() As String) As String
        Dim file As String = Path.Combine(dir, name)
        IO.File.WriteAllLines(file, items)
        Return file
    End Function

    ''' <summary>
    ''' The boxes that SeparateDrawing finds in the drawing.
    ''' </summary>
    Private Function Frames(ByVal file As String) As List(Of IEnvelope)
        Dim cmd As New DWGSeparate_Commands()
        Dim doc = Acad.DocumentManager.Open(file, True)
        ' SeparateDrawing reads the working database rather than its argument, so the drawing is
        ' opened first. The boxes are plain envelopes, so they stay readable after the close.
        CallPrivate(cmd, "SeparateDrawing", doc)
        doc.AcadDocument.Close(False)
        Return Extents(cmd)
    End Function

    Private Function Extents(ByVal cmd As DWGSeparate_Commands) As List(Of IEnvelope)
        Return CType(GetType(DWGSeparate_Commands).GetField("topLevelExtents", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(cmd), List(Of IEnvelope))
    End Function

    ''' <summary>
    ''' The steps of the command's loop for one drawing, in its order; gives the number of frames written.
    ''' </summary>
    Private Function Split(ByVal file As String, ByVal outDir As String) As Integer
        Dim cmd As New DWGSeparate_Commands()
        Dim doc = Acad.DocumentManager.Open(file, True)
        Dim acDoc As AcadDocument = doc.AcadDocument
        CallPrivate(cmd, "ReplaceNotExistsStyleFile", acDoc)
        CallPrivate(cmd, "SeparateDrawing", doc)
        Dim fileNumber As Integer = 1
        Dim count As Integer = 0
        For Each env As IEnvelope In Extents(cmd)
            ' Invoke writes ByRef results back into the argument array. Element 1 therefore holds
            ' the selection set that isExportDWG accepted.
            Dim exportArgs() As Object = {env, Nothing}
            If CallPrivate(cmd, "isExportDWG", exportArgs) Then
                Dim nameArgs() As Object = {acDoc, env, fileNumber}
                Dim name As String = CallPrivate(cmd, "GetDesFileName", nameArgs)
                ' Without copying the number back, every frame would be named _001, and ExportDWG
                ' would turn the later ones into _001(1), _001(2) and so on.
                fileNumber = nameArgs(2)
                ' The result of ExportDWG is not checked, so count is the number of frames
                ' isExportDWG accepted.
                CallPrivate(cmd, "ExportDWG", acDoc, exportArgs(1), outDir & "\" & name & ".dwg")
                ' Deleting the set frees the name RectEntity for the next frame's isExportDWG
                ' call.
                CType(exportArgs(1), AcadSelectionSet).Delete()
                count += 1
            End If
        Next
        acDoc.Close(False)
        Return count
    End Function

    <Fact>
    Public Sub InitializeAddsTheMenuAndToolbarOnce()
        Dim host As New AcadHost.Host(GetType(DWGSeparate_App).Assembly)
        host.Initialize()
        ' A second Initialize must not add a second menu, menu bar entry or toolbar button.
        host.Initialize()
        Dim group = Acad.AcadApplication.MenuGroups.Item("acad")
        Dim menu = group.Menus.Single(Function(m) m.Name = "PYC工具(&P)")
        Assert.Equal({"DWG批量分图工具(&S)"}, menu.Select(Function(i) i.Label))
        Assert.Single(Acad.AcadApplication.MenuBar.Where(Function(m) m Is menu))
        Dim toolbar = group.Toolbars.Single(Function(t) t.Name = "PYC工具")
        Assert.Equal({"DWG批量分图工具"}, toolbar.Select(Function(i) i.Name))
    End Sub

    <Fact>
    Public Sub CommandStopsAtTheLicenceCheck()
        Dim host As New AcadHost.Host(GetType(DWGSeparate_App).Assembly)
        Dim ran As Boolean
        ' GetRightFlag returns -1 before Pname is assigned. No dialog appears and no drawing is
        ' opened, yet Run still reports the command as found.
        Assert.Empty(CloseDialogs(Sub() ran = host.Run("DWGSeparate")))
        Assert.True(ran)
        Assert.NotEqual("dwgfentu", AppRoleV1.RoleConfig.Pname)
        Assert.Null(Acad.AcadApplication.ActiveDocument)
        Assert.False(host.Run("NoSuchCommand"))
    End Sub

    <Fact>
    Public Sub SplitsEachFrameIntoItsOwnFile()
        ' The circle merges into the first polyline's box, and the text gives no box. Block boxes
        ' never merge and are later dropped as contained. The horizontal line touches the second
        ' polyline only in a strip, so it stays apart and is dropped for zero height. That leaves
        ' two frames, each with a block reference.
        Dim file As String = Drawing("plan.dwg",
            "TextStyle Standard gbcbig.shx",
            "Polyline 0 0 100 50", "BlockReference 70 0 100 10", "Circle 10 10 20 20", "Text 30 30 40 35",
            "Polyline 200 0 300 50", "BlockReference 270 0 300 10", "Line 210 10 250 10")
        Assert.Equal(2, Split(file, dir))
        Assert.Equal({"TextStyle Standard gbcbig.shx", "Polyline 0 0 100 50", "BlockReference 70 0 100 10", "Circle 10 10 20 20", "Text 30 30 40 35"},
                     IO.File.ReadAllLines(Path.Combine(dir, "plan_001.dwg")))
        Assert.Equal({"TextStyle Standard gbcbig.shx", "Polyline 200 0 300 50", "BlockReference 270 0 300 10", "Line 210 10 250 10"},
                     IO.File.ReadAllLines(Path.Combine(dir, "plan_002.dwg")))
        ' Splitting again into the same folder never overwrites. It writes plan_001(1).dwg and
        ' plan_002(1).dwg.
        Assert.Equal(2, Split(file, dir))
        Assert.Equal(IO.File.ReadAllLines(Path.Combine(dir, "plan_001.dwg")), IO.File.ReadAllLines(Path.Combine(dir, "plan_001(1).dwg")))
        Assert.True(IO.File.Exists(Path.Combine(dir, "plan_002(1).dwg")))
    End Sub

    <Fact>
    Public Sub SlantedLinesAndLeadersGiveNoBox()
        ' The line is slanted and the leader is excluded outright, so neither gives a box.
        Assert.Empty(Frames(Drawing("a.dwg", "Line 0 0 10 10", "Leader 20 0 30 10")))
    End Sub

    <Fact>
    Public Sub BoxesMergeWhenTheyTouchAtACornerOnly()
        ' The boxes share only the point (10,10), with both overlap sides 0, so they merge into
        ' (0,0)-(20,20). In b they share an edge 10 long, which is neither a point nor an area.
        Dim corner = Frames(Drawing("a.dwg", "Polyline 0 0 10 10", "Polyline 10 10 20 20"))
        Assert.Equal({0.0, 0.0, 20.0, 20.0}, {corner.Single().MinX, corner.Single().MinY, corner.Single().MaxX, corner.Single().MaxY})
        Assert.Equal(2, Frames(Drawing("b.dwg", "Polyline 0 0 10 10", "Polyline 10 0 20 10")).Count)
        ' The block box is not merged but is contained in the polyline's box, so only the 100 by
        ' 100 box remains.
        Dim inner = Frames(Drawing("c.dwg", "Polyline 0 0 100 100", "BlockReference 10 10 20 20"))
        Assert.Equal(100.0, inner.Single().MaxX)
        ' Identical block boxes contain each other, and only the first is kept.
        Assert.Single(Frames(Drawing("d.dwg", "BlockReference 0 0 100 50", "BlockReference 0 0 100 50")))
    End Sub

    <Fact>
    Public Sub FrameWithoutBlockNeedsMoreThan20Entities()
        Dim circles = Enumerable.Range(1, 19).Select(Function(i) "Circle " & i & " 1 " & i + 1 & " 2").ToList()
        circles.Insert(0, "Polyline 0 0 100 50")
        ' The polyline and 19 circles make 20 entities in the window, not more than 20, and none
        ' is a block, so nothing is exported.
        Assert.Equal(0, Split(Drawing("twenty.dwg", circles.ToArray()), dir))
        circles.Add("Circle 50 20 60 30")
        Assert.Equal(1, Split(Drawing("more.dwg", circles.ToArray()), dir))
    End Sub

    <Fact>
    Public Sub MissingBigFontBecomesGbcbig()
        ' The drawing's own folder is searched after the support paths. That folder holds
        ' present.shx, so style A keeps its big font, while missing.shx is replaced.
        IO.File.WriteAllText(Path.Combine(dir, "present.shx"), "")
        Dim doc = Acad.DocumentManager.Open(Drawing("fonts.dwg", "TextStyle A present.shx", "TextStyle B missing.shx"), True)
        CallPrivate(New DWGSeparate_Commands(), "ReplaceNotExistsStyleFile", doc.AcadDocument)
        Assert.Equal({"present.shx", "gbcbig.shx"}, doc.AcadDocument.TextStyles.Select(Function(s) s.BigFontFile))
        doc.AcadDocument.Close(False)
    End Sub
End Class
