<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests and the other classes share one window and run one at a time, because the assembly
''' attribute above turns off parallel runs.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartOpensTheMainWindowWithItsTableAndSaveSettings()
        Run(Sub()
                Dim app As New My.MyApplication()
                ' OnCreateMainForm and MainForm are protected, so reflection builds the start form
                ' without running the application loop.
                GetType(My.MyApplication).GetMethod("OnCreateMainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, Nothing)
                Dim form = DirectCast(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app), Form1)
                ' The start form is the same default Form1 that the other tests reach through
                ' Main.
                Assert.Same(Main, form)
                form.Show()
                Assert.StartsWith("Редактор растровых шрифтов  v.", form.Text)
                ' One TextBox per code; text1(65) shows the character A.
                Assert.Equal(256, form.Panel1.Controls.OfType(Of TextBox)().Count())
                Assert.Equal("A", form.text1(65).Text)
                Assert.Equal({"Полный", "Сокращенный", "Кириллица", "Произвольный"}, form.ComboBox1.Items.Cast(Of String)())
                Assert.Equal({"Data code", ".Db code", "Code", "Intel HEX"}, form.ComboBox2.Items.Cast(Of String)())
                Assert.Equal({"0xNN", "&hNN", "$NN", "#NN", "NNh"}, form.ComboBox3.Items.Cast(Of String)())
            End Sub)
    End Sub
End Class
