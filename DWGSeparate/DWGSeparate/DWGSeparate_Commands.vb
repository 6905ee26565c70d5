' Splits each chosen drawing file into separate DWG files, one for each drawing frame found in its
' model space. After a license check picks a dialog, the command opens each listed file read-only,
' patches missing big-font files, and calls SeparateDrawing. SeparateDrawing fills the shared
' topLevelExtents list with merged bounding boxes of blocks and curves and keeps only the
' outermost ones. Each box is then window-selected by isExportDWG, and qualifying selections are
' written out by ExportDWG under names built by GetDesFileName. topLevelExtents is rebuilt by
' SeparateDrawing for each file before the export loop reads it.
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.Colors
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.ApplicationServices
Imports GeoAPI.Geometries
Imports GisSharpBlog.NetTopologySuite.Geometries

Namespace DWGSeparate

Public Class DWGSeparate_Commands
    ''' <summary>
    ''' Bounding boxes in model-space XY, built up by AddBoxInList and pruned by SeparateDrawing;
    ''' the command loop reads it right after each SeparateDrawing call, so it holds the boxes of
    ''' the drawing just separated.
    ''' </summary>
    Dim topLevelExtents As New List(Of IEnvelope)()
    ''' <summary>
    ''' Starts at -1; after GetRightFlag, 1 selects the form without ads, 0 the ads form, and a
    ''' negative value ends the command.
    ''' </summary>
    Dim RightNumber As Integer = -1
    ''' <summary>
    ''' GetRightFlag runs CheckForUpdate only while this is 0 and then sets it to 1, so the update
    ''' check happens once per instance of this class.
    ''' </summary>
    Dim num As Integer = 0
    ''' <summary>
    ''' Copy of num taken before that increment: 0 on the first GetRightFlag call, 1 on later ones;
    ''' it is handed to the ads form.
    ''' </summary>
    Dim bs As Integer = 0

    <Autodesk.AutoCAD.Runtime.CommandMethod("DWGSeparate", Autodesk.AutoCAD.Runtime.CommandFlags.Session)> _
    Public Sub DWGSeparateCommand()
        RightNumber = GetRightFlag()
        If RightNumber < 0 Then
            Exit Sub
        End If
        ' Both branches run the same per-file loop and differ only in the form type; only the ads
        ' branch sits outside the Try below, so its exceptions are not caught there.
        If RightNumber = 0 Then
            Dim F_Ads As New BRAVETIX_FrmAds
            F_Ads._RightFlag = RightNumber
            F_Ads.num = bs
            Application.ShowModalDialog(F_Ads)
            ' CanGo False ends the command; otherwise ListBox1 items are used as source file paths
            ' and TextBox1 as the output folder.
            If F_Ads.CanGo = False Then
                Exit Sub
            End If
            Dim IsPrintNumber As Integer = 0
            '记录总共拆分的图纸张数
            For a As Integer = 0 To F_Ads.ListBox1.Items.Count - 1
                If (RightNumber = 0 And FileLen(F_Ads.ListBox1.Items.Item(a)) > 52428800) Then
                    Application.ShowAlertDialog("为了效率考虑，请选择10M以下的文件进行打印!")
                Else
                    ' Opened read-only, and Close(False) below discards the font changes made by
                    ' ReplaceNotExistsStyleFile, so they are not saved back to the source file.
                    Dim acDocT As Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(F_Ads.ListBox1.Items.Item(a), True)
                    Dim acDoc As Autodesk.AutoCAD.Interop.AcadDocument = acDocT.AcadDocument
                    ' Zooms to the drawing extents before any frame windows are selected in
                    ' isExportDWG.
                    acDoc.Application.ZoomExtents()
                    '处理缺失trx的处理
                    ReplaceNotExistsStyleFile(acDoc)
                    SeparateDrawing(acDocT)
                    ' Restarts at 1 for each source file; GetDesFileName advances it by reference
                    ' only for frames that pass isExportDWG, so skipped frames leave no gaps.
                    Dim FileNumber As Integer = 1
                    Dim IsPrintNumber_Child As Integer = 0
                    '记录每张图纸所拆分的张数
                    For Each frameBox As IEnvelope In topLevelExtents
                        Dim rectEntity As Autodesk.AutoCAD.Interop.AcadSelectionSet
                        If isExportDWG(frameBox, rectEntity) = True Then
                            Dim DesFileName As String = GetDesFileName(acDoc, frameBox, FileNumber)
                            ' Only a sheet that was written is counted.
                            If ExportDWG(acDoc, rectEntity, F_Ads.TextBox1.Text & "\" & DesFileName & ".dwg") Then IsPrintNumber_Child = IsPrintNumber_Child + 1
                            ' isExportDWG hands back a live selection set so ExportDWG can write
                            ' it; it is released here once the sheet is written or has failed.
                            rectEntity.Delete()
                        End If
                    Next
                    ' Adds this file's written sheets to the grand total shown in the final alert.
                    IsPrintNumber = IsPrintNumber + IsPrintNumber_Child
                    acDoc.Close(False)
                End If
            Next
            Application.ShowAlertDialog("成功拆分" & IsPrintNumber.ToString & "张图纸，感谢关注蓝图工作室")
        End If
        Try

            ' Same loop as the ads branch; exceptions here are shown as a message box with the
            ' stack trace.
            If RightNumber = 1 Then
                Dim F_NoAds As New BRAVETIX_FrmNoAds
                F_NoAds._RightFlag = RightNumber
                Application.ShowModalDialog(F_NoAds)
                If F_NoAds.CanGo = False Then
                    Exit Sub
                End If
                Dim IsPrintNumber As Integer = 0
                '记录总共拆分的图纸张数
                For a As Integer = 0 To F_NoAds.ListBox1.Items.Count - 1
                    If (RightNumber = 0 And FileLen(F_NoAds.ListBox1.Items.Item(a)) > 52428800) Then
                        Application.ShowAlertDialog("为了效率考虑，请选择10M以下的文件进行打印!")
                    Else
                        Dim acDocT As Document = Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Open(F_NoAds.ListBox1.Items.Item(a), True)
                        Dim acDoc As Autodesk.AutoCAD.Interop.AcadDocument = acDocT.AcadDocument
                        acDoc.Application.ZoomExtents()
                        '处理缺失trx的处理
                        ReplaceNotExistsStyleFile(acDoc)
                        SeparateDrawing(acDocT)
                        Dim FileNumber As Integer = 1
                        Dim IsPrintNumber_Child As Integer = 0
                        '记录每张图纸所拆分的张数
                        For Each frameBox As IEnvelope In topLevelExtents
                            Dim rectEntity As Autodesk.AutoCAD.Interop.AcadSelectionSet
                            If isExportDWG(frameBox, rectEntity) = True Then
                                Dim DesFileName As String = GetDesFileName(acDoc, frameBox, FileNumber)
                                If ExportDWG(acDoc, rectEntity, F_NoAds.TextBox1.Text & "\" & DesFileName & ".dwg") Then IsPrintNumber_Child = IsPrintNumber_Child + 1
                                rectEntity.Delete()
                            End If
                        Next
                        IsPrintNumber = IsPrintNumber + IsPrintNumber_Child
                        acDoc.Close(False)
                    End If
                Next
                Application.ShowAlertDialog("成功拆分" & IsPrintNumber.ToString & "张图纸，感谢关注蓝图工作室")
            End If
        Catch ex As SystemException
            MsgBox(ex.StackTrace, , ex.Message)
        End Try
    End Sub

#Region ""
    ''' <summary>
    ''' Returns 1 for a licensed user, 0 when the AppRoleV1 Start routine returns "1", and -1 when
    ''' the license assembly is not loaded, its file hash does not match, Start returns anything
    ''' else, or any step throws.
    ''' </summary>
    Private Function GetRightFlag() As Integer
        bs = num
        If num = 0 Then
            CheckForUpdate()
            num = num + 1
        End If

        Dim flag As Integer = -1
        '用于判断是否是授权用户的状态
        Try

            Dim MCUstart As String = ""

            Dim assemblies As System.Reflection.Assembly() = System.AppDomain.CurrentDomain.GetAssemblies()
            ' The license assembly is found among those already loaded by a case-insensitive match
            ' on the first nine characters of its full name; the Location of the first match is
            ' hashed next.
            For Each assembly As System.Reflection.Assembly In assemblies
                If (assembly.FullName.Length >= 9) Then
                    If (assembly.FullName.Substring(0, 9).ToUpper() = "APPROLEV1") Then
                        MCUstart = assembly.Location
                        Exit For
                    End If
                End If
            Next
            If (MCUstart.Length > 0) Then
                ' On a hash mismatch no branch returns, and control falls through to the final
                ' Return -1.
                If (AppRoleV1.RoleConfig.GetMd5Hash(MCUstart).ToLower() = "85ace7484b8a900ffa356236a05b3b52") Then

                    Dim sPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

                    AppRoleV1.RoleConfig.Pid = 6
                    AppRoleV1.RoleConfig.Pname = "dwgfentu"
                    AppRoleV1.RoleConfig.Version = "4.0.1.20131226_Release"
                    AppRoleV1.RoleConfig.AppName = "批量分图工具"
                    AppRoleV1.RoleConfig.ImgPath = sPath & "\DWGSeparate.gif"

                    Dim AutoUpdate As New AppRoleV1.RoleConfig()
                    If (AutoUpdate.CheckRole()) Then
                        '如果是授权用户返回1
                        Return 1
                    Else
                        Dim retVal As String = AutoUpdate.Start()
                        If (retVal = "1") Then
                            Return 0
                        Else
                            Return -1
                        End If
                    End If

                End If
            Else
                Return -1
            End If

        Catch ex As Exception

        End Try
        Return -1
    End Function
#End Region

#Region ""
    ''' <summary>
    ''' 判断在图幅范围内是否有符合条件的图元。
    ''' </summary>
    Private Function isExportDWG(ByVal rect As IEnvelope, ByRef ents As Autodesk.AutoCAD.Interop.AcadSelectionSet) As Boolean

        ' Any COM error jumps to errLine and reports no match; a set created before the error is
        ' left in the document and removed by name on the next call.
        On Error GoTo errLine

        Dim minP(2) As Double
        Dim maxP(2) As Double
        minP(0) = rect.MinX
        minP(1) = rect.MinY
        minP(2) = 0
        maxP(0) = rect.MaxX
        maxP(1) = rect.MaxY
        maxP(2) = 0
        Dim acApp As Autodesk.AutoCAD.Interop.AcadApplication = Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication
        ' A set named RectEntity may remain from an earlier call, and SelectionSets.Add fails on a
        ' name already in use, so it is removed first, matched case-insensitively.
        For Each tmpSet As Autodesk.AutoCAD.Interop.AcadSelectionSet In acApp.ActiveDocument.SelectionSets
            If tmpSet.Name.ToLower = "rectentity" Then
                tmpSet.Delete()
                Exit For
            End If
        Next
        Dim mySet As Autodesk.AutoCAD.Interop.AcadSelectionSet = acApp.ActiveDocument.SelectionSets.Add("RectEntity")
        ' Window mode takes only entities lying wholly inside the box, with Z fixed at 0 for both
        ' corners.
        mySet.Select(Autodesk.AutoCAD.Interop.Common.AcSelect.acSelectionSetWindow, minP, maxP)
        ' A box counts as a sheet when it encloses more than 20 entities or any block reference;
        ' for example, 12 lines plus one block qualify, while 15 lines alone do not.
        If mySet.Count > 20 Then
            ents = mySet
            Return True
        End If
        For Each ent As Autodesk.AutoCAD.Interop.Common.AcadEntity In mySet
            If TypeOf (ent) Is Autodesk.AutoCAD.Interop.Common.AcadBlockReference Then
                ents = mySet
                Return True
            End If
        Next
        ' Non-qualifying sets are deleted here and ents is not assigned, so the caller uses ents
        ' only after True.
        mySet.Delete()
        Return False
errLine:
        Return False
    End Function

    ''' <summary> 
    ''' 把当前的图形导出到目标文件中。 
    ''' </summary> 
    Private Function ExportDWG(ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument, _
    ByVal ents As Autodesk.AutoCAD.Interop.AcadSelectionSet, _
    ByVal FileName As String) As Boolean
        Try
            Dim fileIndex As Integer = 1
            Dim tmpFileName As String = FileName
            ' Avoids overwriting: if plan_001.dwg exists, it tries plan_001(1).dwg, then
            ' plan_001(2).dwg, each built from the original name, so suffixes replace one another
            ' rather than stack. Inserting at Length - 4 relies on a four-character extension such
            ' as .dwg.
            Do While IO.File.Exists(tmpFileName)
                tmpFileName = FileName.Insert(FileName.Length - 4, "(" + fileIndex.ToString() + ")")
                fileIndex += 1
            Loop
            ' Wblock writes only the selected entities to a new drawing; any failure comes back as
            ' False, and the caller then does not count the sheet.
            ThisDrawing.Wblock(tmpFileName, ents)
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>  
    ''' 处理trx字体文件不存在的情况 
    ''' </summary> 
    ''' <param name="ThisDrawing"></param> 
    ''' <remarks></remarks> 
    Private Sub ReplaceNotExistsStyleFile(ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument)
        '处理缺失ttf的处理。 
        Try
            ' txt.shx is set as the substitute font on the application's preferences, not on this
            ' drawing alone.
            ThisDrawing.Application.Preferences.Files.AltFontFile = "txt.shx"

            For Each tmpstyle As Autodesk.AutoCAD.Interop.Common.AcadTextStyle In ThisDrawing.TextStyles
                ' Each text style whose big-font file is found neither in a support folder nor
                ' next to the drawing gets gbcbig.shx.
                If Not SHXIsExists(tmpstyle.BigFontFile, ThisDrawing) Then
                    tmpstyle.BigFontFile = "gbcbig.shx"
                End If
            Next

            ' Regenerates all viewports so text is redrawn with the substituted fonts; errors
            ' anywhere in this method are swallowed.
            ThisDrawing.Regen(Autodesk.AutoCAD.Interop.Common.AcRegenType.acAllViewports)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary> 
    ''' 判定shx字体文件是否存在。 
    ''' </summary> 
    ''' <param name="filename"></param> 
    ''' <param name="ThisDrawing"></param> 
    ''' <remarks></remarks> 
    Private Function SHXIsExists(ByVal filename As String, ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument) As Boolean
        Try
            ' Search order is each support-path entry, then the drawing's own folder; for example,
            ' a support path "A;B" gives three entries after the ReDim, the last filled with
            ' ThisDrawing.Path.
            Dim pathArr() As String = (ThisDrawing.Application.Preferences.Files.SupportPath).Split(";")
            ' ReDim Preserve to an upper bound of Length adds exactly one slot at the end.
            ReDim Preserve pathArr(pathArr.Length)
            pathArr(pathArr.Length - 1) = ThisDrawing.Path
            For Each path As String In pathArr
                If IO.File.Exists(path & "\" & filename) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>  
    ''' 获取导出目标文件名 
    ''' </summary> 
    ''' <param name="ThisDrawing"></param> 
    ''' <param name="rect"></param> 
    ''' <returns></returns> 
    ''' <remarks></remarks> 
    Private Function GetDesFileName(ByVal ThisDrawing As Autodesk.AutoCAD.Interop.AcadDocument, _
    ByVal rect As IEnvelope, ByRef FileNumber As Integer) As String
        ' The name is the source drawing's file name plus a three-digit sequence: FileNumber 7
        ' gives _007, 42 gives _042 and 123 gives _123; values from 1000 up simply grow wider.
        Dim rtnStr As String = System.IO.Path.GetFileNameWithoutExtension(ThisDrawing.Name)
        If FileNumber < 10 Then
            rtnStr = rtnStr & "_" & "00" & FileNumber.ToString
        ElseIf FileNumber < 100 Then
            rtnStr = rtnStr & "_" & "0" & FileNumber.ToString
        Else
            rtnStr = rtnStr & "_" & FileNumber.ToString
        End If
        ' Advanced through ByRef so the caller's counter moves on to the next sheet.
        FileNumber = FileNumber + 1
        Return rtnStr
    End Function

#End Region

#Region ""

    ''' <summary>
    ''' Reads model space of the working database inside a transaction that opens objects only for
    ''' read, so Commit changes nothing in the drawing.
    ''' </summary>
    Private Function SeparateDrawing(ByVal doc As Autodesk.AutoCAD.ApplicationServices.Document) As Boolean
        Dim thisDatabase As Database = HostApplicationServices.WorkingDatabase
        Dim objtrans As Transaction = thisDatabase.TransactionManager.StartTransaction()
        Dim bt As BlockTable = CType(objtrans.GetObject(thisDatabase.BlockTableId, OpenMode.ForRead), BlockTable)
        Dim modelID As ObjectId = bt(BlockTableRecord.ModelSpace)
        Dim btr As BlockTableRecord = CType(objtrans.GetObject(modelID, OpenMode.ForRead), BlockTableRecord)
        topLevelExtents.Clear()
        Dim ent As Entity
        For Each myid As ObjectId In btr
            ent = CType(objtrans.GetObject(myid, OpenMode.ForRead), Entity)
            AddBoxInList(ent)
        Next
        ' Boxes flat in X or Y, such as those of lone horizontal or vertical lines that merged
        ' with nothing, are dropped.
        Dim envs As List(Of IEnvelope) = (From env In topLevelExtents
                                         Where env.MinX <> env.MaxX And env.MinY <> env.MaxY).ToList()

        topLevelExtents.Clear()
        ' Keeps only boxes not contained in any other box. Of two identical boxes, which contain
        ' each other, the first is kept.
        For i As Integer = 0 To envs.Count - 1
            Dim contained As Boolean = False
            For j As Integer = 0 To envs.Count - 1
                ' For example, with (0,0)-(100,100) and (10,10)-(20,20), the second lies inside
                ' the first and is dropped, and the first is kept.
                If i <> j AndAlso envs(j).Contains(envs(i)) AndAlso (j < i OrElse Not envs(i).Contains(envs(j))) Then
                    contained = True
                    Exit For
                End If
            Next
            If Not contained Then
                Me.topLevelExtents.Add(envs(i))
            End If
        Next

        objtrans.Commit()
        Return True
    End Function


    Private Function AddBoxInList(ByVal ent As Entity) As Boolean

        If ent IsNot Nothing Then
            Dim entrec As Extents3d = GetExent3d(ent, True)
            ' GetExent3d returns a default Extents3d for rejected entities; its min and max points
            ' are equal, so the check below drops it.
            If entrec.Equals(Nothing) Then
                Return False
            End If
            If entrec.MinPoint.Equals(entrec.MaxPoint) Then
                Return False
            End If
            Dim newEnv As IEnvelope = ToEnvelope(entrec)
            Dim toMergeEnv As IEnvelope = newEnv
            Dim envsToMerge As New List(Of IEnvelope)()
            For Each env As IEnvelope In Me.topLevelExtents
                ' Each existing box is tested against the entity's own box, not the growing union,
                ' so a box reachable only through the union is not merged in this pass.
                Dim intersec As IEnvelope = env.Intersection(toMergeEnv)
                ' For a non-block entity, an existing box joins when the overlap is a near-point
                ' (width and height both at most 1e-5, as at a shared corner) or has an area over
                ' 1e-5. A line-shaped overlap does not: a vertical line crossing (0,0)-(10,10) at
                ' x=5 gives (5,0)-(5,10) with area 0. A block reference is added as its own box.
                If ((Not intersec.IsNull) AndAlso _
                        ((((intersec.MaxX - intersec.MinX) <= 0.00001) And ((intersec.MaxY - intersec.MinY) <= 0.00001)) Or _
                        (intersec.Area > 0.00001)) AndAlso Not TypeOf ent Is BlockReference) Then
                    envsToMerge.Add(env)
                End If
            Next
            ' For example, if the list holds (0,0)-(10,10) and the new box is (5,5)-(20,20), their
            ' overlap has area 25, so the old box is removed and (0,0)-(20,20) is added.
            For Each env As IEnvelope In envsToMerge
                newEnv = newEnv.Union(env)
                Me.topLevelExtents.Remove(env)
            Next
            Me.topLevelExtents.Add(newEnv)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only block references and curves get extents. With LineZhi True, lines that are neither
    ''' horizontal nor vertical are excluded, and leaders are excluded even though they are curves.
    ''' Every other entity, and any entity whose extents throw, yields a default Extents3d.
    ''' </summary>
    Private Function GetExent3d(ByVal ent As Entity, ByVal LineZhi As Boolean) As Extents3d
        Dim givesBox As Boolean = False
        If TypeOf ent Is BlockReference Then
            givesBox = True
        End If
        If TypeOf ent Is Curve Then
            givesBox = True
        End If
        If TypeOf ent Is Line And LineZhi = True Then
            Dim tmpline As Line = TryCast(ent, Line)
            If tmpline.StartPoint.Coordinate(0) <> tmpline.EndPoint.Coordinate(0) And _
                tmpline.StartPoint.Coordinate(1) <> tmpline.EndPoint.Coordinate(1) Then
                givesBox = False
            End If
        End If
        If TypeOf ent Is Leader Then
            givesBox = False
        End If
        If givesBox Then
            Try
                If TypeOf ent Is BlockReference Then
                    Dim tmpBlockRef As BlockReference = TryCast(ent, BlockReference)
                    Return tmpBlockRef.GeometricExtents
                Else
                    Return GetEntBound(ent)
                End If
            Catch ex As Exception
                Return Nothing
            End Try
        End If
        Return Nothing
    End Function


    Private Function GetEntBound(ByVal ent As Entity) As Extents3d
        Try
            Return ent.GeometricExtents
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Two envelopes count as apart only when their gap exceeds AutoCAD's global point tolerance;
    ''' touching or overlapping ones give False.
    ''' </summary>
    Private Function IsDisjoint(ByVal env1 As Envelope, ByVal env2 As Envelope) As Boolean
        Return env1.Distance(env2) > Tolerance.Global.EqualPoint
    End Function

    Private Function IsDisjoint(ByVal ext1 As Extents3d, ByVal ext2 As Extents3d) As Boolean
        Return IsDisjoint(ToEnvelope(ext1), ToEnvelope(ext2))
    End Function

    ''' <summary>
    ''' Drops Z, so all boxes are compared in the XY plane only.
    ''' </summary>
    Private Function ToCoordinate(ByVal pt As Point3d) As Coordinate
        Return New Coordinate(pt.X, pt.Y)
    End Function

    ''' <summary>
    ''' Projects extents onto XY; the Envelope constructor orders the two corners into min and max.
    ''' </summary>
    Private Function ToEnvelope(ByVal ext1 As Extents3d) As Envelope
        Return New Envelope(ToCoordinate(ext1.MinPoint), ToCoordinate(ext1.MaxPoint))
    End Function

    ''' <summary>
    ''' True when either box covers more than 10 square drawing units.
    ''' </summary>
    Private Function AnyLikeMapBorder(ByVal env1 As IEnvelope, ByVal env2 As IEnvelope) As Boolean
        Return ((env1.Area > 10)) Or ((env2.Area > 10))
    End Function

    ''' <summary>
    ''' False when either box contains the other's centre; for example, (0,0)-(10,10) and
    ''' (8,0)-(20,10) give True, since neither centre (5,5) nor (14,5) lies in the other box.
    ''' </summary>
    Private Function OuterTouches(ByVal env1 As IEnvelope, ByVal env2 As IEnvelope) As Boolean
        If env1.Contains(env2.Centre) Or env2.Contains(env1.Centre) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Equal within AutoCAD's global point tolerance.
    ''' </summary>
    Private Function AlmostEqual(ByVal d1 As Double, ByVal d2 As Double) As Boolean
        Return Math.Abs(d1 - d2) < Tolerance.Global.EqualPoint
    End Function

    ''' <summary>
    ''' Passes this assembly's folder, the version file name, the updater program name and the
    ''' prompt texts to CheckVersionFunc; GetRightFlag calls it only while num is 0.
    ''' </summary>
    Private Sub CheckForUpdate()
        Dim myPath As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        Dim myAppName As String
        Dim myxmlname As String = "BRAVETIXVersion.xml"
        myAppName = "\BRAVETIXAutoUpdate.exe"
        Dim msgTitle As String
        msgTitle = "更新"
        Dim msgInfo As String
        msgInfo = "当前程序已经有新版本，更新前请将当前窗口中的文件进行保存。点击确定进行更新？"
        CheckVersionFunc.CheckVersionForUpdate(myPath, myxmlname, myAppName, msgTitle, msgInfo)
    End Sub
#End Region
End Class


End Namespace
