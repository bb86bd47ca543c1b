Public Class Form1Tests
    ''' <summary>
    ''' Shows the main form that the program's My.Application creates at start.
    ''' </summary>
    Private Shared Function ShowMainForm() As Form
        Dim appType = GetType(CT_NFCm_Demo.Form1).Assembly.GetType("CT_NFCm_Demo.My.MyApplication")
        Dim app = Activator.CreateInstance(appType, True)
        Dim flags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        appType.GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Dim form = CType(appType.GetProperty("MainForm", flags).GetValue(app), Form)
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub MainFormIsTitledOnLoad()
        Using form = ShowMainForm()
            Assert.Equal("CT-NFCm Demo", form.Text)
        End Using
    End Sub
End Class
