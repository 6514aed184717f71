Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

'Runs Form1 as the program does, against Mono's own registry files.
Public Class Form1Tests

    'The key as Form1 names it: Mono keeps one handle a spelling in a process, and Form1 closes
    'its own after each write, so the test reads back through a fresh one.
    Private Const LayersPath As String = "Software\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers\"

    Private Shared Function Find(form As Form1, name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    Private Shared Sub AddTheRegistryKey(application As String)
        Dim form As New Form1()
        form.Show()
        Find(form, "TextBox1").Text = application
        CType(Find(form, "Button1"), Button).PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub LoadPutsTheCurrentDirectoryInTheApplicationBox()
        Dim form As New Form1()
        form.Show()
        Assert.Equal(CurDir() & "\dogwaffle.exe", Find(form, "TextBox1").Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub TheButtonWritesTheValueNamedByTheApplicationAndCloses()
        Dim first As String = "/tmp/registrytool-tests/first.exe"
        Dim second As String = "/tmp/registrytool-tests/second.exe"
        Using layers As RegistryKey = Registry.CurrentUser.CreateSubKey(LayersPath)
            layers.SetValue(first, "old")
        End Using
        AddTheRegistryKey(first)
        AddTheRegistryKey(second)
        Using layers As RegistryKey = Registry.CurrentUser.CreateSubKey(LayersPath)
            Try
                Assert.Equal(" RUNASADMIN", layers.GetValue(first))
                Assert.Equal(" RUNASADMIN", layers.GetValue(second))
            Finally
                layers.DeleteValue(first, False)
                layers.DeleteValue(second, False)
            End Try
        End Using
    End Sub

End Class
