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

End Namespace
