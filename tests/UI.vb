Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports AppVolumes_Toolbox.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test on one thread, where the program's default form instances live, and answers
''' the message boxes and dialogs that the program shows, in the order given.
''' </summary>
Public Module UI
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly uithread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each a In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>Runs body on the UI thread with fresh forms and waits for it.</summary>
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             ' A new start opens new connections, whose certificates are checked again.
                             For Each u In {"https://localhost", "https://localhost:3443", "https://127.0.0.1:3443"}
                                 Net.ServicePointManager.FindServicePoint(New Uri(u)).CloseConnectionGroup(Nothing)
                             Next
                             MyProject.Forms.Form1 = Nothing
                             MyProject.Forms.dlgavlogin = Nothing
                             MyProject.Forms.dlgenzo = Nothing
                             MyProject.Forms.dlgCert = Nothing
                             MyProject.Forms.dlgapps = Nothing
                             MyProject.Forms.dlgassignments = Nothing
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.ToString())
    End Sub

    ''' <summary>Shows the program's main window as the start does.</summary>
    Public Function MainForm(Optional restart As Boolean = False) As Form1
        If restart Then MyProject.Forms.Form1 = Nothing
        Dim f = MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Clicks c, focusing it first as the mouse does, and answers each modal form that opens
    ''' meanwhile with the next step; returns the texts of all the modal forms seen (a message box's
    ''' message, else the title).</summary>
    Public Function Click(c As Object, ParamArray steps() As Action(Of Form)) As List(Of String)
        Return Answer(Sub()
                          If TypeOf c Is Control Then DirectCast(c, Control).Focus()
                          CallByName(c, "PerformClick", CallType.Method)
                      End Sub, steps)
    End Function

    ''' <summary>Does act (a click, a tab change) and answers the modal forms as Click does.</summary>
    Public Function Answer(act As Action, ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim todo As New Queue(Of Action(Of Form))(steps)
        Dim handled As New HashSet(Of Form)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                        If Not f.Visible Then handled.Remove(f) : Continue For
                        If Not f.Modal OrElse handled.Contains(f) Then Continue For
                        handled.Add(f)
                        seen.Add(TextOf(f))
                        Dim reply As Action(Of Form) = If(todo.Count > 0, todo.Dequeue(), Press(DialogResult.Cancel))
                        f.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             reply(f)
                                                         Catch ex As Exception
                                                             seen.Add(ex.ToString())
                                                             f.DialogResult = DialogResult.Cancel
                                                         End Try
                                                     End Sub))
                    Next
                End Sub
            timer.Start()
            act()
            Application.DoEvents()
        End Using
        Return seen
    End Function

    Public Function Press(result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>Types text into an input box and presses OK.</summary>
    Public Function Type(text As String) As Action(Of Form)
        Return Sub(f)
                   AllControls(f).OfType(Of TextBox)().First().Text = text
                   f.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Types a file name into a save dialog and presses Save.</summary>
    Public Function SaveAs(file As String) As Action(Of Form)
        Return Sub(f)
                   Dim all = AllControls(f)
                   all.OfType(Of ComboBox)().First(Function(c) c.Visible AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                   all.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Save").PerformClick()
               End Sub
    End Function

    Private Function AllControls(c As Control) As List(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) AllControls(x).Concat({x})).ToList()
    End Function

    Private Function TextOf(f As Form) As String
        Dim field = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(field IsNot Nothing, CStr(field.GetValue(f)), f.Text)
    End Function

    ''' <summary>The rows of a list, each as its cells joined by "|".</summary>
    Public Function Rows(lv As ListView) As List(Of String)
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(c) c.Text))).ToList()
    End Function

    ''' <summary>Ticks the named rows of a list and no others, focusing it first as the mouse does.</summary>
    Public Sub Check(lv As ListView, ParamArray names() As String)
        lv.Focus()
        For Each i As ListViewItem In lv.Items
            i.Checked = names.Contains(i.Text)
        Next
    End Sub

    Public Sub ClearSettings()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\EvteTo Flings", False)
    End Sub
End Module

Public Module Stand_in
    Public Function StubCert() As System.Security.Cryptography.X509Certificates.X509Certificate2
        Return New System.Security.Cryptography.X509Certificates.X509Certificate2("/tmp/avtoolbox-stub/server.crt")
    End Function

    Public Function StubCertHash() As String
        Return StubCert().GetCertHashString()
    End Function

    ''' <summary>Answers the sign-in dialog with the stand-in's user.</summary>
    Public Function SignIn(Optional password As String = "Secret1", Optional user As String = "admin") As Action(Of Form)
        Return Sub(f)
                   Dim d = DirectCast(f, dlgavlogin)
                   d.txtDomain.Text = "EVTETO"
                   d.txtusername.Text = user
                   d.txtpw.Text = password
                   d.OK_Button.PerformClick()
               End Sub
    End Function

    ''' <summary>The project's folder.</summary>
    Public Function Root() As String
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(dir, "stubs/start.sh"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Return dir
    End Function

    ''' <summary>Restarts the stand-in with its data as in the file (and the given version).</summary>
    Public Sub Restart(Optional version As String = "", Optional data As String = "")
        Dim start As New ProcessStartInfo("bash", "stubs/start.sh " & version) With {.WorkingDirectory = Root(), .UseShellExecute = False}
        start.EnvironmentVariables("STUB_DATA") = data
        Using p = Process.Start(start)
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    ''' <summary>Starts the main window with the stand-in's certificate trusted
    ''' and signs in to https://localhost.</summary>
    Public Function Connected() As Form1
        UI.ClearSettings()
        Dim f = UI.MainForm()
        f.atrustedcerts.Add(StubCertHash())
        f.txtAVManager.Text = "https://localhost"
        Assert.Equal({MyProject.Forms.dlgavlogin.Text}, UI.Click(f.cmdlogin, SignIn()))
        Assert.True(f.tabAV.Enabled)
        Return f
    End Function
End Module
