' Prefills a text box with the dogwaffle.exe path in the current directory; the button writes that
' path as a value name, with the label's text as its data, under the current user's compatibility
' Layers key, then closes the form.
Imports Microsoft.Win32

Public Class Form1
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim subKeyPath As String = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers\"
        ' Stays Nothing unless CreateSubKey succeeds, so Finally closes only a key that was
        ' opened.
        Dim newKey As RegistryKey = Nothing
        Dim valueName As String = TextBox1.Text
        Dim valueValue As String = Label3.Text
        Try
            ' change .CurrentUser to .LocalMachine for HKEY_LOCAL_MACHINE
            newKey = My.Computer.Registry.CurrentUser.CreateSubKey(subKeyPath)
            newKey.SetValue(valueName, valueValue)
        Catch
            MsgBox("Unable to write to the registry." & vbLf & " We may not have sufficient permission" & vbLf & "Manual compatitibility settings may be requied." & vbLf & "Please set the applications compatibility mode to Run as administrator for best results.")
        Finally
            If newKey IsNot Nothing Then newKey.Close()
        End Try

        ' Reached after a successful write or after the error message, so the form closes either
        ' way.
        Me.Close()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = My.Computer.FileSystem.CurrentDirectory & "\dogwaffle.exe"
    End Sub

End Class
