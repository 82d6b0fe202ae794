Imports System.Reflection
Imports System.Windows.Forms
Imports SSSE32Test
Imports Xunit

Public Class Form1Tests

    ' The form that the program's start makes: My.MyApplication.OnCreateMainForm sets MainForm.
    Private Shared Function MainForm() As Form
        Dim app As Object = Activator.CreateInstance(GetType(Form1).Assembly.GetType("SSSE32Test.My.MyApplication"))
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        app.GetType().GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim form As Form = app.GetType().GetProperty("MainForm", flags).GetValue(app)
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub MainFormOpensWithItsControls()
        Dim form = MainForm()
        Assert.IsType(Of Form1)(form)
        Assert.True(form.Visible)
        Assert.Equal(16, form.Icon.Width)
        Assert.Equal(8, form.Controls.OfType(Of Button)().Count())
        Assert.Equal("0084000008", form.Controls("TextBox1").Text)
        Assert.Equal("", form.Controls("TextBox2").Text)
        Assert.Equal("1", form.Controls("TextBox3").Text)
        Assert.Empty(CType(form.Controls("ListBox1"), ListBox).Items)
    End Sub
End Class
