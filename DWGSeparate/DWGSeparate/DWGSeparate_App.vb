' Runs when the host loads the assembly and adds a menu entry and a toolbar button that both send
' the _DWGSeparate command. Each step first searches the "acad" menu group for an existing menu,
' item, toolbar or button by its label or name, and adds one only when none is found, so repeated
' loads do not create duplicates. The button's icon is read from the folder above the assembly's
' folder. Any failure stops the rest of the setup and is shown in an alert dialog. Terminate does
' nothing.
Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports System.IO
Imports System.Reflection
Namespace DWGSeparate
Public Class DWGSeparate_App
    Implements IExtensionApplication

Public Sub Initialize() Implements IExtensionApplication.Initialize
        Try
            Dim acadMenu As Autodesk.AutoCAD.Interop.AcadPopupMenu
            Dim acadMenuItem As Autodesk.AutoCAD.Interop.AcadPopupMenuItem
            Dim acadToolbar As Autodesk.AutoCAD.Interop.AcadToolbar
            Dim acadToolbarItem As Autodesk.AutoCAD.Interop.AcadToolbarItem

            Dim acadApp As Autodesk.AutoCAD.Interop.AcadApplication = Application.AcadApplication
            Dim acadGroup As Autodesk.AutoCAD.Interop.AcadMenuGroup = _
            acadApp.MenuGroups.Item("acad")

            Dim CheckExist As Boolean = False
            For CurMenuItems As Integer = 0 To acadGroup.Menus.Count - 1
                If acadGroup.Menus.Item(CurMenuItems).Name = "PYC工具(&P)" Then
                    CheckExist = True
                    acadMenu = acadGroup.Menus.Item(CurMenuItems)
                    Exit For
                End If
            Next

            If CheckExist = False Then acadMenu = acadGroup.Menus.Add("PYC工具(&P)")

            CheckExist = False
            For Each acadMenuItem In acadMenu
                If acadMenuItem.Label = "DWG批量分图工具(&S)" Then
                    CheckExist = True
                    Exit For
                End If
            Next

            ' Each Chr(3) acts as a cancel in the macro, which clears any running command before
            ' _DWGSeparate, and the trailing space submits the command.
            Dim cmdString As String = _
            Chr(3) + Chr(3) + "_DWGSeparate" + " "
            ' Items are matched on their exact label, so an item whose label differs, even only in
            ' the accelerator, is added again.
            If CheckExist = False Then acadMenuItem = _
            acadMenu.AddMenuItem(2, "DWG批量分图工具(&S)", cmdString)

            ' Runs whether the menu was found or created, so an existing menu that is off the menu
            ' bar is put back at index Count - 1.
            If acadMenu.OnMenuBar = False Then
                acadMenu.InsertInMenuBar(acadApp.MenuBar.Count - 1)
            End If

            CheckExist = False
            For CurTool As Integer = 0 To acadGroup.Toolbars.Count - 1
                If acadGroup.Toolbars.Item(CurTool).Name = "PYC工具" Then
                    CheckExist = True
                    acadToolbar = acadGroup.Toolbars.Item(CurTool)
                    Exit For
                End If
            Next

            ' Only a newly created toolbar is docked at the top. An existing toolbar keeps its
            ' position, but it is made visible below either way.
            If CheckExist = False Then
                acadToolbar = acadGroup.Toolbars.Add("PYC工具")
                acadToolbar.Dock(Autodesk.AutoCAD.Interop.Common.AcToolbarDockStatus.acToolbarDockTop)
            End If

            acadToolbar.Visible = True
            CheckExist = False
            For Each acadToolbarItem In acadToolbar
                If acadToolbarItem.Name = "DWG批量分图工具" Then
                    CheckExist = True
                    Exit For
                End If
            Next

            If CheckExist = False Then
                acadToolbarItem = acadToolbar.AddToolbarButton(2, _
                "DWG批量分图工具", "DWG批量分图工具", cmdString)

                Dim strTmpPath As String = Assembly.GetExecutingAssembly.Location
                strTmpPath = Path.GetDirectoryName(strTmpPath)
                ' Drops a trailing backslash, so that the cut below removes a folder name rather
                ' than just the separator.
                If strTmpPath.Substring(strTmpPath.Length - 1, 1) = "\" Then
                    strTmpPath = strTmpPath.Substring(0, strTmpPath.Length - 1)
                End If

                ' Cuts the last folder, so the icon is taken from the parent of the assembly's
                ' folder. "C:\Tools\BRAVETIX\bin\DWGSeparate.dll" becomes "C:\Tools\BRAVETIX\".
                strTmpPath = strTmpPath.Substring(0, strTmpPath.LastIndexOf("\")) + "\"

                ' Bitmaps are set only on a newly added button, so a button found by name keeps
                ' the icons it already has.
                acadToolbarItem.SetBitmaps(strTmpPath & "DWGSeparate.ico", strTmpPath & "DWGSeparate.ico")
            End If


        Catch
            Application.ShowAlertDialog(Err.Description)
        Finally
        End Try
    End Sub

    Public Sub Terminate() Implements IExtensionApplication.Terminate
    End Sub

End Class

End Namespace
