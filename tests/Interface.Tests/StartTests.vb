Imports System.Linq
Imports System.Reflection
Imports Home = [Interface].startup

''' <summary>
''' Tests of the Home Page: what the program starts on, the way into and back out of each screen,
''' and each EXIT.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TheProgramStartsOnTheHomePage()
        Ui.Run(Sub()
                   Dim start = GetType(Global.Interface.My.MyApplication)
                   ' The constructor of MyApplication is not public, so the test creates it and
                   ' drives it by reflection.
                   Dim app = Activator.CreateInstance(start, True)
                   start.GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
                   Dim main = DirectCast(start.GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app), Form)
                   ' OnCreateMainForm sets MainForm. It must be the same default instance that the
                   ' other tests reach through Ui.Screens.
                   Assert.Same(Ui.Screens.startup, main)
                   ' Eight buttons: the seven that Screens lists, plus Button8, the EXIT.
                   Assert.Equal(8, main.Controls.OfType(Of Button)().Count())
               End Sub)
    End Sub

    ''' <summary>For each screen: its Home Page button, the screen, its way back and its EXIT (read on the UI thread).</summary>
    Private Shared Function Screens() As (open As Func(Of Home, Button), screen As Func(Of Form), back As Func(Of Button), leave As Func(Of Button))()
        ' Lambdas defer reading the default instances until they are called on the UI thread. The
        ' back and exit buttons differ between screens; on search they are Button2 and Button1.
        Return {
            (Function(h) h.Button1, Function() Ui.Screens.Form1, Function() Ui.Screens.Form1.Button4, Function() Ui.Screens.Form1.Button3),
            (Function(h) h.Button2, Function() Ui.Screens.PI, Function() Ui.Screens.PI.Button4, Function() Ui.Screens.PI.Button2),
            (Function(h) h.Button3, Function() Ui.Screens.search, Function() Ui.Screens.search.Button2, Function() Ui.Screens.search.Button1),
            (Function(h) h.Button4, Function() Ui.Screens.View_Department_Amount, Function() Ui.Screens.View_Department_Amount.Button4, Function() Ui.Screens.View_Department_Amount.Button2),
            (Function(h) h.Button5, Function() Ui.Screens.View_department_total, Function() Ui.Screens.View_department_total.Button4, Function() Ui.Screens.View_department_total.Button2),
            (Function(h) h.Button6, Function() Ui.Screens.View_monthly_report, Function() Ui.Screens.View_monthly_report.Button2, Function() Ui.Screens.View_monthly_report.Button3),
            (Function(h) h.Button7, Function() Ui.Screens.View_monthly_total, Function() Ui.Screens.View_monthly_total.Button4, Function() Ui.Screens.View_monthly_total.Button1)}
    End Function

    <Fact>
    Public Sub EachHomePageButtonShowsItsScreenAndEachScreenLeadsBack()
        Ui.Run(Sub()
                   ' Ui.Open disposes the screen left by the previous pass, so each pass starts
                   ' from the Home Page alone.
                   For Each way In Screens()
                       Ui.Open(way.open)
                       Assert.True(way.screen().Visible)
                       Assert.False(Ui.Screens.startup.Visible)
                       way.back().PerformClick()
                       Assert.True(Ui.Screens.startup.Visible)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub EveryExitEndsTheProgram()
        ' Each exit gets its own Ui.Run, because the click ends the message loop. Ui counts each
        ' end in Ended and then restarts the loop with a new hidden main form.
        For Each way In Screens()
            Dim before = Ui.Ended
            Ui.Run(Sub()
                       Ui.Open(way.open)
                       way.leave().PerformClick()
                   End Sub)
            ' Ended grows on the UI thread only after the loop ends, so it is read in a later Run,
            ' which waits until the new loop is ready.
            Ui.Run(Sub() Assert.Equal(before + 1, Ui.Ended))
        Next
        Dim last = Ui.Ended
        Ui.Run(Sub()
                   ' The Home Page's own EXIT is clicked with no screen opened first.
                   Ui.Screens.startup.Show()
                   Ui.Screens.startup.Button8.PerformClick()
               End Sub)
        Ui.Run(Sub() Assert.Equal(last + 1, Ui.Ended))
    End Sub
End Class
