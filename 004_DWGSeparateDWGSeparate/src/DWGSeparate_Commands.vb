' Adds an AutoCAD command that splits drawings into separate DWG files, one per frame-like region
' found in model space. It first gets a permission level, then shows a dialog in which the user
' picks source files and an output folder. Each file is opened read-only and its missing big fonts
' are replaced. SeparateDrawing then rebuilds the shared topLevelExtents list of top-level
' rectangles. For each rectangle, isExportDWG makes a crossing selection and decides whether it
' holds a sheet, GetDesFileName numbers it, and ExportDWG writes it with Wblock. Each drawing is
' closed unsaved and the total sheet count is reported.
Imports System.IO
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.Common
Imports Autodesk.AutoCAD.Runtime
Imports GeoAPI.Geometries
Imports GisSharpBlog.NetTopologySuite.Geometries

Public Class DWGSeparate_Commands
    ''' <summary>
    ''' Top-level 2D boxes of the drawing being processed. SeparateDrawing clears and rebuilds it
    ''' for every opened file, AddBoxInList merges boxes into it, and the command loop reads it
    ''' afterwards.
    ''' </summary>
    Private topLevelExtents As New List(Of IEnvelope)
    Dim RightNumber As Integer = -1
    ''' <summary>
    ''' Zero only until the first GetRightFlag call, which runs the update check once and then
    ''' increments it.
    ''' </summary>
    Dim num As Integer
    ''' <summary>
    ''' Holds num as it was when GetRightFlag started: 0 on the first run in a session, 1
    ''' afterwards. It is passed to the ad-tier dialog.
    ''' </summary>
    Dim bs As Integer ' 临时

    <CommandMethod("DWGSeparate", CommandFlags.Session)> _
    Public Sub DWGSeparateCommand()
        ' *** 此处RightNumber的调用，在Right版本放开，在Ads版本屏蔽
        ' 当  RightNumber = 1  时，表示普通用户权限
        ' 当  RightNumber = 0  时，表示广告用户权限
        ' 当  RightNumber = -1  时，表示失败
        RightNumber = GetRightFlag()
        If RightNumber < 0 Then Return

        ' 广告用户的程序
        Dim Fr As BRAVETIX_FrmAds
        If RightNumber = 0 Then
            Fr = New BRAVETIX_FrmAds
            Fr._RightFlag = RightNumber
            Fr.num = bs
            Application.ShowModalDialog(Fr)
            ' When the dialog leaves CanGo false, no file is opened.
            If Fr.CanGo = False Then
                Exit Sub
            Else
                Dim allKaiS As Integer = 0 ' 所有文件开数共计
                For i As Integer = 0 To Fr.ListBox1.Items.Count - 1 Step 1
                    Dim ThisFileName As String

                    ' Ad-tier runs skip any source file larger than 50 * 1024 * 1024 = 52,428,800
                    ' bytes.
                    If RightNumber = 0 And FileLen(CStr(Fr.ListBox1.Items(i))) > 50 * 1024 * 1024 Then
                        Application.ShowAlertDialog("为了效率考虑，请选择10M以下的文件进行打印!")
                        Continue For
                    End If
                    ' The second argument opens the drawing read-only, so source files are never
                    ' overwritten.
                    Dim doc As Document = Application.DocumentManager.Open(CStr(Fr.ListBox1.Items(i)), True)
                    Dim ThisDrawing As AcadDocument = doc.GetAcadDocument
                    ' Zooming to extents brings the whole drawing into view before isExportDWG
                    ' makes its crossing selections.
                    ThisDrawing.Application.ZoomExtents()

                    ReplaceNotExistsStyleFile(ThisDrawing)

                    ' SeparateDrawing reads the working database and isExportDWG uses the active
                    ' document, not doc itself, so both rely on the newly opened file being the
                    ' current drawing.
                    SeparateDrawing(doc)

                    Dim FileNumber As Integer    ' 为生成的dwg文件编号
                    ' Numbering restarts at 1 for each source file. Only GetDesFileName advances
                    ' it, and only for boxes that pass isExportDWG, so a box whose Wblock fails
                    ' still uses up a number.
                    FileNumber = 1
                    Dim kaiS As Integer = 0 ' 单图开数
                    For Each exDwgRect As IEnvelope In topLevelExtents
                        Dim ents As AcadSelectionSet
                        If isExportDWG(exDwgRect, ents) Then
                            ThisFileName = GetDesFileName(ThisDrawing, exDwgRect, FileNumber) '默认是当前文件名
                            ' Only a sheet that was written is counted.
                            If ExportDWG(ThisDrawing, ents, Fr.TextBox1.Text + "\" + ThisFileName + ".dwg") Then kaiS += 1
                            ents.Delete()    ' 保持每个选择集，不保存成选择集
                        End If
                    Next

                    allKaiS += kaiS
                    ' Closing without saving discards the font replacements and zoom made on the
                    ' source drawing.
                    ThisDrawing.Close(SaveChanges:=False)
                Next
                ' The total counts only sheets that were actually written, summed over all files.
                Application.ShowAlertDialog("成功拆分" & allKaiS.ToString & "张图纸，感谢关注鹏宇成软件")
            End If
        End If
        ' 非广告用户的程序
        Try
            ' This full-permission branch repeats the ad-tier loop, but inside a Try block.
            If RightNumber = 1 Then

                Dim FrNoAds As BRAVETIX_FrmNoAds
                FrNoAds = New BRAVETIX_FrmNoAds
                FrNoAds._RightFlag = RightNumber
                Application.ShowModalDialog(FrNoAds)
                If FrNoAds.CanGo = False Then
                    Exit Sub
                Else
                    Dim allKaiS As Integer = 0 ' 所有文件开数共计
                    For i As Integer = 0 To FrNoAds.ListBox1.Items.Count - 1 Step 1
                        Dim ThisFileName As String

                        If RightNumber = 0 And FileLen(CStr(FrNoAds.ListBox1.Items(i))) > 50 * 1024 * 1024 Then
                            Application.ShowAlertDialog("为了效率考虑，请选择10M以下的文件进行打印!")
                            Continue For
                        End If
                        Dim doc As Document = Application.DocumentManager.Open(CStr(FrNoAds.ListBox1.Items(i)), True)
                        Dim ThisDrawing As AcadDocument = doc.GetAcadDocument
                        ThisDrawing.Application.ZoomExtents()

                        ReplaceNotExistsStyleFile(ThisDrawing)

                        SeparateDrawing(doc)

                        Dim FileNumber As Integer    ' 为生成的dwg文件编号
                        FileNumber = 1
                        Dim kaiS As Integer = 0 ' 单图开数
                        For Each exDwgRect As IEnvelope In topLevelExtents
                            Dim ents As AcadSelectionSet
                            If isExportDWG(exDwgRect, ents) Then
                                ThisFileName = GetDesFileName(ThisDrawing, exDwgRect, FileNumber) '默认是当前文件名
                                If ExportDWG(ThisDrawing, ents, FrNoAds.TextBox1.Text + "\" + ThisFileName + ".dwg") Then kaiS += 1
                                ents.Delete()    ' 保持每个选择集，不保存成选择集
                            End If
                        Next

                        allKaiS += kaiS
                        ThisDrawing.Close(SaveChanges:=False)
                    Next
                    Application.ShowAlertDialog("成功拆分" & allKaiS.ToString & "张图纸，感谢关注鹏宇成软件")
                End If
            End If
        Catch ex As SystemException
            ' A system exception shows its stack trace, with the message as the box title.
            MsgBox(ex.StackTrace, , ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns 1 when RoleConfig.CheckRole succeeds, 0 when the trial screen from role.Start
    ''' returns "1", and -1 in every other case. The other cases are a role assembly that isn't
    ''' loaded, a hash mismatch, or an exception.
    ''' </summary>
    Private Function GetRightFlag() As Integer
        ' *** 临时加入
        bs = num
        If num = 0 Then
            CheckForUpdate()
            num += 1
        End If

        Dim rightFlag As Integer
        rightFlag = -1
        Try
            Dim strDllFileName As String
            strDllFileName = ""
            Dim ya As System.Reflection.Assembly() = AppDomain.CurrentDomain.GetAssemblies()
            For Each ass As System.Reflection.Assembly In ya
                ' The length guard keeps Substring(0, 9) from throwing on short assembly names;
                ' the match on the first nine characters ignores case.
                If ass.FullName.Length >= 9 Then
                    If ass.FullName.Substring(0, 9).ToUpper = "APPROLEV1" Then
                        strDllFileName = ass.Location
                        Exit For
                    End If
                End If
            Next
            If strDllFileName.Length > 0 Then
                Dim strDllFileMd5 As String
                strDllFileMd5 = AppRoleV1.RoleConfig.GetMd5Hash(strDllFileName)
                ' The role assembly is used only when the MD5 of its file matches this fixed
                ' value; otherwise the flag stays -1.
                If strDllFileMd5.ToLower = "85ace7484b8a900ffa356236a05b3b52" Then '则表示AppRoleV1.dll是正确的文件
                    '==============需要在this assembly属性中设置生成和事件(预先生成)
                    Dim AppDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
                    ' These shared settings are assigned before the RoleConfig instance is created
                    ' and checked.
                    AppRoleV1.RoleConfig.Pid = CStr(6)
                    AppRoleV1.RoleConfig.Pname = "dwgfentu" ' 软件名称（注册表时）
                    AppRoleV1.RoleConfig.Version = "4.0.1.20131226_Release" ' 软件版本（临时）
                    AppRoleV1.RoleConfig.AppName = "批量分图工具" ' 软件名称中文（临时）
                    AppRoleV1.RoleConfig.ImgPath = AppDir & "\DWGSeparate.gif"

                    Dim role As New AppRoleV1.RoleConfig

                    If role.CheckRole() Then
                        '  if the user has reg it, return right
                        rightFlag = 1
                        Return rightFlag
                    Else
                        ' 以下是普通用户的试用界面(需要注册的情况)
                        Dim bo As String = role.Start()
                        ' Any other value returned by Start leaves the flag at -1.
                        If bo = "1" Then
                            rightFlag = 0
                        End If
                    End If
                Else
                    rightFlag = -1
                End If
            Else
                rightFlag = -1
            End If
        Catch ex As System.Exception
        End Try
        Return rightFlag
    End Function

    ''' <summary>
    ''' Accepts a box as a sheet when the crossing selection holds more than 20 entities, or at
    ''' least one block reference. For example, 8 lines and texts with no block are rejected, while
    ''' 25 entities are accepted without a type check. On success the open selection set is handed
    ''' back through ents, and the caller must delete it.
    ''' </summary>
    Private Function isExportDWG(ByVal rect As IEnvelope, ByRef ents As AcadSelectionSet) As Boolean
        ' Any COM error returns False and leaves ents unassigned.
        On Error GoTo L0
        Dim sts(2) As Double
        Dim ens(2) As Double
        sts(0) = rect.MinX
        sts(1) = rect.MinY
        sts(2) = 0.0
        ens(0) = rect.MaxX
        ens(1) = rect.MaxY
        ens(2) = 0.0
        Dim thisApp As AcadApplication = CType(Application.AcadApplication, AcadApplication)
        ' Selection set names must be unique in a document, so a leftover "RectEntity" set is
        ' removed before Add.
        For Each s As AcadSelectionSet In thisApp.ActiveDocument.SelectionSets
            If s.Name.ToLower = "rectentity" Then
                s.Delete()
                Exit For
            End If
        Next
        Dim actSelSet As AcadSelectionSet
        actSelSet = thisApp.ActiveDocument.SelectionSets.Add("RectEntity")
        ' A crossing selection takes entities that lie inside the box or cross its edges; Z is
        ' fixed at 0.
        actSelSet.Select(AcSelect.acSelectionSetCrossing, sts, ens)
        If actSelSet.Count > 20 Then
            ents = actSelSet
            Return True
        Else
            For Each ent As Autodesk.AutoCAD.Interop.Common.AcadEntity In actSelSet
                If TypeOf ent Is Autodesk.AutoCAD.Interop.Common.AcadBlockReference Then
                    ents = actSelSet
                    Return True
                End If
            Next
        End If
        ' A rejected box's selection set is deleted here, so the caller only deletes accepted
        ' ones.
        actSelSet.Delete()
        Return False
L0:
        Return False
    End Function

    ''' <summary>
    ''' Writes the selection to a new DWG and returns False on any exception, so the caller counts
    ''' only successful writes.
    ''' </summary>
    Private Function ExportDWG(ByVal ThisDrawing As AcadDocument, ByVal ents As AcadSelectionSet, ByVal FileName As String) As Boolean
        Try
            Dim RepeatNumber As Integer = 1
            Dim saveFileName As String = FileName
            While File.Exists(saveFileName)
                ' The suffix is inserted before the four-character ".dwg" of the original name
                ' each time, so suffixes don't pile up. For example, out\plan_001.dwg becomes
                ' plan_001(1).dwg, then plan_001(2).dwg if that also exists.
                saveFileName = FileName.Insert(FileName.Length - 4, "(" + RepeatNumber.ToString + ")")
                RepeatNumber = RepeatNumber + 1
            End While
            ThisDrawing.Wblock(saveFileName, ents)
            Return True

        Catch
            Return False
        End Try
    End Function

    ' **********************************************************************************
    ' 遍历当前文件的字体，使用时确保所有文件字体存在，不存在的话，替换为现有字体
    ' **********************************************************************************
    Private Sub ReplaceNotExistsStyleFile(ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument)
        Try
            ' txt.shx becomes the alternative font used for missing SHX files.
            ThisDrawing.Application.Preferences.Files.AltFontFile = "txt.shx"
            For Each FStyle As Autodesk.AutoCAD.Interop.Common.AcadTextStyle In ThisDrawing.TextStyles
                ' Only big font files that cannot be found on the support paths or in the
                ' drawing's folder are replaced.
                If SHXIsExists(FStyle.BigFontFile, ThisDrawing) = False Then
                    FStyle.BigFontFile = "gbcbig.shx"
                End If
            Next
            ' Regenerating all viewports redraws text with the changed fonts.
            ThisDrawing.Regen(Autodesk.AutoCAD.Interop.Common.AcRegenType.acAllViewports)
        Catch ex As System.Exception

        End Try
    End Sub

    ' 检验shx字体文件是否存在
    Private Function SHXIsExists(ByVal filename As String, ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument) As Boolean
        Try
            Dim paths() As String
            paths = ThisDrawing.Application.Preferences.Files.SupportPath.Split(";"c)
            ' This grows the array by one slot for the drawing's own folder. For example, 3
            ' support paths give 4 entries, the last being ThisDrawing.Path.
            ReDim Preserve paths(paths.Length)
            paths(paths.Length - 1) = ThisDrawing.Path
            For Each s As String In paths
                If System.IO.File.Exists(s + "\" + filename) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As System.Exception

            Return False
        End Try
    End Function

    ' 得到生成文件名称
    Private Function GetDesFileName(ByVal ThisDrawing As AcadDocument, ByVal rect As IEnvelope, ByRef FileNumber As Integer) As String
        Dim FileName As String
        FileName = System.IO.Path.GetFileNameWithoutExtension(ThisDrawing.Name)
        ' The number is zero-padded to three digits: for plan.dwg, 7 gives plan_007, 42 gives
        ' plan_042 and 123 gives plan_123.
        If FileNumber < 10 Then
            FileName = FileName + "_" + "00" + FileNumber.ToString
        ElseIf FileNumber < 100 Then
            FileName = FileName + "_" + "0" + FileNumber.ToString
        Else
            FileName = FileName + "_" + FileNumber.ToString
        End If
        ' FileNumber is ByRef, so the caller's counter moves on to the next sheet.
        FileNumber = FileNumber + 1
        Return FileName
    End Function

    ' ******************************************************************************
    ' 对已选好的范围框内的实体，生成其最小边界矩形
    ' ******************************************************************************
    Private Function SeparateDrawing(ByVal doc As Document) As Boolean
        ' The transaction opens objects for reading only; Commit just ends it.
        Dim db As Database = HostApplicationServices.WorkingDatabase
        Dim tr As Transaction = db.TransactionManager.StartTransaction()
        Dim bt As BlockTable = CType(tr.GetObject(db.BlockTableId, OpenMode.ForRead), BlockTable)
        Dim msId As ObjectId = bt(BlockTableRecord.ModelSpace)
        Dim ms As BlockTableRecord = CType(tr.GetObject(msId, OpenMode.ForRead), BlockTableRecord)

        ' Boxes from the previous drawing are discarded before model space is scanned.
        topLevelExtents.Clear()

        For Each id As ObjectId In ms
            Dim ent As Entity = CType(tr.GetObject(id, OpenMode.ForRead), Entity)
            AddBoxInList(ent)
        Next

        ' The filter below drops boxes with zero width or zero height, such as those left by
        ' horizontal or vertical lines.
        Dim cList As List(Of IEnvelope)
        ' 去掉额外的套框
        cList = topLevelExtents.Where(Function(x) (Not (x.MinX = x.MaxX)) And (Not (x.MinY = x.MaxY))).ToList

        topLevelExtents.Clear()

        ' Drops every box contained in another one. For example, with A = (0,0)-(100,100) and B =
        ' (10,10)-(20,20), B is dropped and A becomes a sheet.
        For i As Integer = 0 To cList.Count - 1
            Dim IsExit As Boolean = False
            For j As Integer = 0 To cList.Count - 1
                ' Envelope.Contains counts an equal box as contained, so of two identical frames
                ' only the first is kept.
                If i <> j AndAlso cList(j).Contains(cList(i)) AndAlso (j < i OrElse Not cList(i).Contains(cList(j))) Then
                    IsExit = True
                    Exit For ' 已有这样一个能完全包含框，不加入列表该框
                End If
            Next

            If IsExit = False Then
                topLevelExtents.Add(cList(i))
            End If
        Next
        tr.Commit()
        Return True
    End Function

    ' **************************************************************************************
    ' 以下添加为一个没有平行于x轴或y轴的直线定义不是一个矩形，在处理时，将其剪掉
    ' **************************************************************************************
    Private Function AddBoxInList(ByVal ent As Entity) As Boolean
        ' Merges the entity's box with every existing box it overlaps and stores the union as one
        ' box. Block references are added without merging, although later entities can still merge
        ' into their boxes.
        If ent IsNot Nothing Then
            Dim ext As Extents3d = GetExent3d(ent, True)
            ' A default Extents3d marks entities that GetExent3d rejected or could not measure.
            If ext.Equals(Nothing) Then Return False
            If (ext.MinPoint.Equals(ext.MaxPoint)) Then Return False

            Dim env1 As IEnvelope = ToEnvelope(ext)

            Dim env2 As IEnvelope = env1

            Dim ListWillDelete As New List(Of IEnvelope)
            For Each topEnv As IEnvelope In topLevelExtents

                Dim InterEnv As IEnvelope = topEnv.Intersection(env2)
                ' A merge needs an overlap of positive area, or a contact of at most 0.00001 in
                ' both directions, such as a shared corner. For example, (0,0)-(10,10) and
                ' (5,5)-(15,15) overlap with area 25 and merge into (0,0)-(15,15). A line along y
                ' = 5 from x = 5 to 15 meets that first box in a zero-area strip 5 long and stays
                ' separate.
                If (Not InterEnv.IsNull) AndAlso ((InterEnv.MaxX - InterEnv.MinX <= 0.00001 And InterEnv.MaxY - InterEnv.MinY <= 0.00001) _
                        Or InterEnv.Area > 0.00001) AndAlso Not TypeOf ent Is BlockReference Then

                    ListWillDelete.Add(topEnv) ' 全部加入
                End If

            Next
            ' 删除其它
            For Each env3 As IEnvelope In ListWillDelete

                ' Removal is deferred to this second loop because topLevelExtents cannot change
                ' while it is being enumerated above.
                env1 = env1.Union(env3)
                topLevelExtents.Remove(env3)

            Next
            topLevelExtents.Add(env1)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Measures only block references and curves; everything else returns the default value, which
    ''' callers treat as "no box".
    ''' </summary>
    Private Function GetExent3d(ByVal ent As Entity, ByVal LineZhi As Boolean) As Extents3d
        Dim flag As Boolean = False

        If TypeOf ent Is BlockReference Then flag = True
        If TypeOf ent Is Curve Then flag = True


        If TypeOf ent Is Line And LineZhi Then
            ' 如果是直线，处理平行于X,Y的情况，不平行于X,Y的舍掉
            ' 对linetype的影响，对标注的影响，ramdom的标注文字
            Dim line1 As Line = DirectCast(ent, Line)

            ' When LineZhi is set, a line is dropped only if it changes in both X and Y. From
            ' (0,0) to (10,0) is kept; from (0,0) to (10,5) is dropped.
            If line1.StartPoint.X <> line1.EndPoint.X And line1.StartPoint.Y <> line1.EndPoint.Y Then
                flag = False
            End If

        End If

        ' This test comes after the type tests, so a leader is always excluded.
        If TypeOf ent Is Leader Then flag = False

        If flag Then
            Try
                If TypeOf ent Is BlockReference Then
                    Dim bref As BlockReference = CType(ent, BlockReference)
                    Return bref.GeometricExtents
                Else
                    Return GetEntBound(ent)
                End If
            Catch ex As System.Exception
            End Try
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' If GeometricExtents throws, the function ends without a value and returns the default
    ''' Extents3d, which AddBoxInList rejects.
    ''' </summary>
    Private Function GetEntBound(ByVal ent As Entity) As Extents3d
        Try
            Return ent.GeometricExtents
        Catch ex As System.Exception
        End Try
    End Function

    Private Overloads Function IsDisjoint(ByVal env1 As Envelope, ByVal env2 As Envelope) As Boolean
        ' Two envelopes count as disjoint only when their gap exceeds AutoCAD's global point
        ' tolerance.
        Return env1.Distance(env2) > Tolerance.Global.EqualPoint
    End Function

    Private Overloads Function IsDisjoint(ByVal ext1 As Extents3d, ByVal ext2 As Extents3d) As Boolean
        Return IsDisjoint(ToEnvelope(ext1), ToEnvelope(ext2))
    End Function

    ''' <summary>
    ''' Z is dropped, so every later box test is purely 2D.
    ''' </summary>
    Private Function ToCoordinate(ByVal pt As Point3d) As Coordinate
        Return New Coordinate(pt.X, pt.Y)
    End Function

    Private Function ToEnvelope(ByVal ext1 As Extents3d) As Envelope
        Return New Envelope(ToCoordinate(ext1.MinPoint), ToCoordinate(ext1.MaxPoint))
    End Function

    Private Function AnyLikeMapBorder(ByVal env1 As IEnvelope, ByVal env2 As IEnvelope) As Boolean
        ' True when either envelope's area exceeds 10 square drawing units.
        Return (env1.Area > 10) Or (env2.Area > 10)

    End Function

    Private Function OuterTouches(ByVal env1 As IEnvelope, ByVal env2 As IEnvelope) As Boolean

        ' Envelopes count as touching from outside unless either one contains the other's centre.
        If env1.Contains(env2.Centre) Or env2.Contains(env1.Centre) Then
            Return False
        End If

        Return True
    End Function

    Private Function AlmostEqual(ByVal d1 As Double, ByVal d2 As Double) As Boolean
        ' A strict comparison against AutoCAD's global point tolerance.
        Return Math.Abs(d1 - d2) < Tolerance.Global.EqualPoint
    End Function

    ''' <summary>
    ''' Runs only on the first GetRightFlag call in a session. It passes the add-in's folder, the
    ''' version file name, the updater executable path (with a leading backslash) and the prompt
    ''' texts to CheckVersionForUpdate.
    ''' </summary>
    Private Sub CheckForUpdate()
        Dim AppDir As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim str_xml As String = "BRAVETIXVersion.xml"
        Dim str_exe As String = "\BRAVETIXAutoUpdate.exe"
        Dim title As String = "更新"
        Dim content As String = "当前程序已经有新版本，更新前请将当前窗口中的文件进行保存。点击确定进行更新？"

        CheckVersionFunc.CheckVersionForUpdate(AppDir, str_xml, str_exe, title, content)
    End Sub

End Class
