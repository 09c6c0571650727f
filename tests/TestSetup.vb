' The tests share the program's AppState module and its forms, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Namespace GalleFen.Tests

    Friend Module ChartWindow

        ''' <summary>Runs the action; the chart window it opens is handed to read, then closed.</summary>
        Friend Sub ReadChartOpenedBy(action As Action, read As Action(Of FormTabCharts))
            Using closer As New Timer With {.Interval = 150}
                AddHandler closer.Tick, Sub()
                                            Dim chart = Application.OpenForms.OfType(Of FormTabCharts)().FirstOrDefault()
                                            If chart Is Nothing Then Return
                                            closer.Stop()
                                            read(chart)
                                            chart.Close()
                                        End Sub
                closer.Start()
                action()
            End Using
        End Sub

    End Module

    Friend Module NoServer

        ''' <summary>Runs a step of the program (by reflection or directly) with a connection that has
        ''' no server, closing any message it shows; gives the failure its first statement meets, whose
        ''' stack names the reader the step used and, unless the step fails before the data, the data library.</summary>
        Friend Function FailureWithoutServer(action As Action, Optional atServer As Boolean = True) As Exception
            Dim saved = AppState.Connection
            Using closer As New Timer With {.Interval = 150}
                AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
                closer.Start()
                Try
                    AppState.Connection = New System.Data.SqlClient.SqlConnection()
                    Dim failure As Exception = Record.Exception(action)
                    Assert.NotNull(failure)
                    failure = If(TypeOf failure Is Reflection.TargetInvocationException, failure.InnerException, failure)
                    If atServer Then Assert.Contains("System.Data.", failure.StackTrace)
                    Return failure
                Finally
                    AppState.Connection = saved
                End Try
            End Using
        End Function

        ''' <summary>As FailureWithoutServer, for a window's own load or close: a failure Mono meets while the window
        ''' handles its messages goes to Application.ThreadException, and is taken here as the step's failure.</summary>
        Friend Function WindowFailureWithoutServer(action As Action) As Exception
            Dim caught As Exception = Nothing
            Dim onFailure As Threading.ThreadExceptionEventHandler = Sub(o, a) caught = If(caught, a.Exception)
            AddHandler Application.ThreadException, onFailure
            Try
                Return FailureWithoutServer(Sub()
                                                action()
                                                If caught IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(caught).Throw()
                                            End Sub)
            Finally
                RemoveHandler Application.ThreadException, onFailure
            End Try
        End Function

        ''' <summary>Runs the step with the program's main window (MainForm8's default instance, handed to it) made without
        ''' its load, which the hidden registry root stops here; the window is let go after.</summary>
        Friend Sub WithMainWindowWithoutLoad(action As Action(Of MainForm8))
            Dim main As MainForm8 = FormHost.Forms.MainWindow
            RemoveHandler main.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), main, "OnFormLoad"), EventHandler)
            Try
                action(main)
            Finally
                main.Dispose()   ' the program's default instance, made anew when next asked for
            End Try
        End Sub

    End Module

    Friend Module MessageBoxes

        ''' <summary>Runs the action, closing each modal window it opens; gives the text of each
        ''' message box (Mono's MessageBoxForm keeps it in msgbox_text) or the class name of any
        ''' other window.</summary>
        Friend Function ShownBy(action As Action) As String()
            Dim shown As New List(Of String)
            Using closer As New Timer With {.Interval = 150}
                AddHandler closer.Tick, Sub()
                                            For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal).ToList()
                                                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                                shown.Add(If(text Is Nothing, f.GetType().Name, CStr(text.GetValue(f))))
                                                f.Close()
                                            Next
                                        End Sub
                closer.Start()
                action()
            End Using
            Return shown.ToArray()
        End Function

    End Module

End Namespace
