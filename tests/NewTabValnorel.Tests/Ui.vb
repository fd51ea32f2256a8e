Imports System.Runtime.ExceptionServices

''' <summary>
''' Runs the program's forms as the program does: on one thread, with the default instances that
''' My.Forms gives, against a stand-in server started here, with a setting.ini that points at it.
''' </summary>
Friend Module Ui
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly FormsThread As Threading.Thread = StartFormsThread()
    Public ReadOnly Server As NewTabServer.Server = StartServer()
    Private Started As Boolean

    Public ReadOnly Property Forms As NewTabValnorel.My.MyProject.MyForms
        Get
            Return NewTabValnorel.My.MyProject.Forms
        End Get
    End Property

    Private Function StartServer() As NewTabServer.Server
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        For Each folder In {"download", "download-directory", "update"}
            IO.Directory.CreateDirectory(AppFile(folder))
        Next
        Dim s As New NewTabServer.Server(port, Data.Ver)
        s.Start()
        Return s
    End Function

    ''' <summary>The one thread on which Run runs the forms' work, in turn.</summary>
    Private Function StartFormsThread() As Threading.Thread
        Dim t As New Threading.Thread(Sub()
                                          Do
                                              Work.Take()()
                                          Loop
                                      End Sub) With {.IsBackground = True}
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Return t
    End Function

    ''' <summary>A file beside the exe, as AppPath() & "\datas\..." names it.</summary>
    Public Function AppFile(ParamArray parts() As String) As String
        Return IO.Path.Combine({Data.AppPath()}.Concat(parts).ToArray())
    End Function

    ''' <summary>The texts of a ListView's rows.</summary>
    Public Function Rows(list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>Selects the row whose text is text, as a click on it does.</summary>
    Public Sub SelectRow(list As ListView, text As String)
        list.SelectedItems.Clear()
        list.Items.Cast(Of ListViewItem).First(Function(i) i.Text = text).Selected = True
    End Sub

    ''' <summary>
    ''' Answers the shown file dialog of dialog with path, as a person picking it does. Give the dialog an InitialDirectory
    ''' without pictures (the update folder) before it shows: Mono's opens otherwise in the folder that ~/.mono/mwf_config
    ''' remembers, or in ~/Desktop where that folder is gone, and refuses every name while its folder is missing; and where
    ''' it shows pictures, a click before their thumbnails are made deadlocks.
    ''' </summary>
    Public Sub ChooseFile(dialog As OpenFileDialog, path As String)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
        CType(field("fileNameComboBox"), ComboBox).Text = path
        CType(field("openSaveButton"), Button).PerformClick()
    End Sub

    ''' <summary>A key pressed on a control.</summary>
    Public Sub Press(control As Control, keys As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {New KeyEventArgs(keys)})
    End Sub

    ''' <summary>Writes a setting.ini that points at the stand-in server, and logs in as user.</summary>
    Public Sub WriteSetting(Optional ip As String = "localhost", Optional user As String = "taro", Optional password As String = "taro123")
        IO.File.WriteAllText(AppFile("datas", "setting.ini"), String.Join(vbCrLf, "[COLOR]", "BACK=RGB(250,240,230)", "BUTTON=RGB(224,224,224)",
            "LIST=RGB(250,250,250)", "FORE=RGB(0,0,0)", "[ONLINE]", "IP=" & ip, "PORT=" & Server.Port, "[USER]", "NAME=" & user, "PASSWORD=" & password, ""))
    End Sub

    ''' <summary>
    ''' Runs action on the forms' thread. Every message box that it opens is closed and its text
    ''' returned; each other dialog that it opens is handed to onDialog each time it shows, and must be closed there.
    ''' </summary>
    Public Function Run(action As Action, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New Threading.ManualResetEventSlim
        Work.Add(Sub()
                     Dim seen As New HashSet(Of Form)
                     Dim timer As New Timer With {.Interval = 50}
                     AddHandler timer.Tick, Sub()
                                                seen.RemoveWhere(Function(f) Not f.Visible AndAlso f.GetType().Name <> "MessageBoxForm")
                                                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                    If f.GetType().Name = "MessageBoxForm" Then
                                                        ' Closed at every tick until it is gone: a close while it is still opening may not take.
                                                        If seen.Add(f) Then texts.Add(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
                                                        f.Close()
                                                        Continue For
                                                    End If
                                                    If Not f.Visible OrElse Not seen.Add(f) Then Continue For
                                                    If f.Modal AndAlso onDialog Is Nothing Then
                                                        f.Close()
                                                    ElseIf f.Modal Then
                                                        ' Posted, so that this tick ends and the timer goes on in the dialogs it opens.
                                                        f.BeginInvoke(Sub()
                                                                          Try
                                                                              onDialog(f)
                                                                          Catch ex As Exception
                                                                              failure = ExceptionDispatchInfo.Capture(ex)
                                                                              f.Close()
                                                                          End Try
                                                                          seen.Remove(f)
                                                                      End Sub)
                                                    End If
                                                Next
                                            End Sub
                     timer.Start()
                     Try
                         action()
                     Catch ex As Exception
                         If failure Is Nothing Then failure = ExceptionDispatchInfo.Capture(ex)
                     Finally
                         timer.Dispose()
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then failure.Throw()
        Return texts
    End Function

    ''' <summary>Opens StartWindow once, as the program's start does; then logged in as taro, lists reloaded. Forms are read
    ''' in Run, on the forms' thread, as My.Forms keeps its default instances per thread.</summary>
    Public Function Start() As StartWindow
        If Not Started Then
            WriteSetting()
            Run(Sub() Forms.StartWindow.Show())
            Started = True
        End If
        Dim w As StartWindow = Nothing
        Run(Sub()
                Data.USER_ENABLED = True
                Data.USER_NAME = "taro"
                w = Forms.StartWindow
                w.NewTab1.Reload()
            End Sub)
        Return w
    End Function
End Module
