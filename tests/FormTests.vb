Imports System.Reflection
Imports System.Windows.Forms
Imports startimeGUI
Imports Xunit

' The window's jobs, through Form1 as its Sub Main makes it. Friend and Private members are
' reached by reflection.
Public Class FormTests
    ''' <summary>
    ''' Designer controls and form state are not public, so lookups ask for non-public instance
    ''' members only.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    ''' <summary>
    ''' Tries a property of that name first and falls back to a field; a name matching neither
    ''' leaves GetField returning Nothing, and the call then throws.
    ''' </summary>
    Private Shared Function Member(ByVal target As Object, ByVal name As String) As Object
        Dim p As PropertyInfo = target.GetType().GetProperty(name, Flags)
        If p IsNot Nothing Then Return p.GetValue(target)
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    ' Clicks the menu item and returns the text of the message box that it shows, which a timer
    ' on this thread reads and closes from inside the box's modal loop.
    Private Shared Function MessageOf(ByVal item As MenuItem) As String
        Dim text As String = Nothing
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms
                                        ' The box's class is not public, so it is found by type
                                        ' name; the timer is stopped before closing the box so
                                        ' later ticks do nothing.
                                        If box.GetType().Name = "MessageBoxForm" Then
                                            closer.Stop()
                                            text = Member(box, "msgbox_text")
                                            box.Close()
                                            Return
                                        End If
                                    Next
                                End Sub
        closer.Start()
        ' PerformClick returns only once the box is closed; if the click shows no box, text stays
        ' Nothing.
        item.PerformClick()
        ' Disposing the timer here keeps it from ticking during later steps of the test.
        closer.Dispose()
        Return text
    End Function

    <Fact>
    Public Sub StartShowsTheWindowWithItsChoicesAndMenu()
        Using f As New Form1()
            f.Show()
            Assert.Equal("Star Time GUI 1.11", f.Text)
            Assert.Equal("Announce time every", Member(f, "Label1").Text)
            Dim combo As ComboBox = Member(f, "ComboBox1")
            ' Assert.Equal compares the two sequences element by element, so the order of the
            ' choices matters too.
            Assert.Equal({"1 minute", "10 minutes", "15 minutes", "30 minutes", "1 hour", "full hour"},
                         combo.Items.Cast(Of String)())
            Assert.Equal("(c) 2006 Dorviria Multimedia", Member(f, "Label2").Text)
            Assert.Equal("Dorviria Multimedia SRL", Member(f, "Label3").Text)
            ' Activate and Options are the top-level items; Exit and About sit under Options, at
            ' index 1.
            Dim menu As MenuItem() = f.Menu.MenuItems.Cast(Of MenuItem)().ToArray()
            Assert.Equal({"Activate", "Options"}, menu.Select(Function(m) m.Text))
            Assert.Equal({"Exit", "About"}, menu(1).MenuItems.Cast(Of MenuItem)().Select(Function(m) m.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ActivateSetsTheNextAnnounceAndStartsTheTimer()
        Using f As New Form1()
            f.Show()
            Dim combo As ComboBox = Member(f, "ComboBox1")
            Dim timer As Timer = Member(f, "Timer1")

            ' Nothing chosen: the message still shows and the timer runs, the next announce unset.
            Assert.StartsWith("Current time: ", MessageOf(Member(f, "MenuItem1")))
            ' With no choice made, the field keeps its default value, Date.MinValue.
            Assert.Equal(Date.MinValue, Member(f, "nextengage"))
            Assert.True(timer.Enabled)

            ' Turning the timer off before each click lets the later Enabled check prove that the
            ' click started it again.
            timer.Enabled = False
            combo.Text = "10 minutes"
            Dim before As Date = Now
            Dim text As String = MessageOf(Member(f, "MenuItem1"))
            Dim nextengage As Date = Member(f, "nextengage")
            ' The range is bounded by clock readings taken just before and just after the click,
            ' so a click at 10:03:20 must store a time between 10:13:20 and ten minutes past the
            ' end of the click.
            Assert.InRange(nextengage, before.AddMinutes(10), Now.AddMinutes(10))
            Assert.StartsWith("Current time: ", text)
            Assert.EndsWith("; Next announce: " & nextengage.ToShortTimeString, text)
            Assert.True(timer.Enabled)

            timer.Enabled = False
            combo.Text = "full hour"
            ' "full hour" shows a fixed message with no times in it.
            Assert.Equal("Activated...", MessageOf(Member(f, "MenuItem1")))
            Assert.True(timer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TheTickAtTheNextAnnounceLaunchesTheAnnouncerOnce()
        Using f As New Form1()
            f.Show()
            Member(f, "ComboBox1").Text = "1 minute"
            Dim nextengage As FieldInfo = GetType(Form1).GetField("nextengage", Flags)
            ' OnTick is protected on Timer, so invoking it through reflection raises Tick at once
            ' instead of waiting for the interval.
            Dim tick As MethodInfo = GetType(Timer).GetMethod("OnTick", Flags)
            ' Setting the next announce to the current time makes the first tick fall on it.
            nextengage.SetValue(f, Now)
            Dim before As Date = Now
            tick.Invoke(Member(f, "Timer1"), {EventArgs.Empty})
            Dim moved As Date = nextengage.GetValue(f)
            ' The matched tick moves the next announce forward by the chosen one-minute interval.
            Assert.InRange(moved, before.AddMinutes(1), Now.AddMinutes(1))

            ' A second tick in the same minute no longer matches, so nothing moves or launches.
            tick.Invoke(Member(f, "Timer1"), {EventArgs.Empty})
            Assert.Equal(moved, nextengage.GetValue(f))
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        ' No Using here: the Exit item closes the form, and closing a form shown modelessly
        ' disposes it, which IsDisposed then confirms.
        Dim f As New Form1()
        f.Show()
        Member(f, "MenuItem3").PerformClick()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub AboutShowsTheWebPage()
        Using f As New Form1()
            f.Show()
            ' The About item's message box shows the page address as its whole text.
            Assert.Equal("http://www.dorviria.ro/startime/index.htm", MessageOf(Member(f, "MenuItem4")))
        End Using
    End Sub
End Class
