Imports System.Reflection

' Windows Forms under Mono wants one window thread at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs the main window as its Sub Main does, and answers the modal dialogs that a menu item opens
' the way a user would: a timer finds each one in Application.OpenForms, fills it and closes it.
Friend Module Ui
    Friend ReadOnly Messages As New List(Of String)

    Friend Function StartMain() As frmMain
        Messages.Clear()
        ' The real pointer stays off the window, so the window system sends the chart no mouse move of its own.
        Cursor.Position = New Point(Screen.PrimaryScreen.Bounds.Right - 1, Screen.PrimaryScreen.Bounds.Bottom - 1)
        Dim Main As New frmMain()
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ' Gives each modal dialog that opens, in turn, to the next answer.
    Friend Function Answer(ParamArray Answers As Action(Of Form)()) As Timer
        Dim Pending As New Queue(Of Action(Of Form))(Answers)
        Dim Answered As New HashSet(Of Form)
        Dim Clock As New Timer With {.Interval = 50}
        AddHandler Clock.Tick, Sub()
                                   Dim Dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso Not Answered.Contains(f))
                                   If Dialog Is Nothing OrElse Pending.Count = 0 Then Return
                                   Answered.Add(Dialog)
                                   Pending.Dequeue()(Dialog)
                               End Sub
        Clock.Start()
        Return Clock
    End Function

    ' Chooses an item of a context menu once the menu is shown. The menu's loop runs no timers, so
    ' another thread watches for it and hands the choice to the window's thread.
    Friend Sub Choose(Main As frmMain, Menu As ContextMenu, Item As MenuItem)
        Dim Watch As New Threading.Thread(
            Sub()
                Do
                    Threading.Thread.Sleep(50)
                Loop Until CType(GetType(Menu).GetField("Wnd", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Menu), Control)?.Visible
                Main.BeginInvoke(Sub()
                                     Item.PerformClick()
                                     GetType(ContextMenu).GetMethod("Hide", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Menu, Nothing)
                                 End Sub)
            End Sub) With {.IsBackground = True}
        Watch.Start()
    End Sub

    ' Notes a message box's text, then presses OK.
    Friend Sub Ok(Dialog As Form)
        Dim Text = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If Text IsNot Nothing Then Messages.Add(CStr(Text.GetValue(Dialog)))
        Press(Dialog, "OK")
    End Sub

    Friend Sub Cancel(Dialog As Form)
        Press(Dialog, "Cancel")
    End Sub

    ' Types into an input box, or into the file name of a file dialog, and confirms.
    Friend Function Typing(Text As String) As Action(Of Form)
        Return Sub(Dialog)
                   If Dialog.Controls.OfType(Of TextBox)().Any() Then
                       Dialog.Controls.OfType(Of TextBox)().First().Text = Text
                       Press(Dialog, "OK")
                   Else
                       Dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Text
                       Press(Dialog, Dialog.Text)
                   End If
               End Sub
    End Function

    ' Sets the colour dialog's colour, and confirms.
    Friend Function Picking(Wanted As Color) As Action(Of Form)
        Return Sub(Dialog)
                   CType(Dialog.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Dialog), ColorDialog).Color = Wanted
                   Press(Dialog, "OK")
               End Sub
    End Function

    Private Sub Press(Dialog As Form, Caption As String)
        Dialog.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = Caption).PerformClick()
    End Sub

    ' The point of a record's value on the chart.
    Friend Function At(Main As frmMain, Record As Integer, Value As Double, Optional Panel As Integer = 0) As Point
        Return New Point(CInt(Chart(Main, "XOf", Record)), CInt(Chart(Main, "YOf", Panel, Value)))
    End Function

    Private Function Chart(Main As frmMain, Name As String, ParamArray Args As Object()) As Object
        Return Main.StockChartX1.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.StockChartX1, Args)
    End Function

    ' The chart as it is drawn now.
    Friend Function Drawn(Main As frmMain) As Bitmap
        Dim File = IO.Path.Combine(IO.Path.GetTempPath(), "chart-drawn.bmp")
        Main.StockChartX1.SaveChartBitmap(File)
        Return New Bitmap(New IO.MemoryStream(IO.File.ReadAllBytes(File)))
    End Function

    ' Sends the chart a mouse event, as the window system does.
    Friend Sub Mouse(Main As frmMain, EventName As String, Button As MouseButtons, Location As Point)
        GetType(Control).GetMethod("On" & EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.StockChartX1, {New MouseEventArgs(Button, 1, Location.X, Location.Y, 0)})
        Application.DoEvents()
    End Sub


    Friend Sub Drag(Main As frmMain, Start As Point, Finish As Point)
        Mouse(Main, "MouseDown", MouseButtons.Left, Start)
        Mouse(Main, "MouseMove", MouseButtons.Left, Finish)
        Mouse(Main, "MouseUp", MouseButtons.Left, Finish)
    End Sub
End Module
