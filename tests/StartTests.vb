Public Class StartTests
    ' Opens OnCreateMainForm, which the application base calls when the program starts.
    Private Class StartProbe
        Inherits CCleaner_Enhancer.My.MyApplication
        Function CreateMainForm() As Form
            OnCreateMainForm()
            Return MainForm
        End Function
    End Class

    <Fact>
    Sub StartHandsOverForm1AsMainForm()
        Dim form As Form = New StartProbe().CreateMainForm()
        Assert.IsType(Of CCleaner_Enhancer.Form1)(form)
        form.Dispose()
    End Sub
End Class
