Imports System.Reflection
Imports System.Windows.Forms
Imports SSSE32Test
Imports Xunit

Public Class Form1Tests

    ' The form that the program's start makes: My.MyApplication.OnCreateMainForm sets MainForm.
    Private Shared Function MainForm() As Form
        ' The application class is looked up by name because the test only has a type reference to
        ' Form1. OnCreateMainForm and MainForm are non-public instance members, so they are
        ' reached through reflection with NonPublic Or Instance.
        Dim app As Object = Activator.CreateInstance(GetType(Form1).Assembly.GetType("SSSE32Test.My.MyApplication"))
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim form As Form = app.GetType().GetProperty("MainForm", flags).GetValue(app)
        ' Showing the form gives it a window handle and makes it visible. The first test asserts
        ' Visible, and PerformClick only raises Click on a button that can be selected.
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Buttons are clicked in the order given and each handler finishes before the next click. A
    ''' name with no matching control makes the CType yield Nothing, and PerformClick then throws.
    ''' </summary>
    Private Shared Sub Click(form As Form, ParamArray buttons As String())
        For Each name In buttons
            CType(form.Controls(name), Button).PerformClick()
        Next
    End Sub

    Private Shared Function Log(form As Form) As String()
        ' Returns a snapshot of the log, so each call reflects the items present at that moment.
        ' Cast throws if any item is not a String.
        Return CType(form.Controls("ListBox1"), ListBox).Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub MainFormOpensWithItsControls()
        Using form = MainForm()
            Assert.IsType(Of Form1)(form)
            Assert.True(form.Visible)
            Assert.Equal(16, form.Icon.Width)
            Assert.Equal(8, form.Controls.OfType(Of Button)().Count())
            Assert.Equal("0084000008", form.Controls("TextBox1").Text)
            Assert.Equal("", form.Controls("TextBox2").Text)
            Assert.Equal("1", form.Controls("TextBox3").Text)
            Assert.Empty(Log(form))
        End Using
    End Sub

    <Fact>
    Public Sub OpenLogsAHandle()
        Using form = MainForm()
            Click(form, "Button1")
            ' Open writes exactly two lines, and the later tests skip these with Skip(2).
            Assert.Matches("^ICC_Reader_Open return [1-9][0-9]*$", Log(form)(0))
            Assert.Equal("ok", Log(form)(1))
        End Using
    End Sub

    <Fact>
    Public Sub GetStatusFindsTheCardInTheMainSlot()
        Using form = MainForm()
            Click(form, "Button1", "Button5")
            Assert.Equal({"ICC_Slot_No= 1", "ICC_Reader_GetStatus return 0", "ok"}, Log(form).Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub PowerOnLogsTheAtrInHex()
        Using form = MainForm()
            Click(form, "Button1", "Button2")
            Assert.Equal({"ICC_Slot_No= 1", "ICC_Reader_PowerOn return 12", "3B6800005354554243505531"}, Log(form).Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub ApplicationShowsTheAnswerToGetChallenge()
        Using form = MainForm()
            Click(form, "Button1", "Button2", "Button3")
            Dim answer = form.Controls("TextBox2").Text
            Assert.Matches("^[0-9A-F]{16}9000$", answer)
            ' The log ends with exactly eight lines: two from Open, three from PowerOn, and three
            ' from Application. Skip(6) keeps Application's last two lines, and the second of
            ' these must equal the text shown in TextBox2.
            Assert.Equal({"ICC_Reader_Application return 10", answer}, Log(form).Skip(6))

            ' Seven hex digits is an odd count, so the command is rejected before any call and the
            ' answer box is cleared.
            form.Controls("TextBox1").Text = "0084000"
            Click(form, "Button3")
            Assert.Equal("", form.Controls("TextBox2").Text)
            Assert.Equal("error: odd number of hex digits", Log(form).Last())
        End Using
    End Sub

    <Fact>
    Public Sub PowerOffLogsZero()
        Using form = MainForm()
            Click(form, "Button1", "Button2", "Button8")
            ' Skip(5) passes Open's two lines and PowerOn's three, leaving PowerOff's two.
            Assert.Equal({"ICC_Slot_No= 1", "ICC_Reader_PowerOff return 0"}, Log(form).Skip(5))
        End Using
    End Sub

    <Fact>
    Public Sub GetDevIDLogsTheIdWithoutItsNul()
        Using form = MainForm()
            Click(form, "Button1", "Button6")
            Assert.Equal({"ICC_Reader_GetDevID return 0", "SSSE32-STUB-0001"}, Log(form).Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub ActivateCPUCardLogsTheCardWithPaddedBytes()
        Using form = MainForm()
            Click(form, "Button1", "Button7")
            ' Button7 writes ten lines. Skip(4) drops Open's two lines and its first two, so eight
            ' remain.
            Assert.Equal({"Rfc_Activate_CPUCard return 0", "ok", "delaytime=20000", "CardType=0400", "ulen=4",
                          "Card_uid=04A3B2C1", "rlen=6", "rec_data=067577810280"}, Log(form).Skip(4))
        End Using
    End Sub

    <Fact>
    Public Sub CloseLogsOk()
        Using form = MainForm()
            Click(form, "Button1", "Button4")
            Assert.Equal({"ICC_Reader_Close return 0", "ok"}, Log(form).Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub FailedCallsLogError()
        Using form = MainForm()
            ' A call with the handle that Close ended.
            Click(form, "Button1", "Button4", "Button5")
            Assert.Equal("error", Log(form).Last())
            ' The empty SAM slot.
            form.Controls("TextBox3").Text = "17"
            ' Open runs again because Close ended the first handle.
            Click(form, "Button1", "Button2")
            Assert.Equal("error", Log(form).Last())
            ' Application once the card is powered off.
            form.Controls("TextBox3").Text = "1"
            ' Slot 1 holds a card, so PowerOn and PowerOff succeed. Application then runs against
            ' the powered-off card.
            Click(form, "Button2", "Button8", "Button3")
            Assert.Equal("error", Log(form).Last())
            Assert.Equal("", form.Controls("TextBox2").Text)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOnALogLineShowsAMessageBox()
        Using form = MainForm()
            Click(form, "Button1")
            Dim dialog As Form = Nothing, modal As Boolean
            ' A Windows Forms timer ticks on the UI thread, and here it is driven by the dialog's
            ' own message loop while OnDoubleClick blocks. The timer stops itself once a dialog
            ' appears, and Modal is read before Close. If no dialog opens, Invoke returns at once
            ' and modal stays False.
            Using timer As New Timer With {.Interval = 200}
                AddHandler timer.Tick, Sub()
                                           ' Any open form other than the main form counts as the
                                           ' dialog.
                                           dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot form)
                                           If dialog IsNot Nothing Then timer.Stop() : modal = dialog.Modal : dialog.Close()
                                       End Sub
                timer.Start()
                Dim list = form.Controls("ListBox1")
                list.GetType().GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(list, {EventArgs.Empty})
            End Using
            Assert.True(modal)
        End Using
    End Sub
End Class
