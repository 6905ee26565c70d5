Imports System.Reflection
Imports System.Windows.Forms

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

Public Module Dialogs
    ''' <summary>
    ''' Runs the action and closes, newest first, every form but keep that opens meanwhile, or answers
    ''' it when an answer is given; gives the message of each message box and the name of each other
    ''' form that it closed.
    ''' </summary>
    Public Function CloseDialogs(ByVal action As Action, Optional ByVal keep As Form = Nothing, Optional ByVal answer As DialogResult = DialogResult.None) As List(Of String)
        Dim seen As New List(Of String)
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       Dim open = Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot keep AndAlso f.Visible).ToList()
                                       If open.Count = 0 Then Return
                                       Dim last As Form = open.Last()
                                       Dim text = last.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       seen.Add(If(text Is Nothing, last.Name, CStr(text.GetValue(last))))
                                       If answer = DialogResult.None Then last.Close() Else last.DialogResult = answer
                                   End Sub
            timer.Start()
            action()
        End Using
        Return seen
    End Function

    ''' <summary>
    ''' Calls the plug-in's private method; ByRef arguments come back in args.
    ''' </summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module
